''' <summary>
''' Drives the sw_EnvioCorreoPla client against the mail service of the shared Servicios fixture,
''' which xUnit passes to the constructor because of the Servicios collection. Each test sends a
''' mail and reads it back from the pickup folder by its subject through servicios.Correo. Correo
''' expects a single match, so a subject that is delivered must not be reused by any other test.
''' Asynchronous calls go through EsperaEnviaCorreo, which hooks EnviaCorreoCompleted before
''' starting the call and waits for it.
''' </summary>
<Collection("Servicios")>
Public Class sw_EnvioCorreoPlaTests

    Private ReadOnly servicios As Servicios
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own client and the
    ''' handlers added by EsperaEnviaCorreo do not pile up across tests.
    ''' </summary>
    Private ReadOnly cliente As New sw_EnvioCorreoPla.sw_EnvioCorreoPla()

    Public Sub New(servicios As Servicios)
        Me.servicios = servicios
    End Sub

    <Fact>
    Public Sub EnviaCorreoDejaElCorreoConLosValoresEnLaPlantilla()
        ' Names and values are "|"-separated lists paired by position: {nombre} becomes Ana and
        ' {folio} becomes R1001. The template then reads "Hola Ana, su folio es R1001.".
        Dim respuesta = cliente.EnviaCorreo(servicios.Plantilla, "ana@example.com", "", "encuestas@example.com", "Reservacion", "{nombre}|{folio}", "Ana|R1001")
        Assert.Contains("ana@example.com", respuesta)
        Assert.Contains("Hola Ana, su folio es R1001.", servicios.Correo("Reservacion"))
    End Sub

    <Fact>
    Public Sub UnDocumentoRecibidoSeAdjuntaConEnviaCorreoArc()
        Dim documento = Text.Encoding.ASCII.GetBytes("factura de prueba")
        ' The service stores the bytes as facturas/factura1.txt under its documents folder and
        ' returns "factura1.txt". That name goes back with the same folder "facturas" so
        ' EnviaCorreoArc finds the file.
        Dim nombre = cliente.Recibiendo_Documento(documento, "facturas", "factura1", "txt")
        cliente.EnviaCorreoArc(servicios.Plantilla, "ana@example.com", "", "encuestas@example.com", "Factura", "{nombre}", "Ana", "facturas", nombre)
        Dim correo = servicios.Correo("Factura")
        Assert.Contains("name=factura1.txt", correo)
        ' The 17 bytes encode to 24 base64 characters, short enough to appear unbroken in the
        ' attachment part of the mail file.
        Assert.Contains(Convert.ToBase64String(documento), correo)
    End Sub

    <Fact>
    Public Sub EnviaCorreoPruebaDejaElCorreo()
        cliente.EnviaCorreoPrueba(servicios.Plantilla, "luis@example.com", "", "encuestas@example.com", "Prueba", "{nombre}|{folio}", "Luis|R1002")
        Assert.Contains("Hola Luis, su folio es R1002.", servicios.Correo("Prueba"))
    End Sub

    ' Runs inicia and waits for the EnviaCorreoCompleted event that it brings about.
    Private Function EsperaEnviaCorreo(inicia As Action) As sw_EnvioCorreoPla.EnviaCorreoCompletedEventArgs
        Dim recibido As sw_EnvioCorreoPla.EnviaCorreoCompletedEventArgs = Nothing
        Dim listo As New ManualResetEventSlim()
        ' The handler is attached before inicia runs, so a completion that arrives at once is
        ' still caught. It stays attached for the rest of the test.
        AddHandler cliente.EnviaCorreoCompleted, Sub(s, e)
                                                     recibido = e
                                                     listo.Set()
                                                 End Sub
        inicia()
        Assert.True(listo.Wait(30000))
        Return recibido
    End Function

    <Fact>
    Public Sub EnviaCorreoAsyncEntregaLaRespuestaEnElEvento()
        Dim e = EsperaEnviaCorreo(Sub() cliente.EnviaCorreoAsync(servicios.Plantilla, "ana@example.com", "", "encuestas@example.com", "Asincrono", "{nombre}", "Ana", "envio"))
        Assert.Equal("envio", e.UserState)
        Assert.Contains("ana@example.com", e.Result)
        Assert.Contains("Hola Ana", servicios.Correo("Asincrono"))
    End Sub

    <Fact>
    Public Sub CancelAsyncReportaLaLlamadaCancelada()
        Dim e = EsperaEnviaCorreo(Sub()
                                      ' The empty name and value lists skip substitution.
                                      ' CancelAsync names the same user state, "cancelar", right
                                      ' after the start, before an answer can come back.
                                      cliente.EnviaCorreoAsync(servicios.Plantilla, "ana@example.com", "", "encuestas@example.com", "Cancelado", "", "", "cancelar")
                                      cliente.CancelAsync("cancelar")
                                  End Sub)
        Assert.True(e.Cancelled)
        ' Reading Result of a cancelled call throws InvalidOperationException instead of giving a
        ' value.
        Assert.Throws(Of InvalidOperationException)(Function() e.Result)
    End Sub

    <Fact>
    Public Sub UnaPlantillaQueNoSeLeeEsUnFallo()
        Dim noHay = Path.Combine(servicios.Raiz, "no-existe.html")
        ' The missing template makes the service fail, and the synchronous client raises that
        ' failure as a SoapException. No mail is delivered, so reusing the subject "Fallo" is
        ' harmless.
        Assert.ThrowsAny(Of SoapException)(Function() cliente.EnviaCorreo(noHay, "ana@example.com", "", "encuestas@example.com", "Fallo", "", ""))
        Dim e = EsperaEnviaCorreo(Sub() cliente.EnviaCorreoAsync(noHay, "ana@example.com", "", "encuestas@example.com", "Fallo", "", ""))
        Assert.NotNull(e.Error)
        ' The asynchronous failure sits in e.Error, and Result rethrows it wrapped in another
        ' exception type, hence ThrowsAny of Exception.
        Assert.ThrowsAny(Of Exception)(Function() e.Result)
    End Sub

End Class
