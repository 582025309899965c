' Stand-in for System.Management (WMI) where the OS is not Windows: only SelectQuery,
' ManagementObjectSearcher.Get and ManagementObject's indexer, which frmMain.GetKey calls.
' Win32_OperatingSystem's SerialNumber is this machine's id from /etc/machine-id.
Namespace System.Management

    Public Class SelectQuery
        Public ReadOnly ClassName As String

        Public Sub New(ByVal className As String)
            Me.ClassName = className
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly Query As SelectQuery

        Public Sub New(ByVal query As SelectQuery)
            Me.Query = query
        End Sub

        ''' <summary>
        ''' One object for Win32_OperatingSystem; no object for any other class.
        ''' </summary>
        Public Function [Get]() As ManagementObject()
            If String.Equals(Query.ClassName, "Win32_OperatingSystem", StringComparison.OrdinalIgnoreCase) Then
                Dim OS As New ManagementObject()
                OS.Properties("SerialNumber") = IO.File.ReadAllText("/etc/machine-id").Trim()
                Return New ManagementObject() {OS}
            End If
            Return New ManagementObject() {}
        End Function
    End Class

    Public Class ManagementObject
        ' WMI property names are not case-sensitive: GetKey reads "serialnumber".
        Friend ReadOnly Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return Properties(propertyName)
            End Get
        End Property
    End Class

End Namespace
