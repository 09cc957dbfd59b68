' A SOAP client for a web service with two operations, each of which returns a DataSet. Each
' operation can be called synchronously, blocking until the reply is deserialized. It can also be
' called asynchronously: InvokeAsync starts the call, a cached callback runs when it finishes, and
' that callback raises a Completed event carrying a typed event-args object. That object's Result
' rethrows any error or cancellation before it hands back the DataSet. The constructor takes the
' endpoint from application settings. Url and UseDefaultCredentials shadow the base properties, so
' default credentials turned on automatically for a local endpoint are turned off again when the
' address moves away, unless the caller chose them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace swEncuestas
    
    ''' <summary>
    ''' The base SoapHttpClientProtocol does the HTTP transport and XML (de)serialization; the
    ''' binding attribute ties the SOAP methods below to the named binding and namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="swEncuestasSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class swEncuestas
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the async form, left Nothing until the first async call and then
        ''' reused by every later async call of this operation on the same instance.
        ''' </summary>
        Private F_XTS088SP_RecuperaReservacionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private F_XTS089SP_RecuperaCodigoPromocionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor turned default credentials on by itself for a local
        ''' endpoint; true once the caller assigns UseDefaultCredentials or when the endpoint was
        ''' not local. The Url setter reads it to decide whether it may undo the automatic choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' This assignment runs through the shadowed Url setter below, not straight into the
            ' base property.
            Me.Url = Global.Encuestas.My.MySettings.Default.Encuestas_swEncuestas_swEncuestas
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' The shadowed setter marks the flag true, so the next line resets it to false to
                ' record that this choice was automatic, not the caller's.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as explicit, so a later Url change never alters
                ' credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the flag stays false and is not
                    ' mistaken for a caller's choice.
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
                ' From now on the Url setter leaves credentials alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event F_XTS088SP_RecuperaReservacionCompleted As F_XTS088SP_RecuperaReservacionCompletedEventHandler
        
        Public Event F_XTS089SP_RecuperaCodigoPromocionCompleted As F_XTS089SP_RecuperaCodigoPromocionCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped: the arguments become child elements of one wrapper element
        ''' named after the operation, and the first attribute argument is sent as the SOAP action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/F_XTS088SP_RecuperaReservacion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function F_XTS088SP_RecuperaReservacion(ByVal P_coel As String, ByVal P_fore As String) As System.Data.DataSet
            ' Invoke blocks until the reply arrives and throws on a SOAP fault or transport error;
            ' the argument array must follow the method's parameter order, because serialization
            ' maps it by position.
            Dim results() As Object = Me.Invoke("F_XTS088SP_RecuperaReservacion", New Object() {P_coel, P_fore})
            ' The reply array holds the return value at index 0; a value that is not a DataSet
            ' fails with InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub F_XTS088SP_RecuperaReservacionAsync(ByVal P_coel As String, ByVal P_fore As String)
            ' No user state, so this call cannot be singled out later by CancelAsync.
            Me.F_XTS088SP_RecuperaReservacionAsync(P_coel, P_fore, Nothing)
        End Sub
        
        Public Overloads Sub F_XTS088SP_RecuperaReservacionAsync(ByVal P_coel As String, ByVal P_fore As String, ByVal userState As Object)
            ' Creates the callback delegate lazily, once per instance.
            If (Me.F_XTS088SP_RecuperaReservacionOperationCompleted Is Nothing) Then
                Me.F_XTS088SP_RecuperaReservacionOperationCompleted = AddressOf Me.OnF_XTS088SP_RecuperaReservacionOperationCompleted
            End If
            ' Returns at once; the callback is later run on the synchronization context that was
            ' current when the call started.
            Me.InvokeAsync("F_XTS088SP_RecuperaReservacion", New Object() {P_coel, P_fore}, Me.F_XTS088SP_RecuperaReservacionOperationCompleted, userState)
        End Sub
        
        Private Sub OnF_XTS088SP_RecuperaReservacionOperationCompleted(ByVal arg As Object)
            ' Tests the event's backing field; with no subscribers the outcome, including any
            ' error, is dropped silently.
            If (Not (Me.F_XTS088SP_RecuperaReservacionCompletedEvent) Is Nothing) Then
                ' InvokeAsync always hands the callback an InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array is passed on unchanged; the event args' Result unwraps it.
                RaiseEvent F_XTS088SP_RecuperaReservacionCompleted(Me, New F_XTS088SP_RecuperaReservacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/F_XTS089SP_RecuperaCodigoPromocion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function F_XTS089SP_RecuperaCodigoPromocion(ByVal P_fore As String, ByVal P_ncia As String, ByVal P_cvpro As String) As System.Data.DataSet
            ' Same pattern as the first operation, with three arguments in signature order.
            Dim results() As Object = Me.Invoke("F_XTS089SP_RecuperaCodigoPromocion", New Object() {P_fore, P_ncia, P_cvpro})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub F_XTS089SP_RecuperaCodigoPromocionAsync(ByVal P_fore As String, ByVal P_ncia As String, ByVal P_cvpro As String)
            Me.F_XTS089SP_RecuperaCodigoPromocionAsync(P_fore, P_ncia, P_cvpro, Nothing)
        End Sub
        
        Public Overloads Sub F_XTS089SP_RecuperaCodigoPromocionAsync(ByVal P_fore As String, ByVal P_ncia As String, ByVal P_cvpro As String, ByVal userState As Object)
            If (Me.F_XTS089SP_RecuperaCodigoPromocionOperationCompleted Is Nothing) Then
                Me.F_XTS089SP_RecuperaCodigoPromocionOperationCompleted = AddressOf Me.OnF_XTS089SP_RecuperaCodigoPromocionOperationCompleted
            End If
            ' Shares the one lazily created callback with all earlier async calls of this
            ' operation.
            Me.InvokeAsync("F_XTS089SP_RecuperaCodigoPromocion", New Object() {P_fore, P_ncia, P_cvpro}, Me.F_XTS089SP_RecuperaCodigoPromocionOperationCompleted, userState)
        End Sub
        
        Private Sub OnF_XTS089SP_RecuperaCodigoPromocionOperationCompleted(ByVal arg As Object)
            ' As above, a completion with no handlers is discarded.
            If (Not (Me.F_XTS089SP_RecuperaCodigoPromocionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent F_XTS089SP_RecuperaCodigoPromocionCompleted(Me, New F_XTS089SP_RecuperaCodigoPromocionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call started with this user state; its Completed event then
            ' reports Cancelled, and reading Result throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes the Uri constructor throw UriFormatException,
            ' so the constructor and the Url setter throw as well.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub F_XTS088SP_RecuperaReservacionCompletedEventHandler(ByVal sender As Object, ByVal e As F_XTS088SP_RecuperaReservacionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class F_XTS088SP_RecuperaReservacionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The results array from the completed invocation, with the DataSet at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, here the proxy's completion callback, builds
        ''' these.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws InvalidOperationException if the call was cancelled, or
                ' TargetInvocationException wrapping Error if it failed, so index 0 is read only
                ' after success.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub F_XTS089SP_RecuperaCodigoPromocionCompletedEventHandler(ByVal sender As Object, ByVal e As F_XTS089SP_RecuperaCodigoPromocionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class F_XTS089SP_RecuperaCodigoPromocionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the other event args: the raw reply array, with the DataSet first.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' The same guard as above: a cancelled or failed call throws here instead of
                ' returning a DataSet.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
End Namespace
