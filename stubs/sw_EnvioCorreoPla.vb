' Stand-in for the sw_EnvioCorreoPla SOAP service: fills in mail templates and delivers the mails
' into a pickup folder, and keeps uploaded documents in a documents folder. It is not the real
' service.
<ServiceContract(Namespace:="http://tempuri.org/")>
Public Class sw_EnvioCorreoPla

    Private Shared ReadOnly web As New HttpClient()
    Private ReadOnly carpetaCorreos As String
    Private ReadOnly carpetaDocumentos As String

    Public Sub New(configuracion As IConfiguration)
        carpetaCorreos = Path.GetFullPath(configuracion("CarpetaCorreos"))
        carpetaDocumentos = Path.GetFullPath(configuracion("CarpetaDocumentos"))
    End Sub

    <OperationContract>
    Public Function EnviaCorreo(p_UrlPlan As String, p_To As String, p_Bcc As String, p_From As String, p_AsuntoCorreo As String, p_NomPar As String, p_ValPar As String) As String
        Return Envia(p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar, Nothing)
    End Function

    <OperationContract>
    Public Function EnviaCorreoArc(p_UrlPlan As String, p_To As String, p_Bcc As String, p_From As String, p_AsuntoCorreo As String, p_NomPar As String, p_ValPar As String, p_DirSerArc As String, p_NomArc As String) As String
        Return Envia(p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar, Path.Combine(carpetaDocumentos, p_DirSerArc, p_NomArc))
    End Function

    <OperationContract>
    Public Function Recibiendo_Documento(Documento As Byte(), DCarpetaContenedora As String, DNombreArchivo As String, sExtension As String) As String
        Dim carpeta = Path.Combine(carpetaDocumentos, DCarpetaContenedora)
        Directory.CreateDirectory(carpeta)
        Dim nombre = DNombreArchivo & "." & sExtension
        File.WriteAllBytes(Path.Combine(carpeta, nombre), Documento)
        Return nombre
    End Function

    <OperationContract>
    Public Function EnviaCorreoPrueba(p_UrlPlan As String, p_To As String, p_Bcc As String, p_From As String, p_AsuntoCorreo As String, p_NomPar As String, p_ValPar As String) As String
        Return Envia(p_UrlPlan, p_To, p_Bcc, p_From, p_AsuntoCorreo, p_NomPar, p_ValPar, Nothing)
    End Function

    ' Reads the template, puts each value of p_ValPar in place of the name at the same place of
    ' p_NomPar, and delivers the HTML mail, with the file at adjunto attached when it is given.
    Private Function Envia(p_UrlPlan As String, p_To As String, p_Bcc As String, p_From As String, p_AsuntoCorreo As String, p_NomPar As String, p_ValPar As String, adjunto As String) As String
        Dim cuerpo As String
        If p_UrlPlan.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse p_UrlPlan.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            cuerpo = web.GetStringAsync(p_UrlPlan).GetAwaiter().GetResult()
        Else
            cuerpo = File.ReadAllText(p_UrlPlan)
        End If
        If p_NomPar <> "" OrElse p_ValPar <> "" Then
            Dim nombres = p_NomPar.Split("|"c)
            Dim valores = p_ValPar.Split("|"c)
            If nombres.Length <> valores.Length Then
                Throw New ArgumentException("p_NomPar y p_ValPar no tienen el mismo numero de elementos.")
            End If
            For i = 0 To nombres.Length - 1
                cuerpo = cuerpo.Replace(nombres(i), valores(i))
            Next
        End If
        Using mensaje As New MailMessage(p_From, p_To, p_AsuntoCorreo, cuerpo)
            mensaje.IsBodyHtml = True
            If p_Bcc <> "" Then mensaje.Bcc.Add(p_Bcc)
            If adjunto IsNot Nothing Then mensaje.Attachments.Add(New Attachment(adjunto))
            Directory.CreateDirectory(carpetaCorreos)
            Using smtp As New SmtpClient() With {.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, .PickupDirectoryLocation = carpetaCorreos}
                smtp.Send(mensaje)
            End Using
        End Using
        Return "Correo enviado a " & p_To
    End Function

End Class
