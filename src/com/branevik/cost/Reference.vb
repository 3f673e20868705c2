' Implements a typed SOAP client for a remote cost service with four operations: login, request a
' security token, look up a region from a zip code, and redeem a token. Each operation has a
' blocking form and an event-based asynchronous form. Blocking calls pass their arguments as an
' object array to the base protocol's Invoke and cast the first returned element to the
' operation's result type. Async calls give InvokeAsync a cached callback, which wraps the
' completion data in operation-specific event args and raises the matching event; reading Result
' on those args rethrows any failure or cancellation. The endpoint comes from application
' settings, and a flag records whether the caller chose default credentials, so the URL setter
' only undoes a credential choice the constructor made itself.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.branevik.cost
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://cost.branevik.com/")>  _
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for LoginAsync, created on the first async call and reused
        ''' afterwards; it routes finished calls to OnLoginOperationCompleted.
        ''' </summary>
        Private LoginOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazily created, reused callback for RequestSecurityTokenAsync.
        ''' </summary>
        Private RequestSecurityTokenOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazily created, reused callback for RequestRegionFromZipAsync.
        ''' </summary>
        Private RequestRegionFromZipOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazily created, reused callback for RedeemSecurityTokenAsync.
        ''' </summary>
        Private RedeemSecurityTokenOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor itself switched default credentials on for a local
        ''' endpoint; assigning UseDefaultCredentials through this class, or constructing with a
        ''' non-local URL, sets it True. The Url setter reads it to decide whether it may turn
        ''' credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through Me runs the shadowed Url setter, which parses the URL; a relative
            ' or malformed setting makes the Uri constructor in IsLocalFileSystemWebService throw,
            ' so construction fails.
            Me.Url = My.MySettings.Default.SEInt_com_branevik_cost_Service
            ' For a local endpoint (localhost on port 1024 or above), default credentials are
            ' switched on, but the flag stays False so a later move to a remote URL can turn them
            ' off again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, marking the choice as explicit means the Url setter
                ' never changes credentials for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so this logic runs only when the object is used through a
        ''' Service reference; a reference typed as the base protocol calls the base Url directly
        ''' and skips the credential reset.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is local, the caller never set
                ' credentials, and the new URL is not local. Moving from localhost:8080 to a
                ' remote host turns default credentials off; moving from localhost:8080 to
                ' localhost:9090 leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase rather than Me so the flag stays False; going through the
                    ' shadowed property would mark the reset as a caller's explicit choice.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed so any assignment by the caller is recorded in
        ''' useDefaultCredentialsSetExplicitly.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' From here on, the Url setter leaves credentials alone regardless of which URLs
                ' are assigned.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event LoginCompleted As LoginCompletedEventHandler
        
        '''<remarks/>
        Public Event RequestSecurityTokenCompleted As RequestSecurityTokenCompletedEventHandler
        
        '''<remarks/>
        Public Event RequestRegionFromZipCompleted As RequestRegionFromZipCompletedEventHandler
        
        '''<remarks/>
        Public Event RedeemSecurityTokenCompleted As RedeemSecurityTokenCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://cost.branevik.com/Login", RequestNamespace:="http://cost.branevik.com/", ResponseNamespace:="http://cost.branevik.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Login(ByVal userName As String, ByVal sha1Password As String) As LoginResult
            ' Arguments are positional and must match the order of the request message parts.
            ' Invoke blocks until the response is deserialized, and a SOAP fault surfaces as an
            ' exception.
            Dim results() As Object = Me.Invoke("Login", New Object() {userName, sha1Password})
            ' Element 0 holds the operation's return value; this operation has no out parameters,
            ' so nothing else is read.
            Return CType(results(0),LoginResult)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoginAsync(ByVal userName As String, ByVal sha1Password As String)
            ' Passes Nothing as the user state, so the LoginCompleted handler cannot tell this
            ' call apart from other pending logins, and CancelAsync cannot target it by a distinct
            ' state.
            Me.LoginAsync(userName, sha1Password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoginAsync(ByVal userName As String, ByVal sha1Password As String, ByVal userState As Object)
            ' Creating the delegate only once avoids allocating a new callback per call; every
            ' LoginAsync shares it.
            If (Me.LoginOperationCompleted Is Nothing) Then
                Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
            End If
            ' Returns immediately. The base class posts completion through the callback on the
            ' synchronization context captured at call time. The userState is handed back in the
            ' event args and identifies the call for CancelAsync; calls outstanding at the same
            ' time need distinct states.
            Me.InvokeAsync("Login", New Object() {userName, sha1Password}, Me.LoginOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on the captured context once the async Login finishes, whether it succeeded, failed
        ''' or was cancelled.
        ''' </summary>
        Private Sub OnLoginOperationCompleted(ByVal arg As Object)
            ' LoginCompletedEvent is the backing delegate field Visual Basic declares for the
            ' LoginCompleted event; with no handler attached, the outcome, including any error, is
            ' dropped.
            If (Not (Me.LoginCompletedEvent) Is Nothing) Then
                ' The base class passes InvokeCompletedEventArgs as the state of this callback,
                ' which carries the raw results together with error, cancellation and user state.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results may be Nothing when the call failed; the event args only touch them when
                ' Result is read, after checking for an error.
                RaiseEvent LoginCompleted(Me, New LoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://cost.branevik.com/RequestSecurityToken", RequestNamespace:="http://cost.branevik.com/", ResponseNamespace:="http://cost.branevik.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RequestSecurityToken(ByVal userName As String, ByVal sha1Password As String, ByVal estimateDescription As String, ByVal address As String, ByVal city As String, ByVal state As String, ByVal zip As String) As RequestSecurityTokenResult
            ' Seven positional arguments in the service's declared order. Zip is sent as a string,
            ' so a value such as 01234 keeps its leading zero.
            Dim results() As Object = Me.Invoke("RequestSecurityToken", New Object() {userName, sha1Password, estimateDescription, address, city, state, zip})
            ' Casts the deserialized response element to RequestSecurityTokenResult; its
            ' ErrorMessage carries service-reported problems that do not raise a fault.
            Return CType(results(0),RequestSecurityTokenResult)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RequestSecurityTokenAsync(ByVal userName As String, ByVal sha1Password As String, ByVal estimateDescription As String, ByVal address As String, ByVal city As String, ByVal state As String, ByVal zip As String)
            ' Convenience overload with no user state; it delegates to the overload below.
            Me.RequestSecurityTokenAsync(userName, sha1Password, estimateDescription, address, city, state, zip, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RequestSecurityTokenAsync(ByVal userName As String, ByVal sha1Password As String, ByVal estimateDescription As String, ByVal address As String, ByVal city As String, ByVal state As String, ByVal zip As String, ByVal userState As Object)
            ' Lazily creates the shared callback, as LoginAsync does.
            If (Me.RequestSecurityTokenOperationCompleted Is Nothing) Then
                Me.RequestSecurityTokenOperationCompleted = AddressOf Me.OnRequestSecurityTokenOperationCompleted
            End If
            ' Starts the call without blocking; the outcome arrives through
            ' RequestSecurityTokenCompleted.
            Me.InvokeAsync("RequestSecurityToken", New Object() {userName, sha1Password, estimateDescription, address, city, state, zip}, Me.RequestSecurityTokenOperationCompleted, userState)
        End Sub
        
        Private Sub OnRequestSecurityTokenOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to RequestSecurityTokenCompleted, the result is discarded.
            If (Not (Me.RequestSecurityTokenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Repackages the completion data as typed args, so handlers read Result as a
                ' RequestSecurityTokenResult.
                RaiseEvent RequestSecurityTokenCompleted(Me, New RequestSecurityTokenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://cost.branevik.com/RequestRegionFromZip", RequestNamespace:="http://cost.branevik.com/", ResponseNamespace:="http://cost.branevik.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RequestRegionFromZip(ByVal userName As String, ByVal sha1Password As String, ByVal zip As String) As GetRegionFromZipResult
            ' Credentials travel with every call; this client keeps no session from Login, so each
            ' operation authenticates on its own.
            Dim results() As Object = Me.Invoke("RequestRegionFromZip", New Object() {userName, sha1Password, zip})
            ' The response type is named GetRegionFromZipResult even though the operation is
            ' RequestRegionFromZip; the cast must use this type.
            Return CType(results(0),GetRegionFromZipResult)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RequestRegionFromZipAsync(ByVal userName As String, ByVal sha1Password As String, ByVal zip As String)
            ' Delegates with a Nothing user state.
            Me.RequestRegionFromZipAsync(userName, sha1Password, zip, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RequestRegionFromZipAsync(ByVal userName As String, ByVal sha1Password As String, ByVal zip As String, ByVal userState As Object)
            ' Shared callback is created once per instance.
            If (Me.RequestRegionFromZipOperationCompleted Is Nothing) Then
                Me.RequestRegionFromZipOperationCompleted = AddressOf Me.OnRequestRegionFromZipOperationCompleted
            End If
            ' Non-blocking; completion is raised as RequestRegionFromZipCompleted on the captured
            ' context.
            Me.InvokeAsync("RequestRegionFromZip", New Object() {userName, sha1Password, zip}, Me.RequestRegionFromZipOperationCompleted, userState)
        End Sub
        
        Private Sub OnRequestRegionFromZipOperationCompleted(ByVal arg As Object)
            ' Skips wrapping when nothing is subscribed.
            If (Not (Me.RequestRegionFromZipCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read Result typed as GetRegionFromZipResult.
                RaiseEvent RequestRegionFromZipCompleted(Me, New RequestRegionFromZipCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://cost.branevik.com/RedeemSecurityToken", RequestNamespace:="http://cost.branevik.com/", ResponseNamespace:="http://cost.branevik.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RedeemSecurityToken(ByVal userName As String, ByVal sha1Password As String, ByVal logId As Long) As GeneralResult
            ' logId is boxed as a Long into the argument array and serialized as a 64-bit integer
            ' element.
            Dim results() As Object = Me.Invoke("RedeemSecurityToken", New Object() {userName, sha1Password, logId})
            ' GeneralResult carries only an error message, so a caller checks that field to learn
            ' the outcome.
            Return CType(results(0),GeneralResult)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RedeemSecurityTokenAsync(ByVal userName As String, ByVal sha1Password As String, ByVal logId As Long)
            ' Delegates with a Nothing user state.
            Me.RedeemSecurityTokenAsync(userName, sha1Password, logId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RedeemSecurityTokenAsync(ByVal userName As String, ByVal sha1Password As String, ByVal logId As Long, ByVal userState As Object)
            ' Shared callback is created once per instance.
            If (Me.RedeemSecurityTokenOperationCompleted Is Nothing) Then
                Me.RedeemSecurityTokenOperationCompleted = AddressOf Me.OnRedeemSecurityTokenOperationCompleted
            End If
            ' Non-blocking; completion is raised as RedeemSecurityTokenCompleted.
            Me.InvokeAsync("RedeemSecurityToken", New Object() {userName, sha1Password, logId}, Me.RedeemSecurityTokenOperationCompleted, userState)
        End Sub
        
        Private Sub OnRedeemSecurityTokenOperationCompleted(ByVal arg As Object)
            ' Skips wrapping when nothing is subscribed.
            If (Not (Me.RedeemSecurityTokenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read Result typed as GeneralResult.
                RaiseEvent RedeemSecurityTokenCompleted(Me, New RedeemSecurityTokenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Makes the base class's protected CancelAsync public. It cancels the pending call
            ' started with the same userState; that call's handler then sees Cancelled True, and
            ' reading Result throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the host is localhost in any letter case and the port is 1024 or
        ''' above; for example, localhost:8080 gives True and localhost:80 gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Guards the Uri constructor below against a Nothing URL, which is then treated as
            ' non-local.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' An absolute URL is required here; a relative or malformed string throws and
            ' propagates to the caller of the constructor or Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port falls back to the scheme's default when no port is written, so an http URL
            ' for localhost without a port reports 80 and is treated as non-local.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cost.branevik.com/")>  _
    Partial Public Class LoginResult
        
        ''' <summary>
        ''' Backing fields that XmlSerializer fills through the public properties when the response
        ''' is read; an element absent from the response leaves the type's default value.
        ''' </summary>
        Private lookupsRemainingField As Integer
        
        ''' <summary>
        ''' Serialized as an XML dateTime; if the element is absent, this stays at the Date default
        ''' value.
        ''' </summary>
        Private expireDateField As Date
        
        ''' <summary>
        ''' Set when the service reports a problem in the body rather than as a SOAP fault.
        ''' </summary>
        Private errorMessageField As String
        
        '''<remarks/>
        Public Property LookupsRemaining() As Integer
            Get
                Return Me.lookupsRemainingField
            End Get
            Set
                Me.lookupsRemainingField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ExpireDate() As Date
            Get
                Return Me.expireDateField
            End Get
            Set
                Me.expireDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cost.branevik.com/")>  _
    Public Class GeneralResult
        
        ''' <summary>
        ''' The only field of GeneralResult, so a successful redemption is recognisable only by this
        ''' being empty or Nothing.
        ''' </summary>
        Private errorMessageField As String
        
        '''<remarks/>
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cost.branevik.com/")>  _
    Public Class GetRegionFromZipResult
        
        ''' <summary>
        ''' Backing fields filled by XmlSerializer; Region stays Nothing if the response omits it.
        ''' </summary>
        Private errorMessageField As String
        
        Private regionField As String
        
        '''<remarks/>
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Region() As String
            Get
                Return Me.regionField
            End Get
            Set
                Me.regionField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cost.branevik.com/")>  _
    Public Class RequestSecurityTokenResult
        
        ''' <summary>
        ''' Backing fields filled by XmlSerializer; missing elements leave Nothing, False or 0.
        ''' </summary>
        Private errorMessageField As String
        
        Private tokenUrlField As String
        
        Private isUpdateField As Boolean
        
        ''' <summary>
        ''' Held as a 64-bit Long, matching the width of the logId parameter on RedeemSecurityToken.
        ''' </summary>
        Private eventIdField As Long
        
        '''<remarks/>
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TokenUrl() As String
            Get
                Return Me.tokenUrlField
            End Get
            Set
                Me.tokenUrlField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property IsUpdate() As Boolean
            Get
                Return Me.isUpdateField
            End Get
            Set
                Me.isUpdateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EventId() As Long
            Get
                Return Me.eventIdField
            End Get
            Set
                Me.eventIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw deserialized results from InvokeCompletedEventArgs; this may be Nothing when the
        ''' call failed or was cancelled.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the Service completion handler, can build
        ''' these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As LoginResult
            Get
                ' Throws before the results are touched: it wraps Error in a
                ' TargetInvocationException if the call failed, or throws
                ' InvalidOperationException if it was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Element 0 is the operation's return value, as in the blocking Login.
                Return CType(Me.results(0),LoginResult)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RequestSecurityTokenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' May be Nothing when the call failed or was cancelled; Result guards access.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Built only by Service's completion handler for RequestSecurityToken.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As RequestSecurityTokenResult
            Get
                ' Rethrows a failure or cancellation before indexing results.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RequestSecurityTokenResult)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RequestRegionFromZipCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' May be Nothing when the call failed or was cancelled; Result guards access.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Built only by Service's completion handler for RequestRegionFromZip.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As GetRegionFromZipResult
            Get
                ' Rethrows a failure or cancellation before indexing results.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),GetRegionFromZipResult)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RedeemSecurityTokenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' May be Nothing when the call failed or was cancelled; Result guards access.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Built only by Service's completion handler for RedeemSecurityToken.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As GeneralResult
            Get
                ' Rethrows a failure or cancellation before indexing results, so a failed call
                ' never reaches the cast below.
                Me.RaiseExceptionIfNecessary
                ' Element 0 is the GeneralResult return value.
                Return CType(Me.results(0),GeneralResult)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub LoginCompletedEventHandler(ByVal sender As Object, ByVal e As LoginCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub RequestSecurityTokenCompletedEventHandler(ByVal sender As Object, ByVal e As RequestSecurityTokenCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub RequestRegionFromZipCompletedEventHandler(ByVal sender As Object, ByVal e As RequestRegionFromZipCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub RedeemSecurityTokenCompletedEventHandler(ByVal sender As Object, ByVal e As RedeemSecurityTokenCompletedEventArgs)
    
End Namespace
