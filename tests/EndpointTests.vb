''' <summary>
''' Checks that a new client of each service starts at its localhost:8080 address with default
''' credentials on. Pointing swEncuestas at another host turns them off, while correo, whose
''' UseDefaultCredentials was set to True explicitly first, keeps them on after its Url changes.
''' </summary>
Public Class EndpointTests

    <Fact>
    Public Sub CadaClienteEmpiezaEnSuAjusteYLasCredencialesSiguenLaRegla()
        Dim encuestas As New swEncuestas.swEncuestas()
        Assert.Equal("http://localhost:8080/swEncuestas.asmx", encuestas.Url)
        Assert.True(encuestas.UseDefaultCredentials)
        encuestas.Url = "http://encuestas.example.com/swEncuestas.asmx"
        Assert.False(encuestas.UseDefaultCredentials)

        Dim correo As New sw_EnvioCorreoPla.sw_EnvioCorreoPla()
        Assert.Equal("http://localhost:8080/sw_EnvioCorreoPla.asmx", correo.Url)
        Assert.True(correo.UseDefaultCredentials)
        correo.UseDefaultCredentials = True
        correo.Url = "http://correo.example.com/sw_EnvioCorreoPla.asmx"
        Assert.True(correo.UseDefaultCredentials)
    End Sub

End Class
