' Stand-in for the swEncuestas SOAP service: answers the reservation and promotion-code look-ups
' from the made-up rows of Datos.xml. It is not the real service.
<ServiceContract(Namespace:="http://tempuri.org/")>
Public Class swEncuestas

    Private ReadOnly datos As New DataSet()

    Public Sub New()
        datos.ReadXml(Path.Combine(AppContext.BaseDirectory, "Datos.xml"))
    End Sub

    <OperationContract>
    Public Function F_XTS088SP_RecuperaReservacion(P_coel As String, P_fore As String) As <XmlElement("F_XTS088SP_RecuperaReservacionResult")> DataSet
        Return Filtra("Reservacion", {"coel", "fore"}, {P_coel, P_fore})
    End Function

    <OperationContract>
    Public Function F_XTS089SP_RecuperaCodigoPromocion(P_fore As String, P_ncia As String, P_cvpro As String) As <XmlElement("F_XTS089SP_RecuperaCodigoPromocionResult")> DataSet
        Return Filtra("CodigoPromocion", {"fore", "ncia", "cvpro"}, {P_fore, P_ncia, P_cvpro})
    End Function

    ' The rows of the table whose columns equal the values, in a DataSet of that one table.
    Private Function Filtra(tabla As String, columnas As String(), valores As String()) As DataSet
        Dim resultado = datos.Tables(tabla).Clone()
        For Each fila As DataRow In datos.Tables(tabla).Rows
            If Enumerable.Range(0, columnas.Length).All(Function(i) fila(columnas(i)).ToString() = valores(i)) Then
                resultado.ImportRow(fila)
            End If
        Next
        Dim respuesta As New DataSet(datos.DataSetName)
        respuesta.Tables.Add(resultado)
        Return respuesta
    End Function

End Class
