''' <summary>
''' Runs the swEncuestas client against the service started by the shared Servicios fixture and
''' checks what each look-up returns: a matching reservation, a matching promotion code, the
''' event-based asynchronous call and a look-up with no match.
''' </summary>
<Collection("Servicios")>
Public Class swEncuestasTests

    Private ReadOnly cliente As New swEncuestas.swEncuestas()

    <Fact>
    Public Sub RecuperaReservacionDevuelveLaReservacionDeEseCorreoYFolio()
        ' A row is kept only when every given column equals its argument exactly, so one row means
        ' exactly one reservation for this coel and fore pair.
        Dim tabla = cliente.F_XTS088SP_RecuperaReservacion("ana.lopez@example.com", "R1003").Tables(0)
        Assert.Equal(1, tabla.Rows.Count)
        Assert.Equal("Sierra Verde", tabla.Rows(0)("hotel"))
    End Sub

    <Fact>
    Public Sub RecuperaCodigoPromocionDevuelveElCodigoQueCoincide()
        Dim tabla = cliente.F_XTS089SP_RecuperaCodigoPromocion("R1002", "02", "FAMILIA15").Tables(0)
        Assert.Equal(1, tabla.Rows.Count)
        ' The expected value is the text "15", not a number, so this holds only while the column
        ' arrives typed as string.
        Assert.Equal("15", tabla.Rows(0)("descuento"))
    End Sub

    <Fact>
    Public Sub RecuperaReservacionAsyncEntregaLaFilaEnElEvento()
        Dim recibido As swEncuestas.F_XTS088SP_RecuperaReservacionCompletedEventArgs = Nothing
        Dim listo As New ManualResetEventSlim()
        ' The handler is attached before the call starts, so a quick completion cannot be missed.
        AddHandler cliente.F_XTS088SP_RecuperaReservacionCompleted, Sub(s, e)
                                                                        recibido = e
                                                                        listo.Set()
                                                                    End Sub
        cliente.F_XTS088SP_RecuperaReservacionAsync("luis.perez@example.com", "R1002", "consulta")
        ' Bounds the test at 30 seconds if the event never fires.
        Assert.True(listo.Wait(30000))
        ' The third argument comes back untouched as UserState.
        Assert.Equal("consulta", recibido.UserState)
        Assert.Equal("Luis Perez", recibido.Result.Tables(0).Rows(0)("nombre"))
    End Sub

    <Fact>
    Public Sub UnaConsultaSinCoincidenciasDevuelveLaTablaVacia()
        ' Both values exist in the data, but not in the same row (R1002 is Luis's folio above).
        ' The answer still carries the table, with no rows.
        Dim tabla = cliente.F_XTS088SP_RecuperaReservacion("ana.lopez@example.com", "R1002").Tables(0)
        Assert.Equal(0, tabla.Rows.Count)
    End Sub

End Class
