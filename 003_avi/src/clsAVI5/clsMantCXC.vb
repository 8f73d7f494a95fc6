Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantCXC

        Public Function ConsultaCobranzaRHF(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Fecha As String) As DataSet
            Return clsMantCXP.ResumenPorVencimiento(Servidor, BaseDeDatos, "AVI011CXC", Fecha, "Resumen")
        End Function

        ' Plazo de los creditos de las ventas a credito (los clientes no tienen uno propio).
        Public Const DiasDeCredito As Integer = 30

        ' Lo que el cliente debe de sus creditos (Saldo, y Total Cobrado: lo cargado que resta del
        ' limite de credito). No hay limites de notificacion ni de negacion por cliente: van nulos.
        Public Function SaldoEnCreditosPorCliente(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Cliente As Integer) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT COALESCE(SUM([Saldo]), 0) AS Saldo, COALESCE(SUM([Saldo]), 0) AS [Total Cobrado], NULL AS [Limite para notificacion de adeudo], " &
                                          "NULL AS [Limite para negacion de credito] FROM AVI011CXC WHERE [Cliente] = @Cliente", "@Cliente", Cliente)
        End Function

        ' El credito que nace de una venta a credito, con vencimiento a DiasDeCredito.
        Public Shared Sub AgregaCredito(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Cliente As Integer, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Integer, ByVal Fecha As Date, ByVal Importe As Decimal, ByVal Usuario As String)
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO AVI011CXC ([Credito], [Cliente], [Documento], [Almacen], [Caja], [Operacion], [Fecha], [Importe], [Fecha de vencimiento], [Saldo], [Usuario], [Fecha de actualizacion]) " &
                                  "SELECT COALESCE(MAX([Credito]), 0) + 1, @Cliente, @Documento, @Almacen, @Caja, @Operacion, @Fecha, @Importe, @Vencimiento, @Importe, @Usuario, @Ahora FROM AVI011CXC",
                                  "@Cliente", Cliente, "@Documento", Format(Caja, "000") & "-" & Operacion, "@Almacen", Almacen, "@Caja", Caja, "@Operacion", Operacion, "@Fecha", Fecha,
                                  "@Importe", Importe, "@Vencimiento", Fecha.Date.AddDays(DiasDeCredito), "@Usuario", Usuario, "@Ahora", Now)
        End Sub
    End Class
End Namespace
