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

        ' Los creditos del cliente, que nacen de sus ventas a credito.
        Friend Shared Function Creditos(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Cliente As Integer) As DataTable
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Credito], [Documento], [Fecha], [Importe], [Fecha de vencimiento], [Saldo] FROM AVI011CXC WHERE [Cliente] = @Cliente ORDER BY [Credito]", "@Cliente", Cliente)
        End Function

        Friend Shared Function Abonos(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Credito As Integer) As DataTable
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Numero de abono], [Fecha], [Importe], [Forma de pago] FROM AVI031ABO WHERE [Credito] = @Credito ORDER BY [Numero de abono]", "@Credito", Credito)
        End Function

        ' Registra el abono al credito y le baja el saldo; regresa su numero (el NumeroDeAbono del
        ' credito), o 0 si el importe pasa del saldo.
        Friend Shared Function Abona(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Credito As Integer, ByVal Fecha As Date, ByVal Importe As Decimal, ByVal FormaDePago As String, ByVal Usuario As String) As Integer
            Return clsMantCXP.AplicaPago(Servidor, BaseDeDatos, "AVI011CXC", "AVI031ABO", "Numero de abono", New Dictionary(Of String, Object) From {{"Credito", Credito}}, Importe,
                                         New Dictionary(Of String, Object) From {{"Fecha", Fecha}, {"Forma de pago", FormaDePago}, {"Usuario", Usuario}})
        End Function

        ' Estado de cuenta del cliente en el periodo: el saldo anterior y despues sus ventas a
        ' credito (cargos) y abonos por fecha, cada uno con el saldo que deja.
        Friend Shared Function EstadoDeCuenta(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Cliente As Integer, ByVal Desde As Date, ByVal Hasta As Date) As DataTable
            Dim Parametros() As Object = {"@Cliente", Cliente, "@Hasta", Hasta.Date.AddDays(1)}
            Dim Ventas As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Fecha], [Credito], [Documento], [Importe] FROM AVI011CXC WHERE [Cliente] = @Cliente AND [Fecha] < @Hasta", Parametros)
            Dim Abonos As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT a.[Fecha], a.[Credito], a.[Importe], a.[Numero de abono], a.[Forma de pago] FROM AVI031ABO a " &
                "JOIN AVI011CXC c ON c.[Credito] = a.[Credito] WHERE c.[Cliente] = @Cliente AND a.[Fecha] < @Hasta", Parametros)
            Dim Estado As New DataTable
            Estado.Columns.Add("Fecha", GetType(Date))
            Estado.Columns.Add("Credito", GetType(Integer))
            Estado.Columns.Add("Concepto")
            For Each Columna As String In {"Cargo", "Abono", "Saldo"}
                Estado.Columns.Add(Columna, GetType(Decimal))
            Next
            Dim Saldo As Decimal = 0
            Estado.Rows.Add(Desde.Date, Nothing, "SALDO ANTERIOR", 0, 0, 0)
            ' El mismo dia, la venta antes de sus abonos.
            For Each r As DataRow In Ventas.Rows.Cast(Of DataRow).Concat(Abonos.Rows.Cast(Of DataRow)).OrderBy(Function(m) CDate(m("Fecha")).Date).ThenBy(Function(m) m.Table Is Abonos)
                Dim EsAbono As Boolean = r.Table Is Abonos
                Saldo += If(EsAbono, -1, 1) * CDec(r("Importe"))
                If CDate(r("Fecha")) < Desde.Date Then
                    Estado.Rows(0)("Saldo") = Saldo
                Else
                    Estado.Rows.Add(r("Fecha"), r("Credito"), If(EsAbono, "ABONO " & CStr(r("Numero de abono")) & " " & CStr(r("Forma de pago")).Trim, "VENTA " & CStr(r("Documento")).Trim), If(EsAbono, 0, r("Importe")), If(EsAbono, r("Importe"), 0), Saldo)
                End If
            Next
            Return Estado
        End Function
    End Class
End Namespace
