Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantTpoDeMoneda

        ' Historial del tipo de cambio de la moneda, de la fecha mas reciente a la mas antigua.
        Public Function ConsultaHistorial(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Moneda As String) As DataTable
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Fecha], [Valor a la compra], [Valor a la venta], [Usuario], [Fecha de actualizacion] FROM AVI006TDM WHERE [Moneda] = @Moneda ORDER BY [Fecha] DESC", "@Moneda", Moneda)
        End Function

        ' Agrega el tipo de cambio de una fecha; False si esa fecha ya lo tiene.
        Public Function AgregaTipoDeCambio(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Moneda As String, ByVal Fecha As Date, ByVal Compra As Decimal, ByVal Venta As Decimal, ByVal Usuario As String) As Boolean
            If clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Fecha] FROM AVI006TDM WHERE [Moneda] = @Moneda AND [Fecha] = @Fecha", "@Moneda", Moneda, "@Fecha", Fecha.Date).Rows.Count > 0 Then Return False
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO AVI006TDM ([Moneda], [Fecha], [Valor a la compra], [Valor a la venta], [Usuario], [Fecha de actualizacion]) VALUES (@Moneda, @Fecha, @Compra, @Venta, @Usuario, @Ahora)",
                                  "@Moneda", Moneda, "@Fecha", Fecha.Date, "@Compra", Compra, "@Venta", Venta, "@Usuario", Usuario, "@Ahora", Now)
            Return True
        End Function

        Public Function ConsultaDatosTipoDeMoneda(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Moneda As String) As SqlDataReader
            '  El tipo de cambio mas reciente de la moneda.
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT [Valor a la compra], [Valor a la venta] FROM AVI006TDM WHERE [Moneda] = @Moneda AND [Fecha] = (SELECT MAX([Fecha]) FROM AVI006TDM WHERE [Moneda] = @Moneda)", "@Moneda", Moneda)
        End Function
    End Class
End Namespace
