Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.branevik.cost
    
    Partial Public Class Service
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://cost.branevik.com/ResetPassword", RequestNamespace:="http://cost.branevik.com/", ResponseNamespace:="http://cost.branevik.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResetPassword(ByVal userName As String, ByVal secretAnswer As String) As GeneralResult
            ' Invoke finds this method by the name given in order to read its SOAP attribute, so
            ' the string must match the method name, and the array must list the arguments in
            ' parameter order. A SOAP fault or a transport failure is thrown as an exception,
            ' which CostService.ResetPassword turns into ErrorMsg and False.
            Dim results() As Object = Me.Invoke("ResetPassword", New Object() {userName, secretAnswer})
            ' Element 0 is the deserialized response, and with Option Strict Off the cast is
            ' checked at run time. CostService reads only its ErrorMessage and takes any non-empty
            ' text as a refusal.
            Return CType(results(0),GeneralResult)
        End Function
    End Class
    
    Partial Public Class LoginResult
        
        ''' <summary>
        ''' Stays Nothing when the login response has no SecretQuestion element; CostService.Login
        ''' turns that into an empty string.
        ''' </summary>
        Private secretQuestionField As String
        
        '''<remarks/>
        Public Property SecretQuestion() As String
            Get
                Return Me.secretQuestionField
            End Get
            Set
                ' The XML serializer fills the property through this setter, so it must stay
                ' public and writable.
                Me.secretQuestionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Signature for handlers of the ChangePassword asynchronous completion event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ChangePasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ChangePasswordCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of an asynchronous ChangePassword call to its completion handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ChangePasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the service call's return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so instances are created only inside this assembly.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base keeps the error, the cancel flag and the user state that
            ' RaiseExceptionIfNecessary checks before Result returns.
            MyBase.New(exception, cancelled, userState)
            ' Only the array reference is stored; Result reads element 0 each time it is asked.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' This is the only public way to reach the results array.
        ''' </summary>
        Public ReadOnly Property Result() As GeneralResult
            Get
                ' Throws if the call was cancelled or failed, so check Cancelled and Error before
                ' reading Result.
                Me.RaiseExceptionIfNecessary
                ' The cast fails unless element 0 is a GeneralResult or Nothing.
                Return CType(Me.results(0),GeneralResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Signature for handlers of the asynchronous ChangeSecret completion event; e.Result carries
    ''' the service's GeneralResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ChangeSecretCompletedEventHandler(ByVal sender As Object, ByVal e As ChangeSecretCompletedEventArgs)
    
    ''' <summary>
    ''' Same pattern as ChangePasswordCompletedEventArgs, for ChangeSecret.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ChangeSecretCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the ChangeSecret call's return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend as well, so only this assembly builds these arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As GeneralResult
            Get
                ' Throws InvalidOperationException when the call was cancelled, and
                ' TargetInvocationException wrapping Error when it failed, so read Result only
                ' after checking both.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),GeneralResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Signature for handlers of the asynchronous ResetPassword completion, the counterpart of the
    ''' synchronous ResetPassword above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ResetPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ResetPasswordCompletedEventArgs)
    
    ''' <summary>
    ''' Same pattern again, for ResetPassword.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ResetPasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds ResetPassword's return value.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Gives the same kind of GeneralResult that the synchronous ResetPassword returns;
        ''' CostService treats a non-empty ErrorMessage in it as a refusal.
        ''' </summary>
        Public ReadOnly Property Result() As GeneralResult
            Get
                ' Same checks as in ChangeSecret: a cancelled or failed call throws here instead
                ' of returning.
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 passes through as Nothing rather than failing the cast.
                Return CType(Me.results(0),GeneralResult)
            End Get
        End Property
    End Class
End Namespace
