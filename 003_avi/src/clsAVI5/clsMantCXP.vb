Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantCXP

        ' Saldos de la tabla de documentos (AVI010CXP o AVI011CXC) vencidos antes de Fecha, que
        ' vencen ese dia y que vencen despues, en un renglon de la tabla NombreDeLaTabla.
        Friend Shared Function ResumenPorVencimiento(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal Fecha As String, ByVal NombreDeLaTabla As String) As DataSet
            Dim Hoy As Date = CDate(Fecha)
            Dim ds As New DataSet
            Dim dt As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT COALESCE(SUM(CASE WHEN [Fecha de vencimiento] < @Hoy THEN [Saldo] ELSE 0 END), 0) AS TotalPorPagarRetrazado, " &
                "COALESCE(SUM(CASE WHEN [Fecha de vencimiento] >= @Hoy AND [Fecha de vencimiento] < @Manana THEN [Saldo] ELSE 0 END), 0) AS TotalAPagarHoy, " &
                "COALESCE(SUM(CASE WHEN [Fecha de vencimiento] >= @Manana THEN [Saldo] ELSE 0 END), 0) AS TotalPorPagarFuturo FROM " & Tabla, "@Hoy", Hoy, "@Manana", Hoy.AddDays(1))
            dt.TableName = NombreDeLaTabla
            ds.Tables.Add(dt)
            Return ds
        End Function

        Public Function ConsultaAdeudosRHF(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Fecha As String) As DataSet
            Return ResumenPorVencimiento(Servidor, BaseDeDatos, "AVI010CXP", Fecha, "ResumenCXP")
        End Function

        ' Los documentos con saldo de AVI010CXP (proveedores) o AVI011CXC (clientes) vencidos o que
        ' vencen en Fecha, con su proveedor o cliente; los mas vencidos primero.
        Friend Shared Function PorVencer(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal Fecha As Date) As DataTable
            Dim Clientes As Boolean = Tabla = "AVI011CXC"
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT " & If(Clientes, "d.[Cliente], t.[Nombre], d.[Credito]", "d.[Proveedor], t.[Empresa]") &
                ", d.[Documento], d.[Fecha], d.[Fecha de vencimiento], d.[Importe], d.[Saldo] FROM " & Tabla & " d LEFT JOIN " &
                If(Clientes, "AVI017CLI t ON t.[Cliente] = d.[Cliente]", "AVI016PRV t ON t.[Proveedor] = d.[Proveedor]") &
                " WHERE d.[Saldo] > 0 AND d.[Fecha de vencimiento] < @Manana ORDER BY d.[Fecha de vencimiento]", "@Manana", Fecha.Date.AddDays(1))
        End Function

        ' Registra el pago de Importe al documento de Tabla que identifican Llaves (columna, valor)
        ' en TablaDePagos, con el numero siguiente del documento en la columna Numero, y le baja el
        ' saldo, que asi es siempre el importe menos sus pagos. Valores son las demas columnas del
        ' pago. Regresa el numero del pago, o 0 si el importe pasa del saldo.
        Friend Shared Function AplicaPago(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal TablaDePagos As String, ByVal Numero As String, ByVal Llaves As Dictionary(Of String, Object), ByVal Importe As Decimal, ByVal Valores As Dictionary(Of String, Object)) As Integer
            Dim Condiciones As New List(Of String), Parametros As New List(Of Object)
            For Each Par In Llaves
                Parametros.AddRange({"@k" & Condiciones.Count, Par.Value})
                Condiciones.Add("[" & Par.Key & "] = @k" & Condiciones.Count)
                Valores(Par.Key) = Par.Value
            Next
            Dim Donde As String = " WHERE " & String.Join(" AND ", Condiciones)
            Dim Saldo As Decimal = CDec(clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Saldo] FROM " & Tabla & Donde, Parametros.ToArray).Rows(0)(0))
            ' El saldo se cambia solo si nadie lo cambio desde que se leyo.
            If Importe > Saldo OrElse clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE " & Tabla & " SET [Saldo] = @Saldo, [Usuario] = @Usuario, [Fecha de actualizacion] = @Ahora" & Donde & " AND [Saldo] = @Anterior",
                Parametros.Concat({"@Saldo", Saldo - Importe, "@Anterior", Saldo, "@Usuario", Valores("Usuario"), "@Ahora", Now}).ToArray) = 0 Then Return 0
            Dim Siguiente As Integer = CInt(clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT COALESCE(MAX([" & Numero & "]), 0) + 1 FROM " & TablaDePagos & Donde, Parametros.ToArray).Rows(0)(0))
            Valores("Importe") = Importe
            Valores("Fecha de actualizacion") = Now
            clsAccesarBdD.GrabaRegistro(Servidor, BaseDeDatos, TablaDePagos, Numero, Siguiente, "", Nothing, Valores, 2)
            Return Siguiente
        End Function

        Friend Shared Function Documentos(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Proveedor As Integer) As DataTable
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Documento], [Fecha], [Importe], [Fecha de vencimiento], [Saldo] FROM AVI010CXP WHERE [Proveedor] = @Proveedor ORDER BY [Fecha], [Documento]", "@Proveedor", Proveedor)
        End Function

        Friend Shared Function Pagos(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Proveedor As Integer, ByVal Documento As String) As DataTable
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Numero de pago], [Fecha], [Importe] FROM AVI032PAG WHERE [Proveedor] = @Proveedor AND [Documento] = @Documento ORDER BY [Numero de pago]", "@Proveedor", Proveedor, "@Documento", Documento)
        End Function

        Friend Shared Function Paga(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Proveedor As Integer, ByVal Documento As String, ByVal Fecha As Date, ByVal Importe As Decimal, ByVal Usuario As String) As Integer
            Return AplicaPago(Servidor, BaseDeDatos, "AVI010CXP", "AVI032PAG", "Numero de pago", New Dictionary(Of String, Object) From {{"Proveedor", Proveedor}, {"Documento", Documento}}, Importe,
                              New Dictionary(Of String, Object) From {{"Fecha", Fecha}, {"Usuario", Usuario}})
        End Function

        ' Da de alta la compra a credito; vence al cumplir el plazo del credito del proveedor
        ' (Plazo del credito por la Equivalencia en dias de su periodo; sin periodo, en dias).
        ' Regresa False si el proveedor ya tiene ese documento.
        Friend Shared Function RegistraDocumento(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Proveedor As Integer, ByVal Documento As String, ByVal Fecha As Date, ByVal Importe As Decimal, ByVal Usuario As String) As Boolean
            If CInt(clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT COUNT(*) FROM AVI010CXP WHERE [Proveedor] = @Proveedor AND [Documento] = @Documento", "@Proveedor", Proveedor, "@Documento", Documento).Rows(0)(0)) > 0 Then Return False
            Dim Dias As Integer = CInt(clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT p.[Plazo del credito] * COALESCE(t.[Equivalencia en dias], 1) FROM AVI016PRV p LEFT JOIN AVI018PDT t ON t.[Periodo de tiempo] = p.[Periodo de tiempo] WHERE p.[Proveedor] = @Proveedor", "@Proveedor", Proveedor).Rows(0)(0))
            clsAccesarBdD.GrabaRegistro(Servidor, BaseDeDatos, "AVI010CXP", "Documento", Documento, "Proveedor", Proveedor, New Dictionary(Of String, Object) From {
                {"Fecha", Fecha}, {"Importe", Importe}, {"Fecha de vencimiento", Fecha.AddDays(Dias)}, {"Saldo", Importe}, {"Usuario", Usuario}, {"Fecha de actualizacion", Now}}, 2)
            Return True
        End Function

        ' Las compras del periodo por proveedor: sus documentos y tras ellos su total; al final el total general.
        Friend Shared Function Compras(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Desde As Date, ByVal Hasta As Date) As DataTable
            Dim Documentos As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT p.[Empresa] AS [Proveedor], d.[Documento], d.[Fecha], d.[Fecha de vencimiento], d.[Importe], d.[Saldo] FROM AVI010CXP d " &
                "JOIN AVI016PRV p ON p.[Proveedor] = d.[Proveedor] WHERE d.[Fecha] >= @Desde AND d.[Fecha] < @Hasta ORDER BY p.[Empresa], d.[Fecha], d.[Documento]", "@Desde", Desde.Date, "@Hasta", Hasta.Date.AddDays(1))
            Dim Reporte As DataTable = Documentos.Clone()
            Dim Total = Sub(Nombre As String, Renglones As IEnumerable(Of DataRow)) Reporte.Rows.Add(Nombre, "TOTAL", Nothing, Nothing, Renglones.Sum(Function(r) CDec(r("Importe"))), Renglones.Sum(Function(r) CDec(r("Saldo"))))
            For Each Grupo In Documentos.Rows.Cast(Of DataRow).GroupBy(Function(r) CStr(r("Proveedor")))
                For Each Renglon As DataRow In Grupo
                    Reporte.ImportRow(Renglon)
                Next
                Total(Grupo.Key, Grupo)
            Next
            Total("TOTAL GENERAL", Documentos.Rows.Cast(Of DataRow))
            Return Reporte
        End Function
    End Class
End Namespace
