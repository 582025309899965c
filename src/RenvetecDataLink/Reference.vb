' Sends a user's data to a SOAP web service through the DataLink proxy, either by blocking on
' PostData or by calling PostDataAsync and receiving the reply in PostDataCompleted. The blocking
' path passes the operation name and arguments to the base Invoke and casts the first result to
' String. The asynchronous path passes them to InvokeAsync with a cached callback, which wraps the
' base results in PostDataCompletedEventArgs. The shadowed Url and UseDefaultCredentials
' properties share a flag, so default credentials turned on automatically for a localhost endpoint
' are turned off when the proxy points at another host.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RenvetecDataLink
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DataLinkSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class DataLink
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Bound on the first PostDataAsync call and reused by every later one.
        ''' </summary>
        Private PostDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller assigns UseDefaultCredentials, or when the constructor found a
        ''' non-local URL. While it is False, moving Url off localhost resets the base credentials
        ''' setting.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The Url assignment runs the shadowed setter. When the endpoint is localhost on port 1024
        ''' or above, the flag is cleared after UseDefaultCredentials is set, because that setter
        ''' had just set it to True.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.TalviNex.My.MySettings.Default.TalviNex_RenvetecDataLink_DataLink
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Example: a proxy built for localhost on port 8080 and then given a remote URL has
        ''' default credentials turned off. If the caller had assigned UseDefaultCredentials first,
        ''' their choice is kept.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment marks credentials as chosen by the caller, so later Url changes no longer
        ''' alter them.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event PostDataCompleted As PostDataCompletedEventHandler
        
        ''' <summary>
        ''' Sends the username and data as two elements and returns the first response element as a
        ''' String. A fault or transport failure is thrown from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PostData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PostData(ByVal Username As String, ByVal Data As String) As String
            Dim results() As Object = Me.Invoke("PostData", New Object() {Username, Data})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub PostDataAsync(ByVal Username As String, ByVal Data As String)
            Me.PostDataAsync(Username, Data, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState is returned unchanged in PostDataCompletedEventArgs and is the key that
        ''' CancelAsync uses for this call.
        ''' </summary>
        Public Overloads Sub PostDataAsync(ByVal Username As String, ByVal Data As String, ByVal userState As Object)
            If (Me.PostDataOperationCompleted Is Nothing) Then
                Me.PostDataOperationCompleted = AddressOf Me.OnPostDataOperationCompleted
            End If
            Me.InvokeAsync("PostData", New Object() {Username, Data}, Me.PostDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the event only when a handler is attached, wrapping the base results, error,
        ''' cancellation flag and user state.
        ''' </summary>
        Private Sub OnPostDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.PostDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PostDataCompleted(Me, New PostDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending call that was started with the same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for an absolute URL with a localhost host, in any case, on port 1024
        ''' or higher. Nothing gives False, while a relative or malformed string throws from the Uri
        ''' constructor.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Result calls RaiseExceptionIfNecessary before reading the first response element, so a
    ''' failed or cancelled call throws instead of returning a value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PostDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a single String result that throws on error or cancellation before it is read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LogoutCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same layout as PostDataCompletedEventArgs, for an asynchronous PostDataEx call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PostDataExCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace

Namespace RenvetecDataLink
    
    ''' <summary>
    ''' This is the handler signature for PostDataCompleted; sender is the DataLink instance that
    ''' ran the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub PostDataCompletedEventHandler(ByVal sender As Object, ByVal e As PostDataCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub LogoutCompletedEventHandler(ByVal sender As Object, ByVal e As LogoutCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub PostDataExCompletedEventHandler(ByVal sender As Object, ByVal e As PostDataExCompletedEventArgs)
    
End Namespace
