' Stand-in for EnterpriseDT.Net.Ftp (not served by any package registry): only the members TalviNex's frmMain calls, handing the FTP work to FluentFTP.
' The small types that FTPConnection hands to its caller.
Namespace EnterpriseDT.Net.Ftp

    Public Enum FTPConnectMode
        ACTIVE
        PASV
    End Enum

    Public Enum FTPTransferType
        BINARY
    End Enum

    Public Class FTPException
        Inherits Exception

        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class FTPFile
        Public Sub New(name As String, dir As Boolean, size As Long)
            Me.Name = name
            Me.Dir = dir
            Me.Size = size
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Dir As Boolean
        Public ReadOnly Property Size As Long
    End Class

    Public Class FTPMessageEventArgs
        Inherits EventArgs

        Public Sub New(message As String)
            Me.Message = message
        End Sub

        Public ReadOnly Property Message As String
    End Class

    Public Class BytesTransferredEventArgs
        Inherits EventArgs

        Public Sub New(byteCount As Long)
            Me.ByteCount = byteCount
        End Sub

        Public ReadOnly Property ByteCount As Long
    End Class

End Namespace
