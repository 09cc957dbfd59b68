' Starts the stand-ins of stubs/ (built with the solution) on http://localhost:8080, the address of
' the settings' defaults, with pickup and documents folders of their own, and stops them after.
Public Class Servicios
    Implements IDisposable

    Public ReadOnly Raiz As String = Path.Combine(Path.GetTempPath(), "encuestas-pruebas-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly CarpetaCorreos As String = Path.Combine(Raiz, "correos")
    Public ReadOnly CarpetaDocumentos As String = Path.Combine(Raiz, "documentos")
    Public ReadOnly Plantilla As String = Path.Combine(Raiz, "plantilla.html")
    Private ReadOnly proceso As Process

    Public Sub New()
        Directory.CreateDirectory(Raiz)
        File.WriteAllText(Plantilla, "<p>Hola {nombre}, su folio es {folio}.</p>")
        ' The tests run from tests/bin/<configuration>/net48; the stand-ins lie in stubs/bin/<configuration>/net10.0.
        Dim salida As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar))
        Dim programa = Path.Combine(salida.Parent.Parent.Parent.Parent.FullName, "stubs", "bin", salida.Parent.Name, "net10.0", "Stubs.dll")
        proceso = Process.Start(New ProcessStartInfo("dotnet", $"""{programa}"" --CarpetaCorreos=""{CarpetaCorreos}"" --CarpetaDocumentos=""{CarpetaDocumentos}""") With {.UseShellExecute = False})
        For intento = 1 To 150
            Try
                Using conexion As New TcpClient("localhost", 8080)
                End Using
                Return
            Catch ex As SocketException
                Thread.Sleep(200)
            End Try
        Next
        Throw New InvalidOperationException("The stand-ins did not start from " & programa)
    End Sub

    ' The text of the one mail in the pickup folder whose subject is asunto.
    Public Function Correo(asunto As String) As String
        Return Directory.GetFiles(CarpetaCorreos).Select(AddressOf File.ReadAllText).Single(Function(texto) texto.Contains("Subject: " & asunto & vbCrLf))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        proceso.Kill()
        proceso.WaitForExit()
        Directory.Delete(Raiz, True)
    End Sub

End Class

<CollectionDefinition("Servicios")>
Public Class ServiciosCollection
    Implements ICollectionFixture(Of Servicios)
End Class
