' Calls the operation named by the first argument through the Encuestas clients, with the other
' arguments as its parameters, and prints the answer.
Module Program

    Sub Main(args As String())
        Dim encuestas As New Encuestas.swEncuestas.swEncuestas()
        Dim correo As New Encuestas.sw_EnvioCorreoPla.sw_EnvioCorreoPla()
        ' Pads the arguments with ten empty strings, so a(0) to a(9) always exist. Missing
        ' parameters reach the service as "" instead of failing on the index: "EnviaCorreo x"
        ' sends a(2) to a(7) as "". With no arguments at all, a(0) is "" and falls to Case Else.
        Dim a = args.Concat(Enumerable.Repeat("", 10)).ToArray()
        Select Case a(0)
            Case "F_XTS088SP_RecuperaReservacion"
                ' The answer is a DataSet, which GetXml prints as XML text.
                Console.WriteLine(encuestas.F_XTS088SP_RecuperaReservacion(a(1), a(2)).GetXml())
            Case "F_XTS089SP_RecuperaCodigoPromocion"
                Console.WriteLine(encuestas.F_XTS089SP_RecuperaCodigoPromocion(a(1), a(2), a(3)).GetXml())
            Case "EnviaCorreo"
                Console.WriteLine(correo.EnviaCorreo(a(1), a(2), a(3), a(4), a(5), a(6), a(7)))
            Case "EnviaCorreoArc"
                Console.WriteLine(correo.EnviaCorreoArc(a(1), a(2), a(3), a(4), a(5), a(6), a(7), a(8), a(9)))
            Case "Recibiendo_Documento"
                ' a(1) is a local file path, and its bytes are what gets uploaded. A path that
                ' does not exist throws here, before any call to the service.
                Console.WriteLine(correo.Recibiendo_Documento(File.ReadAllBytes(a(1)), a(2), a(3), a(4)))
            Case "EnviaCorreoPrueba"
                Console.WriteLine(correo.EnviaCorreoPrueba(a(1), a(2), a(3), a(4), a(5), a(6), a(7)))
            Case Else
                Console.WriteLine("Uso: Ejemplo.exe <operacion> <parametros en el orden del cliente>")
        End Select
    End Sub

End Module
