' Calls a SOAP web service over HTTP through the Service1 proxy, which offers three operations
' both as blocking calls and as asynchronous calls that report back through events. A blocking
' call passes the operation name and arguments to the base Invoke and casts the returned object
' array. An asynchronous call passes the same data to InvokeAsync with a cached callback. That
' callback wraps the results in an operation-specific AsyncCompletedEventArgs subclass and raises
' the matching event. CompositeType is the XML-serialized payload for one operation. The shadowed
' Url and UseDefaultCredentials properties share a flag, so default credentials switched on
' automatically for a localhost endpoint are switched off when the proxy moves to another host.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace FTPClients
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BasicHttpBinding_IService1", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Bound on the first GetDataAsync call and reused afterwards, so every asynchronous
        ''' GetData completion runs through OnGetDataOperationCompleted.
        ''' </summary>
        Private GetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Bound lazily by GetDataUsingDataContractAsync and reused for every later call of that
        ''' operation.
        ''' </summary>
        Private GetDataUsingDataContractOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Bound lazily by ClientConnectedAsync and reused for every later call of that operation.
        ''' </summary>
        Private ClientConnectedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller assigns UseDefaultCredentials, or when the constructor found a
        ''' non-local URL. Only while it is False does pointing Url away from localhost reset the
        ''' base credentials setting.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Because Url is shadowed, the assignment below runs the Url setter, which compares the
        ''' new value against the base class's initial Url before storing it.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The endpoint address comes from application settings, so it can be changed without
            ' touching this code.
            Me.Url = Global.TalviNex.My.MySettings.Default.TalviNex_FTPClients_Service1
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This has to follow the UseDefaultCredentials assignment, because that setter
                ' sets the flag to True. Clearing it records that default credentials were
                ' switched on automatically and may be switched off again by the Url setter.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Only code holding a Service1-typed reference reaches this setter. Example: a proxy built
        ''' for a localhost URL on port 8080 has the flag False and default credentials on; setting
        ''' a remote URL meets all three conditions and turns them off. If the caller had assigned
        ''' UseDefaultCredentials first, the flag is True and their choice is kept.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The new value is only parsed when the first two conditions hold. A string that
                ' is not an absolute URI then throws from the Uri constructor before the base Url
                ' changes, while Nothing counts as non-local.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even of the current value, marks credentials as chosen by the caller,
        ''' after which Url changes leave them alone.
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
        
        ''' <summary>
        ''' Raised by OnGetDataOperationCompleted when an asynchronous GetData finishes. With no
        ''' handler attached, the result is dropped.
        ''' </summary>
        Public Event GetDataCompleted As GetDataCompletedEventHandler
        
        Public Event GetDataUsingDataContractCompleted As GetDataUsingDataContractCompletedEventHandler
        
        Public Event ClientConnectedCompleted As ClientConnectedCompletedEventHandler
        
        ''' <summary>
        ''' By the XmlSerializer Specified convention, valueSpecified decides whether the value
        ''' element is written at all. The result element is nullable, so the returned String may be
        ''' Nothing. A SOAP fault or transport failure surfaces as an exception from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IService1/GetData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetData(ByVal value As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal valueSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
            Dim results() As Object = Me.Invoke("GetData", New Object() {value, valueSpecified})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes no userState, so the outcome can only be matched to this call through the
        ''' GetDataCompleted event.
        ''' </summary>
        Public Overloads Sub GetDataAsync(ByVal value As Integer, ByVal valueSpecified As Boolean)
            Me.GetDataAsync(value, valueSpecified, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState is handed back unchanged in the event arguments. It is also the key that
        ''' CancelAsync uses to find this pending call.
        ''' </summary>
        Public Overloads Sub GetDataAsync(ByVal value As Integer, ByVal valueSpecified As Boolean, ByVal userState As Object)
            If (Me.GetDataOperationCompleted Is Nothing) Then
                Me.GetDataOperationCompleted = AddressOf Me.OnGetDataOperationCompleted
            End If
            Me.InvokeAsync("GetData", New Object() {value, valueSpecified}, Me.GetDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class passes an InvokeCompletedEventArgs. Its results, error, cancellation flag
        ''' and user state go into a GetDataCompletedEventArgs, so handlers read a typed Result.
        ''' </summary>
        Private Sub OnGetDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataCompleted(Me, New GetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a CompositeType and returns the one the service sends back. A Nothing argument or
        ''' reply is carried as a nil element because both are marked nullable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IService1/GetDataUsingDataContract", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataUsingDataContract(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal composite As CompositeType) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> CompositeType
            Dim results() As Object = Me.Invoke("GetDataUsingDataContract", New Object() {composite})
            Return CType(results(0),CompositeType)
        End Function
        
        Public Overloads Sub GetDataUsingDataContractAsync(ByVal composite As CompositeType)
            Me.GetDataUsingDataContractAsync(composite, Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the same pattern as GetDataAsync: the callback is bound lazily, and userState is
        ''' returned in the event arguments.
        ''' </summary>
        Public Overloads Sub GetDataUsingDataContractAsync(ByVal composite As CompositeType, ByVal userState As Object)
            If (Me.GetDataUsingDataContractOperationCompleted Is Nothing) Then
                Me.GetDataUsingDataContractOperationCompleted = AddressOf Me.OnGetDataUsingDataContractOperationCompleted
            End If
            Me.InvokeAsync("GetDataUsingDataContract", New Object() {composite}, Me.GetDataUsingDataContractOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the event only when a handler is attached; otherwise the completed result is
        ''' discarded.
        ''' </summary>
        Private Sub OnGetDataUsingDataContractOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataUsingDataContractCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataUsingDataContractCompleted(Me, New GetDataUsingDataContractCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The outcome returns through ByRef arguments instead of a return value. The response
        ''' array holds two elements: the Boolean result and its Specified flag. By the
        ''' XmlSerializer convention, a False flag means the response had no result element, so the
        ''' result is then just the default False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IService1/ClientConnected", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ClientConnected(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Username As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Client As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal ClientVersion As String, ByRef ClientConnectedResult As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef ClientConnectedResultSpecified As Boolean)
            ' The three strings are nullable elements, so Nothing is sent as nil rather than
            ' omitted.
            Dim results() As Object = Me.Invoke("ClientConnected", New Object() {Username, Client, ClientVersion})
            ClientConnectedResult = CType(results(0),Boolean)
            ClientConnectedResultSpecified = CType(results(1),Boolean)
        End Sub
        
        Public Overloads Sub ClientConnectedAsync(ByVal Username As String, ByVal Client As String, ByVal ClientVersion As String)
            Me.ClientConnectedAsync(Username, Client, ClientVersion, Nothing)
        End Sub
        
        ''' <summary>
        ''' The two ByRef outputs of the blocking form are not passed here. Both later appear as
        ''' properties of ClientConnectedCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub ClientConnectedAsync(ByVal Username As String, ByVal Client As String, ByVal ClientVersion As String, ByVal userState As Object)
            If (Me.ClientConnectedOperationCompleted Is Nothing) Then
                Me.ClientConnectedOperationCompleted = AddressOf Me.OnClientConnectedOperationCompleted
            End If
            Me.InvokeAsync("ClientConnected", New Object() {Username, Client, ClientVersion}, Me.ClientConnectedOperationCompleted, userState)
        End Sub
        
        Private Sub OnClientConnectedOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientConnectedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientConnectedCompleted(Me, New ClientConnectedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call that was started with this same userState object.
        ''' Its completion event then reports it as cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string throws UriFormatException here, which propagates to
            ' the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' This is the payload of GetDataUsingDataContract. XmlSerializer writes BoolValue only when
    ''' BoolValueSpecified is True, so setting BoolValue alone sends no element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/WcfFTPClients")>  _
    Public Class CompositeType
        
        Private boolValueField As Boolean
        
        ''' <summary>
        ''' Set by the serializer when a received message contains the BoolValue element. A sender
        ''' must set it to True for BoolValue to be transmitted.
        ''' </summary>
        Private boolValueFieldSpecified As Boolean
        
        Private stringValueField As String
        
        Public Property BoolValue() As Boolean
            Get
                Return Me.boolValueField
            End Get
            Set
                Me.boolValueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property BoolValueSpecified() As Boolean
            Get
                Return Me.boolValueFieldSpecified
            End Get
            Set
                Me.boolValueFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Marked nullable, so Nothing is written as an explicit nil element instead of being left
        ''' out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property StringValue() As String
            Get
                Return Me.stringValueField
            End Get
            Set
                Me.stringValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds the raw response array of an asynchronous GetData. Result calls
    ''' RaiseExceptionIfNecessary first, so it throws when the call failed or was cancelled instead
    ''' of returning a stale value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDataCompletedEventArgs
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
    ''' Follows the same layout for GetDataUsingDataContract, with Result cast to CompositeType.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDataUsingDataContractCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As CompositeType
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),CompositeType)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Exposes both elements of the ClientConnected response. Each property checks for error or
    ''' cancellation before reading its element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientConnectedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property ClientConnectedResult() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        ''' <summary>
        ''' False means the response carried no result element, so ClientConnectedResult holds only
        ''' its default.
        ''' </summary>
        Public ReadOnly Property ClientConnectedResultSpecified() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
End Namespace

Namespace FTPClients
    
    ''' <summary>
    ''' This is the handler signature for GetDataCompleted; sender is the Service1 instance that ran
    ''' the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub GetDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataCompletedEventArgs)
    
    ''' <summary>
    ''' This is the handler signature for GetDataUsingDataContractCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub GetDataUsingDataContractCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataUsingDataContractCompletedEventArgs)
    
    ''' <summary>
    ''' This is the handler signature for ClientConnectedCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub ClientConnectedCompletedEventHandler(ByVal sender As Object, ByVal e As ClientConnectedCompletedEventArgs)
    
End Namespace
