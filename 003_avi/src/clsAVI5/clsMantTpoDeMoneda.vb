Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantTpoDeMoneda

        Public Function ConsultaDatosTipoDeMoneda(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Moneda As String) As SqlDataReader
            '  El tipo de cambio mas reciente de la moneda.
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT [Valor a la compra], [Valor a la venta] FROM AVI006TDM WHERE [Moneda] = @Moneda AND [Fecha] = (SELECT MAX([Fecha]) FROM AVI006TDM WHERE [Moneda] = @Moneda)", "@Moneda", Moneda)
        End Function
    End Class
End Namespace
