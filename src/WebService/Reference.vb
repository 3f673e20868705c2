' Client for a remote SOAP service exposing two operations, Authorize and GetRegionFromZip, each
' callable synchronously or through an event-based async pattern. Sync calls pack their arguments
' into an object array for Invoke and cast the first returned element to the matching result
' class. Async calls route completion through a lazily cached callback, which wraps the outcome in
' a typed event-args object and raises the matching Completed event. The constructor and the
' shadowed Url and UseDefaultCredentials properties share one flag that decides whether default
' credentials may be switched off automatically when the URL moves away from a local test host.
Namespace WebService
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http:/services.branevik.com/MarshallAndSwift/V1/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback delegate handed to InvokeAsync, created on the first async Authorize call and
        ''' reused by every later one.
        ''' </summary>
        Private AuthorizeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRegionFromZipOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor turned default credentials on for a local URL by itself.
        ''' Any assignment through UseDefaultCredentials sets it to true, which stops the Url setter
        ''' from undoing the caller's choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings, and assigning it here runs the
            ' shadowed Url setter below.
            Me.Url = Global.BRANEVIK.SwiftIntegration.My.MySettings.Default.SEInt_WebService_Service
            ' A localhost URL on port 1024 or above gets default credentials automatically. The
            ' flag stays false so a later switch to a non-local Url clears them again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are cleared only when all three hold: the current URL is
                ' local, the constructor (not the caller) chose the credentials, and the new URL
                ' is not local. For example, moving from localhost on port 8080 to a remote host
                ' clears them, while moving from localhost on port 80 leaves them as they are.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes through MyBase so the shadowed setter does not mark the credentials
                    ' as explicitly chosen.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Assigning any value, even the current one, counts as an explicit choice from
                ' then on.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event AuthorizeCompleted As AuthorizeCompletedEventHandler
        
        Public Event GetRegionFromZipCompleted As GetRegionFromZipCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http:/services.branevik.com/MarshallAndSwift/V1/Authorize", RequestNamespace:="http:/services.branevik.com/MarshallAndSwift/V1/", ResponseNamespace:="http:/services.branevik.com/MarshallAndSwift/V1/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Authorize(ByVal customerId As String, ByVal password As String, ByVal street As String, ByVal city As String, ByVal state As String, ByVal zip As String, ByVal clientId As String, ByVal versionId As Integer) As AuthorizeMarshallAndSwiftResult
            ' The array order must match the parameter order declared in the SOAP request, because
            ' values are bound by position. Element zero of the returned array holds the
            ' deserialized response body, and service faults surface as exceptions from Invoke.
            Dim results() As Object = Me.Invoke("Authorize", New Object() {customerId, password, street, city, state, zip, clientId, versionId})
            Return CType(results(0),AuthorizeMarshallAndSwiftResult)
        End Function
        
        Public Overloads Sub AuthorizeAsync(ByVal customerId As String, ByVal password As String, ByVal street As String, ByVal city As String, ByVal state As String, ByVal zip As String, ByVal clientId As String, ByVal versionId As Integer)
            ' Passes Nothing as userState, so such calls cannot be told apart in the completion
            ' event or cancelled one by one.
            Me.AuthorizeAsync(customerId, password, street, city, state, zip, clientId, versionId, Nothing)
        End Sub
        
        Public Overloads Sub AuthorizeAsync(ByVal customerId As String, ByVal password As String, ByVal street As String, ByVal city As String, ByVal state As String, ByVal zip As String, ByVal clientId As String, ByVal versionId As Integer, ByVal userState As Object)
            If (Me.AuthorizeOperationCompleted Is Nothing) Then
                Me.AuthorizeOperationCompleted = AddressOf Me.OnAuthorizeOperationCompleted
            End If
            ' userState travels through to the completion event args and is the key CancelAsync
            ' uses to find a pending call.
            Me.InvokeAsync("Authorize", New Object() {customerId, password, street, city, state, zip, clientId, versionId}, Me.AuthorizeOperationCompleted, userState)
        End Sub
        
        Private Sub OnAuthorizeOperationCompleted(ByVal arg As Object)
            ' AuthorizeCompletedEvent is the backing delegate of the event, so the handler does no
            ' work when nobody has subscribed. The argument is always the InvokeCompletedEventArgs
            ' produced by InvokeAsync.
            If (Not (Me.AuthorizeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AuthorizeCompleted(Me, New AuthorizeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http:/services.branevik.com/MarshallAndSwift/V1/GetRegionFromZip", RequestNamespace:="http:/services.branevik.com/MarshallAndSwift/V1/", ResponseNamespace:="http:/services.branevik.com/MarshallAndSwift/V1/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRegionFromZip(ByVal customerId As String, ByVal password As String, ByVal zip As String, ByVal versionId As Integer) As GetRegionFromZipResult
            ' Same positional binding as Authorize: the four values must stay in this order.
            Dim results() As Object = Me.Invoke("GetRegionFromZip", New Object() {customerId, password, zip, versionId})
            Return CType(results(0),GetRegionFromZipResult)
        End Function
        
        Public Overloads Sub GetRegionFromZipAsync(ByVal customerId As String, ByVal password As String, ByVal zip As String, ByVal versionId As Integer)
            Me.GetRegionFromZipAsync(customerId, password, zip, versionId, Nothing)
        End Sub
        
        Public Overloads Sub GetRegionFromZipAsync(ByVal customerId As String, ByVal password As String, ByVal zip As String, ByVal versionId As Integer, ByVal userState As Object)
            If (Me.GetRegionFromZipOperationCompleted Is Nothing) Then
                Me.GetRegionFromZipOperationCompleted = AddressOf Me.OnGetRegionFromZipOperationCompleted
            End If
            ' Same pattern as AuthorizeAsync: the cached callback receives the outcome and
            ' userState tags the call.
            Me.InvokeAsync("GetRegionFromZip", New Object() {customerId, password, zip, versionId}, Me.GetRegionFromZipOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRegionFromZipOperationCompleted(ByVal arg As Object)
            ' Does nothing when the event has no subscribers, just like the Authorize handler.
            If (Not (Me.GetRegionFromZipCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRegionFromZipCompleted(Me, New GetRegionFromZipCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending async call started with the same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as a local test endpoint only if its host is localhost and its port is at
        ''' least 1024. A missing or empty URL returns false, while a string that is not an absolute
        ''' URI makes the Uri constructor throw.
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
    ''' Response body of Authorize, filled in by XmlSerializer through the public properties. Its
    ''' element names must match the service schema in the namespace given here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http:/services.branevik.com/MarshallAndSwift/V1/")>  _
    Public Class AuthorizeMarshallAndSwiftResult
        
        Private successField As Boolean
        
        Private errorField As String
        
        Private lookupsRemainingField As Integer
        
        Private expireDateField As Date
        
        Private tokenUrlField As String
        
        Public Property Success() As Boolean
            Get
                Return Me.successField
            End Get
            Set
                Me.successField = value
            End Set
        End Property
        
        Public Property [Error]() As String
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property LookupsRemaining() As Integer
            Get
                Return Me.lookupsRemainingField
            End Get
            Set
                Me.lookupsRemainingField = value
            End Set
        End Property
        
        Public Property ExpireDate() As Date
            Get
                Return Me.expireDateField
            End Get
            Set
                Me.expireDateField = value
            End Set
        End Property
        
        Public Property TokenUrl() As String
            Get
                Return Me.tokenUrlField
            End Get
            Set
                Me.tokenUrlField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Response body of GetRegionFromZip. It follows the same success and error shape as the
    ''' Authorize result, plus a region string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http:/services.branevik.com/MarshallAndSwift/V1/")>  _
    Public Class GetRegionFromZipResult
        
        Private successField As Boolean
        
        Private errorField As String
        
        Private regionField As String
        
        Public Property Success() As Boolean
            Get
                Return Me.successField
            End Get
            Set
                Me.successField = value
            End Set
        End Property
        
        Public Property [Error]() As String
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property Region() As String
            Get
                Return Me.regionField
            End Get
            Set
                Me.regionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Signature for handlers of the Authorize completion event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub AuthorizeCompletedEventHandler(ByVal sender As Object, ByVal e As AuthorizeCompletedEventArgs)
    
    ''' <summary>
    ''' Completion data for AuthorizeAsync, carrying the raw results array together with the error,
    ''' cancellation and userState from the async call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AuthorizeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so instances can only be built inside this assembly, which happens in the
        ''' completion handler above.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AuthorizeMarshallAndSwiftResult
            Get
                ' Throws if the call failed or was cancelled, so handlers should check Error and
                ' Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),AuthorizeMarshallAndSwiftResult)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetRegionFromZipCompletedEventHandler(ByVal sender As Object, ByVal e As GetRegionFromZipCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetRegionFromZipCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the results array unchanged, and Result casts its element zero on demand.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GetRegionFromZipResult
            Get
                ' As with Authorize, reading Result after a failed or cancelled call throws
                ' instead of returning Nothing.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),GetRegionFromZipResult)
            End Get
        End Property
    End Class
    
End Namespace
