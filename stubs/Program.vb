' Stand-in host for the swEncuestas and sw_EnvioCorreoPla SOAP services, for trying and testing
' the Encuestas library on this machine. It is not the real service.
Module Program

    Sub Main(args As String())
        Dim builder = WebApplication.CreateBuilder(New WebApplicationOptions With {.Args = args, .ContentRootPath = AppContext.BaseDirectory})
        builder.Services.AddSoapCore()
        builder.Services.AddSingleton(Of swEncuestas)()
        builder.Services.AddSingleton(Of sw_EnvioCorreoPla)()
        Dim app = builder.Build()
        CType(app, IApplicationBuilder).UseSoapEndpoint(Of swEncuestas)("/swEncuestas.asmx", New SoapEncoderOptions(), SoapSerializer.XmlSerializer)
        CType(app, IApplicationBuilder).UseSoapEndpoint(Of sw_EnvioCorreoPla)("/sw_EnvioCorreoPla.asmx", New SoapEncoderOptions(), SoapSerializer.XmlSerializer)
        app.Run()
    End Sub

End Module
