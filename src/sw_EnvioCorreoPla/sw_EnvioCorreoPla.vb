' A SOAP client for a web service with four operations that each return a String. Three of them
' send the same seven string arguments, or nine with two more, and one uploads a byte array
' together with three strings. Each operation runs synchronously through Invoke, or asynchronously
' through InvokeAsync, with a lazily cached per-operation callback that raises a Completed event
' wrapping the raw reply array, error, cancellation flag and user state. The constructor reads the
' endpoint from application settings. The shadowed Url and UseDefaultCredentials properties share
' a flag, so default credentials turned on automatically for a local endpoint are turned off when
' the address changes to a non-local one.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace sw_EnvioCorreoPla
    
    ''' <summary>
    ''' The base SoapHttpClientProtocol provides transport and serialization; the binding attribute
    ''' names the binding that the four SOAP methods belong to.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="sw_EnvioCorreoPlaSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class sw_EnvioCorreoPla
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One cached completion callback per operation, each Nothing until that operation's first
        ''' async call and reused afterwards.
        ''' </summary>
        Private EnviaCorreoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EnviaCorreoArcOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Recibiendo_DocumentoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EnviaCorreoPruebaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only after the constructor turned on default credentials by itself for a local
        ''' endpoint; any caller assignment, or a non-local starting endpoint, makes it true so that
        ''' Url changes keep credentials as they are.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Runs through the shadowed Url setter, so the local-endpoint check below sees the
            ' configured address.
            Me.Url = Global.Encuestas.My.MySettings.Default.Encuestas_sw_EnvioCorreoPla_sw_EnvioCorreoPla
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through the shadowed property sets the flag true, so the next line
                ' puts it back to false to mark the choice as automatic.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Non-local endpoint: treat credentials as explicit so the Url setter never
                ' changes them.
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
                    ' Sets the base property directly so the flag is not flipped to explicit.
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
                ' Marks the choice as the caller's, so later Url changes keep it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event is raised only from its operation's completion callback, and only if at least
        ''' one handler is attached when the call finishes.
        ''' </summary>
        Public Event EnviaCorreoCompleted As EnviaCorreoCompletedEventHandler
        
        Public Event EnviaCorreoArcCompleted As EnviaCorreoArcCompletedEventHandler
        
        Public Event Recibiendo_DocumentoCompleted As Recibiendo_DocumentoCompletedEventHandler
        
        Public Event EnviaCorreoPruebaCompleted As EnviaCorreoPruebaCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped call with seven string arguments sent as child elements of the
        ''' operation's wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EnviaCorreo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EnviaCorreo(ByVal p_UrlPlan As String, ByVal p_To As String, ByVal p_Bcc As String, ByVal p_From As String, ByVal p_AsuntoCorreo As String, ByVal p_NomPar As String, ByVal p_ValPar As String) As String
            ' Blocks until the reply arrives; faults and transport errors surface as exceptions,
            ' and the argument array must keep the signature order because serialization maps it
            ' by position.
            Dim results() As Object = Me.Invoke("EnviaCorreo", New Object() {p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar})
            ' The reply array holds the return value at index 0, converted to String.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub EnviaCorreoAsync(ByVal p_UrlPlan As String, ByVal p_To As String, ByVal p_Bcc As String, ByVal p_From As String, ByVal p_AsuntoCorreo As String, ByVal p_NomPar As String, ByVal p_ValPar As String)
            ' Calls without user state, so CancelAsync cannot target this particular call.
            Me.EnviaCorreoAsync(p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar, Nothing)
        End Sub
        
        Public Overloads Sub EnviaCorreoAsync(ByVal p_UrlPlan As String, ByVal p_To As String, ByVal p_Bcc As String, ByVal p_From As String, ByVal p_AsuntoCorreo As String, ByVal p_NomPar As String, ByVal p_ValPar As String, ByVal userState As Object)
            ' Creates the callback once and keeps it for later calls of this operation.
            If (Me.EnviaCorreoOperationCompleted Is Nothing) Then
                Me.EnviaCorreoOperationCompleted = AddressOf Me.OnEnviaCorreoOperationCompleted
            End If
            ' Returns at once; completion is posted to the synchronization context that was
            ' current when this call started.
            Me.InvokeAsync("EnviaCorreo", New Object() {p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar}, Me.EnviaCorreoOperationCompleted, userState)
        End Sub
        
        Private Sub OnEnviaCorreoOperationCompleted(ByVal arg As Object)
            ' Tests the event's backing field; without handlers the result and any error are
            ' discarded.
            If (Not (Me.EnviaCorreoCompletedEvent) Is Nothing) Then
                ' InvokeAsync always passes an InvokeCompletedEventArgs to this callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the raw reply array on unchanged, along with error, cancellation and user
                ' state.
                RaiseEvent EnviaCorreoCompleted(Me, New EnviaCorreoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The same seven arguments as EnviaCorreo plus two more strings, sent under its own SOAP
        ''' action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EnviaCorreoArc", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EnviaCorreoArc(ByVal p_UrlPlan As String, ByVal p_To As String, ByVal p_Bcc As String, ByVal p_From As String, ByVal p_AsuntoCorreo As String, ByVal p_NomPar As String, ByVal p_ValPar As String, ByVal p_DirSerArc As String, ByVal p_NomArc As String) As String
            ' Nine arguments, in the same order as the signature; a reordering here would pair
            ' values with the wrong parameters.
            Dim results() As Object = Me.Invoke("EnviaCorreoArc", New Object() {p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar, p_DirSerArc, p_NomArc})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub EnviaCorreoArcAsync(ByVal p_UrlPlan As String, ByVal p_To As String, ByVal p_Bcc As String, ByVal p_From As String, ByVal p_AsuntoCorreo As String, ByVal p_NomPar As String, ByVal p_ValPar As String, ByVal p_DirSerArc As String, ByVal p_NomArc As String)
            Me.EnviaCorreoArcAsync(p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar, p_DirSerArc, p_NomArc, Nothing)
        End Sub
        
        Public Overloads Sub EnviaCorreoArcAsync(ByVal p_UrlPlan As String, ByVal p_To As String, ByVal p_Bcc As String, ByVal p_From As String, ByVal p_AsuntoCorreo As String, ByVal p_NomPar As String, ByVal p_ValPar As String, ByVal p_DirSerArc As String, ByVal p_NomArc As String, ByVal userState As Object)
            If (Me.EnviaCorreoArcOperationCompleted Is Nothing) Then
                Me.EnviaCorreoArcOperationCompleted = AddressOf Me.OnEnviaCorreoArcOperationCompleted
            End If
            ' Uses this operation's own cached callback, so its completions never reach the other
            ' operations' events.
            Me.InvokeAsync("EnviaCorreoArc", New Object() {p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar, p_DirSerArc, p_NomArc}, Me.EnviaCorreoArcOperationCompleted, userState)
        End Sub
        
        Private Sub OnEnviaCorreoArcOperationCompleted(ByVal arg As Object)
            If (Not (Me.EnviaCorreoArcCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome in this operation's own event-args type before raising the
                ' event.
                RaiseEvent EnviaCorreoArcCompleted(Me, New EnviaCorreoArcCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The byte array is serialized as base64Binary, which enlarges it by a third: 3,000 bytes
        ''' travel as 4,000 base64 characters, plus the other elements and envelope.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Recibiendo_Documento", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Recibiendo_Documento(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Documento() As Byte, ByVal DCarpetaContenedora As String, ByVal DNombreArchivo As String, ByVal sExtension As String) As String
            ' The array is passed by reference into the argument list, so changing it before
            ' serialization finishes would change what is sent.
            Dim results() As Object = Me.Invoke("Recibiendo_Documento", New Object() {Documento, DCarpetaContenedora, DNombreArchivo, sExtension})
            ' The String reply is element 0 of the results.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Recibiendo_DocumentoAsync(ByVal Documento() As Byte, ByVal DCarpetaContenedora As String, ByVal DNombreArchivo As String, ByVal sExtension As String)
            ' Adds a Nothing user state and defers to the full overload.
            Me.Recibiendo_DocumentoAsync(Documento, DCarpetaContenedora, DNombreArchivo, sExtension, Nothing)
        End Sub
        
        Public Overloads Sub Recibiendo_DocumentoAsync(ByVal Documento() As Byte, ByVal DCarpetaContenedora As String, ByVal DNombreArchivo As String, ByVal sExtension As String, ByVal userState As Object)
            If (Me.Recibiendo_DocumentoOperationCompleted Is Nothing) Then
                Me.Recibiendo_DocumentoOperationCompleted = AddressOf Me.OnRecibiendo_DocumentoOperationCompleted
            End If
            ' Starts the upload without blocking; completion raises Recibiendo_DocumentoCompleted.
            Me.InvokeAsync("Recibiendo_Documento", New Object() {Documento, DCarpetaContenedora, DNombreArchivo, sExtension}, Me.Recibiendo_DocumentoOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecibiendo_DocumentoOperationCompleted(ByVal arg As Object)
            ' A completed upload with no subscribed handlers is dropped, including any fault.
            If (Not (Me.Recibiendo_DocumentoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Recibiendo_DocumentoCompleted(Me, New Recibiendo_DocumentoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters as EnviaCorreo, but a separate SOAP action and operation name, so the
        ''' service handles it as its own operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EnviaCorreoPrueba", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EnviaCorreoPrueba(ByVal p_UrlPlan As String, ByVal p_To As String, ByVal p_Bcc As String, ByVal p_From As String, ByVal p_AsuntoCorreo As String, ByVal p_NomPar As String, ByVal p_ValPar As String) As String
            ' Blocks until the reply arrives; the argument array must keep the signature order.
            Dim results() As Object = Me.Invoke("EnviaCorreoPrueba", New Object() {p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub EnviaCorreoPruebaAsync(ByVal p_UrlPlan As String, ByVal p_To As String, ByVal p_Bcc As String, ByVal p_From As String, ByVal p_AsuntoCorreo As String, ByVal p_NomPar As String, ByVal p_ValPar As String)
            Me.EnviaCorreoPruebaAsync(p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar, Nothing)
        End Sub
        
        Public Overloads Sub EnviaCorreoPruebaAsync(ByVal p_UrlPlan As String, ByVal p_To As String, ByVal p_Bcc As String, ByVal p_From As String, ByVal p_AsuntoCorreo As String, ByVal p_NomPar As String, ByVal p_ValPar As String, ByVal userState As Object)
            If (Me.EnviaCorreoPruebaOperationCompleted Is Nothing) Then
                Me.EnviaCorreoPruebaOperationCompleted = AddressOf Me.OnEnviaCorreoPruebaOperationCompleted
            End If
            ' Reuses this operation's lazily created callback for every async call after the
            ' first.
            Me.InvokeAsync("EnviaCorreoPrueba", New Object() {p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar}, Me.EnviaCorreoPruebaOperationCompleted, userState)
        End Sub
        
        Private Sub OnEnviaCorreoPruebaOperationCompleted(ByVal arg As Object)
            ' As with the other operations, the outcome is raised only when a handler is attached.
            If (Not (Me.EnviaCorreoPruebaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EnviaCorreoPruebaCompleted(Me, New EnviaCorreoPruebaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call started with this user state; its event then reports
            ' Cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only for a localhost host in any letter case with a port of at least 1024, so the
        ''' default HTTP port 80 on localhost counts as non-local.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address throws UriFormatException here, so the constructor
            ' and the Url setter throw too.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
