Imports System.Data.SqlClient

Namespace clsAVI5

    ''' <summary>
    ''' Keeps the data of each cashbox: the delivery address of an operation, the daily opening and
    ''' closing, cash vouchers, the cash count, sale numbering, product lookup with price and tax,
    ''' stock movements, cancellation, and the printable ticket or quotation. Every query goes
    ''' through clsAccesarBdD, where Consulta returns a reader, Tabla a DataTable and Ejecuta a
    ''' count the code compares as rows affected. Openings and vouchers are keyed by a date with no
    ''' time, so each method here trims Fecha with .Date before querying. Sales and quotations share
    ''' Documento to read the header and lines, and Impreso to turn them into printable rows;
    ''' CancelaVenta relies on MueveExistencias to put stock back.
    ''' </summary>
    Public Class clsMantOpCaja

        Public Function ObtenerDomicilioDeEntrega(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT * FROM AVI033DOM WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Operacion] = @Operacion", "@Almacen", Almacen, "@Caja", Caja, "@Operacion", Operacion)
        End Function

        ''' <summary>
        ''' The delete's own OK/NOK is discarded and only its reader is closed, so an operation with
        ''' no previous address still gets its address inserted.
        ''' </summary>
        Public Function RegrabarDomicilioDeEntrega(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Domicilio As Object, ByVal EntreCalles As Object, ByVal Colonia As Object, ByVal Municipio As Object, ByVal Estado As Object, ByVal Referencia As Object, ByVal Recibe As Object, ByVal Observaciones As Object) As SqlDataReader
            ' El domicilio se graba de nuevo completo: se borra el anterior y se inserta. Resultado "OK" o "NOK".
            BorrarDomicilioDeEntrega(BaseDeDatos, Servidor, Almacen, Caja, Operacion).Close()
            ' The result is wrapped in a one-row reader from SELECT @Resultado, so callers read it
            ' like any other query; it is OK only when the insert reports exactly one row.
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT @Resultado AS Resultado", "@Resultado", If(clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO AVI033DOM ([Almacen], [Caja], [Operacion], [Domicilio], [EntreCalles], [Colonia], [Municipio], [Estado], [Referencia], [Recibe], [Observaciones], [Fecha de actualizacion]) VALUES (@Almacen, @Caja, @Operacion, @Domicilio, @EntreCalles, @Colonia, @Municipio, @Estado, @Referencia, @Recibe, @Observaciones, @Fecha)",
                "@Almacen", Almacen, "@Caja", Caja, "@Operacion", Operacion, "@Domicilio", Domicilio, "@EntreCalles", EntreCalles, "@Colonia", Colonia, "@Municipio", Municipio, "@Estado", Estado, "@Referencia", Referencia, "@Recibe", Recibe, "@Observaciones", Observaciones, "@Fecha", Now) = 1, "OK", "NOK"))
        End Function

        ''' <summary>
        ''' Unlike its neighbours, this method takes BaseDeDatos before Servidor, and callers must
        ''' pass them in that order. The result is OK if the delete removed one row or more.
        ''' </summary>
        Public Function BorrarDomicilioDeEntrega(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
            ' Resultado "NOK" cuando la operacion no tenia domicilio que borrar.
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT @Resultado AS Resultado", "@Resultado", If(clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "DELETE FROM AVI033DOM WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Operacion] = @Operacion", "@Almacen", Almacen, "@Caja", Caja, "@Operacion", Operacion) > 0, "OK", "NOK"))
        End Function
        ' ---- Cajas: apertura por fecha (AVI027APE), vales (AVI030VAL), ventas (AVI028VTA/AVI029DVT) ----

        ' La apertura de la caja en esa fecha (sin hora); Nothing si no se abrio.
        Public Shared Function Apertura(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Fecha As Date) As DataRow
            ' Fecha.Date removes the time, so a call made at any hour of the day matches the date
            ' stored by AbreCaja.
            Dim dt As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT * FROM AVI027APE WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Fecha] = @Fecha", "@Almacen", Almacen, "@Caja", Caja, "@Fecha", Fecha.Date)
            ' Only the first row is used; the same date-only key is what AbreCaja checks to avoid
            ' a second opening.
            Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
        End Function

        ' Abre la caja en esa fecha con su fondo; False si ya estaba abierta.
        Public Shared Function AbreCaja(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Fecha As Date, ByVal Fondo As Decimal, ByVal Usuario As String) As Boolean
            ' A second opening on the same day is refused here, before anything is written.
            If Apertura(Servidor, BaseDeDatos, Almacen, Caja, Fecha) IsNot Nothing Then Return False
            ' Each opening starts with Caja cerrada at 0; CierraCaja is what later sets it to 1.
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO AVI027APE ([Almacen], [Caja], [Fecha], [Fondo], [Caja cerrada], [Usuario], [Fecha de actualizacion]) VALUES (@Almacen, @Caja, @Fecha, @Fondo, 0, @Usuario, @Ahora)",
                                  "@Almacen", Almacen, "@Caja", Caja, "@Fecha", Fecha.Date, "@Fondo", Fondo, "@Usuario", Usuario, "@Ahora", Now)
            Return True
        End Function

        ''' <summary>
        ''' Marks that day's opening as closed and stamps the close and update times with the same
        ''' Now. If the cashbox was never opened that day, the update matches no row and the method
        ''' gives no sign of it.
        ''' </summary>
        Public Shared Sub CierraCaja(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Fecha As Date, ByVal Usuario As String)
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI027APE SET [Caja cerrada] = 1, [Fecha de cierre] = @Ahora, [Usuario] = @Usuario, [Fecha de actualizacion] = @Ahora WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Fecha] = @Fecha",
                                  "@Almacen", Almacen, "@Caja", Caja, "@Fecha", Fecha.Date, "@Usuario", Usuario, "@Ahora", Now)
        End Sub

        ' Los vales de la apertura de la caja en esa fecha.
        Public Shared Function Vales(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Fecha As Date) As DataTable
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Vale], [Concepto], [Importe], [Usuario] FROM AVI030VAL WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Fecha] = @Fecha ORDER BY [Vale]", "@Almacen", Almacen, "@Caja", Caja, "@Fecha", Fecha.Date)
        End Function

        ''' <summary>
        ''' The voucher number is computed inside the INSERT as that day's highest number plus 1.
        ''' MAX over no rows still yields one row, so the first voucher gets 1. With vouchers 1, 2
        ''' and 5 the next one is 6; after deleting 5, the next one is 5 again.
        ''' </summary>
        Public Shared Sub AgregaVale(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Fecha As Date, ByVal Concepto As String, ByVal Importe As Decimal, ByVal Usuario As String)
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO AVI030VAL ([Almacen], [Caja], [Fecha], [Vale], [Concepto], [Importe], [Usuario], [Fecha de actualizacion]) " &
                                  "SELECT @Almacen, @Caja, @Fecha, COALESCE(MAX([Vale]), 0) + 1, @Concepto, @Importe, @Usuario, @Ahora FROM AVI030VAL WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Fecha] = @Fecha",
                                  "@Almacen", Almacen, "@Caja", Caja, "@Fecha", Fecha.Date, "@Concepto", Concepto, "@Importe", Importe, "@Usuario", Usuario, "@Ahora", Now)
        End Sub

        ''' <summary>
        ''' Deleting a voucher leaves its number as a gap unless it was the highest (see
        ''' AgregaVale).
        ''' </summary>
        Public Shared Sub BorraVale(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Fecha As Date, ByVal Vale As Integer)
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "DELETE FROM AVI030VAL WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Fecha] = @Fecha AND [Vale] = @Vale", "@Almacen", Almacen, "@Caja", Caja, "@Fecha", Fecha.Date, "@Vale", Vale)
        End Sub

        ' Corte de la caja en esa fecha: fondo, ventas por forma de pago, vales, ventas canceladas y
        ' el efectivo que debe haber en la caja (fondo + ventas en efectivo - vales).
        Public Shared Function Corte(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Fecha As Date) As DataTable
            ' Sales carry a time, so the day is taken as the range from midnight up to the next
            ' midnight. The rows are grouped by payment method and by cancelled or not, giving one
            ' total for each pair.
            Dim Ventas As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Forma de pago], [Cancelada], COUNT(*) AS Ventas, SUM([Total]) AS Total FROM AVI028VTA " &
                "WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Fecha] >= @Dia AND [Fecha] < @Siguiente GROUP BY [Forma de pago], [Cancelada]", "@Almacen", Almacen, "@Caja", Caja, "@Dia", Fecha.Date, "@Siguiente", Fecha.Date.AddDays(1))
            ' Suma filters those grouped rows with the given condition and adds their Total,
            ' rounded to 2 decimals.
            Dim Suma = Function(Condicion As Func(Of DataRow, Boolean)) Math.Round(Ventas.Rows.Cast(Of DataRow).Where(Condicion).Sum(Function(r) CDec(r("Total"))), 2)
            Dim Apertura As DataRow = clsMantOpCaja.Apertura(Servidor, BaseDeDatos, Almacen, Caja, Fecha)
            ' With no opening that day, the float counts as 0 and the cash count is still built.
            Dim Fondo As Decimal = If(Apertura Is Nothing, 0, CDec(Apertura("Fondo")))
            ' The payment method is trimmed and compared exactly with EFECTIVO in uppercase;
            ' cancelled sales never count as cash.
            Dim Efectivo As Decimal = Suma(Function(r) Not CBool(r("Cancelada")) AndAlso r("Forma de pago").ToString.Trim = "EFECTIVO")
            Dim TotalDeVales As Decimal = Math.Round(Vales(Servidor, BaseDeDatos, Almacen, Caja, Fecha).Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("Importe"))), 2)
            Dim dt As New DataTable("Corte")
            dt.Columns.Add("Concepto", GetType(String))
            dt.Columns.Add("Importe", GetType(Decimal))
            dt.Rows.Add("Fondo", Fondo)
            dt.Rows.Add("Ventas en efectivo", Efectivo)
            dt.Rows.Add("Ventas a credito", Suma(Function(r) Not CBool(r("Cancelada")) AndAlso r("Forma de pago").ToString.Trim = "CREDITO"))
            dt.Rows.Add("Vales de caja", TotalDeVales)
            dt.Rows.Add("Ventas canceladas", Suma(Function(r) CBool(r("Cancelada"))))
            ' Only the float, cash sales and vouchers enter this line. For example, a float of
            ' 500, cash sales of 1200.50 and vouchers of 150 give 1550.50; credit and cancelled
            ' sales are shown but not added.
            dt.Rows.Add("Efectivo en caja", Fondo + Efectivo - TotalDeVales)
            Return dt
        End Function

        ' Siguiente numero de operacion de la caja.
        Public Shared Function SiguienteOperacion(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer) As Integer
            ' The highest operation number of the cashbox across all dates plus 1, or 1 when it
            ' has no sales.
            Return CInt(clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT COALESCE(MAX([Operacion]), 0) + 1 AS Siguiente FROM AVI028VTA WHERE [Almacen] = @Almacen AND [Caja] = @Caja", "@Almacen", Almacen, "@Caja", Caja).Rows(0)(0))
        End Function

        ' Descripcion, precio en la lista y tasa de impuesto del producto; Nothing si no existe o no
        ' tiene precio en esa lista.
        Public Shared Function ProductoEnLista(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Producto As Integer, ByVal Lista As Integer) As DataRow
            ' The inner join with the price list drops any product without a price in that list,
            ' so Nothing is returned. The left join with taxes keeps products that have no tax,
            ' with Tasa 0.
            Dim dt As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT p.[Descripcion], l.[Precio], COALESCE(i.[Tasa], 0) AS Tasa FROM AVI015PRO p " &
                "INNER JOIN AVI042PLP l ON l.[Almacen] = p.[Almacen] AND l.[Producto] = p.[Producto] AND l.[Lista de precios] = @Lista LEFT JOIN AVI025IMP i ON i.[Impuesto] = p.[Impuesto] " &
                "WHERE p.[Almacen] = @Almacen AND p.[Producto] = @Producto", "@Almacen", Almacen, "@Producto", Producto, "@Lista", Lista)
            Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
        End Function

        ' Mueve la existencia de los productos de los renglones (Producto, Cantidad): Signo -1 al
        ' vender, 1 al cancelar la venta.
        Public Shared Sub MueveExistencias(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Renglones As DataTable, ByVal Signo As Integer)
            For Each r As DataRow In Renglones.Rows
                ' The change is applied in SQL relative to the stored stock. Selling 3 units with
                ' Signo -1 subtracts 3, and cancelling with Signo 1 adds them back.
                clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI015PRO SET [Existencia] = [Existencia] + @Cantidad WHERE [Almacen] = @Almacen AND [Producto] = @Producto", "@Cantidad", Signo * CDec(r("Cantidad")), "@Almacen", Almacen, "@Producto", r("Producto"))
            Next
        End Sub

        ' La venta con sus renglones (Nothing si no existe), y la cotizacion con los suyos.
        Public Shared Function Venta(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Integer, ByRef Renglones As DataTable) As DataRow
            ' The Donde condition uses the alias v, which Documento gives to both the header table
            ' and the lines table, so one condition and one parameter array serve both queries.
            Return Documento(Servidor, BaseDeDatos, "AVI028VTA", "AVI029DVT", "v.[Caja] = @Caja AND v.[Operacion] = @Numero", {"@Almacen", Almacen, "@Caja", Caja, "@Numero", Operacion}, Renglones)
        End Function

        Public Shared Function Cotizacion(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Numero As Integer, ByRef Renglones As DataTable) As DataRow
            Return Documento(Servidor, BaseDeDatos, "AVI034COT", "AVI035DCO", "v.[Cotizacion] = @Numero", {"@Almacen", Almacen, "@Numero", Numero}, Renglones)
        End Function

        ' El encabezado (con el nombre, RFC y tamaño de ticket del almacen y el nombre del cliente) y
        ' los renglones de una venta o cotizacion.
        Private Shared Function Documento(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal TablaRenglones As String, ByVal Donde As String, ByVal Llave() As Object, ByRef Renglones As DataTable) As DataRow
            ' The table names are joined into the SQL and come only from Venta and Cotizacion. The
            ' inner join with AVI002ALM requires the document's warehouse to exist; the left join
            ' keeps documents whose client is not in AVI017CLI, with a null name.
            Dim dt As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT v.*, a.[Nombre] AS [Almacen nombre], a.[RFC], a.[Ticket5880], c.[Nombre] AS [Cliente nombre] FROM " & Tabla & " v INNER JOIN AVI002ALM a ON a.[Almacen] = v.[Almacen] " &
                "LEFT JOIN AVI017CLI c ON c.[Cliente] = v.[Cliente] WHERE v.[Almacen] = @Almacen AND " & Donde, Llave)
            ' Renglones is filled even when the header is missing, ordered by line number.
            Renglones = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT * FROM " & TablaRenglones & " v WHERE v.[Almacen] = @Almacen AND " & Donde & " ORDER BY v.[Renglon]", Llave)
            Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
        End Function

        ' Cancela la venta: la marca cancelada, regresa la existencia de sus renglones y borra su credito.
        Public Shared Sub CancelaVenta(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Integer, ByVal Renglones As DataTable, ByVal Usuario As String)
            ' One parameter array, with a single Now, serves all three statements, so the
            ' cancellation and update stamps are identical.
            Dim Llave() As Object = {"@Almacen", Almacen, "@Caja", Caja, "@Operacion", Operacion, "@Usuario", Usuario, "@Ahora", Now}
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI028VTA SET [Cancelada] = 1, [Fecha de cancelacion] = @Ahora, [Usuario] = @Usuario, [Fecha de actualizacion] = @Ahora WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Operacion] = @Operacion", Llave)
            ' Renglones must hold the sale's lines (Producto, Cantidad), for example as returned
            ' by Venta; Signo 1 puts the sold quantities back into stock.
            MueveExistencias(Servidor, BaseDeDatos, Almacen, Renglones, 1)
            ' The credit rows of the operation are deleted without looking at their payments;
            ' AbonosDeLaVenta counts them.
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "DELETE FROM AVI011CXC WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Operacion] = @Operacion", Llave)
        End Sub

        ' Cuantos abonos tiene el credito de la venta.
        Public Shared Function AbonosDeLaVenta(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Integer) As Integer
            ' Payments are linked to the sale through the Credito of its AVI011CXC row; a sale
            ' with no credit gives 0.
            Return CInt(clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT COUNT(*) FROM AVI031ABO a INNER JOIN AVI011CXC c ON c.[Credito] = a.[Credito] WHERE c.[Almacen] = @Almacen AND c.[Caja] = @Caja AND c.[Operacion] = @Operacion",
                                                "@Almacen", Almacen, "@Caja", Caja, "@Operacion", Operacion).Rows(0)(0))
        End Function

        ' Los renglones del ticket de la venta: los del impreso con su pago y, si se cancelo, la cancelacion.
        Public Shared Function Ticket(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Integer) As DataTable
            Dim Renglones As DataTable = Nothing
            Dim v As DataRow = Venta(Servidor, BaseDeDatos, Almacen, Caja, Operacion, Renglones)
            ' Pie holds pairs of text and amount: the payment method with the amount received,
            ' then CAMBIO with the change.
            Dim Pie As New List(Of Object) From {v("Forma de pago").ToString.Trim, v("Importe recibido"), "CAMBIO", v("Cambio")}
            ' A cancelled sale adds one more pair, the cancellation text with no amount, so the
            ' pair count stays even.
            If CBool(v("Cancelada")) Then Pie.AddRange({"VENTA CANCELADA " & Format(CDate(v("Fecha de cancelacion")), "dd/MM/yyyy HH:mm"), Nothing})
            Return Impreso(Servidor, BaseDeDatos, v, Renglones, "CAJA " & Format(Caja, "000") & "  OPERACION " & Operacion, Pie.ToArray)
        End Function

        ' Los renglones de la cotizacion impresa (hoja o ticket), con su vigencia.
        Public Shared Function ImpresoDeCotizacion(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Numero As Integer) As DataTable
            Dim Renglones As DataTable = Nothing
            Dim c As DataRow = Cotizacion(Servidor, BaseDeDatos, Almacen, Numero, Renglones)
            ' The validity goes in the footer as one pair with no amount.
            Return Impreso(Servidor, BaseDeDatos, c, Renglones, "COTIZACION " & Numero, "VIGENCIA " & Format(CDate(c("Vigencia")), "dd/MM/yyyy"), Nothing)
        End Function

        ' Un documento impreso: encabezado del almacen y sus membretes, Titulo con la fecha, cliente,
        ' renglones, impuestos por tasa, total, el Pie (texto, importe, ...) y las leyendas.
        Private Shared Function Impreso(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Encabezado As DataRow, ByVal Renglones As DataTable, ByVal Titulo As String, ByVal ParamArray Pie() As Object) As DataTable
            ' Text-only rows fill Descripcion alone and leave the three decimal columns null.
            Dim dt As New DataTable("Ticket")
            dt.Columns.Add("Descripcion", GetType(String))
            For Each Columna As String In {"Cantidad", "Precio", "Importe"}
                dt.Columns.Add(Columna, GetType(Decimal))
            Next
            ' Textos adds one row for each row of the query, taking only its first column,
            ' trimmed; it is used for letterheads and legends.
            Dim Textos = Sub(Sql As String)
                             For Each r As DataRow In clsAccesarBdD.Tabla(Servidor, BaseDeDatos, Sql).Rows
                                 dt.Rows.Add(r(0).ToString.Trim)
                             Next
                         End Sub
            dt.Rows.Add(Encabezado("Almacen nombre").ToString.Trim)
            dt.Rows.Add("R.F.C. " & Encabezado("RFC").ToString.Trim)
            Textos("SELECT [Descripcion] FROM AVI020MEM ORDER BY [Membrete]")
            dt.Rows.Add(Titulo & "  " & Format(CDate(Encabezado("Fecha")), "dd/MM/yyyy HH:mm"))
            dt.Rows.Add("CLIENTE " & Encabezado("Cliente").ToString & " " & Encabezado("Cliente nombre").ToString.Trim)
            For Each r As DataRow In Renglones.Rows
                dt.Rows.Add(r("Descripcion").ToString.Trim, r("Cantidad"), r("Precio"), r("Importe"))
            Next
            dt.Rows.Add("SUBTOTAL", Nothing, Nothing, Encabezado("Subtotal"))
            ' Lines with a zero rate are skipped and the rest are grouped by rate in ascending
            ' order. A rate of 0.16 prints as IMPUESTO 16%, and 0.105 as IMPUESTO 10.5%.
            For Each Tasa In From r As DataRow In Renglones.Rows Where CDec(r("Tasa")) <> 0 Group By t = CDec(r("Tasa")) Into Grupo = Group Order By t
                ' The amount of each rate line is the sum of the Impuesto column of that rate's
                ' lines, not a new calculation.
                dt.Rows.Add("IMPUESTO " & Format(Tasa.t * 100, "0.##") & "%", Nothing, Nothing, Tasa.Grupo.Sum(Function(r) CDec(r("Impuesto"))))
            Next
            dt.Rows.Add("TOTAL", Nothing, Nothing, Encabezado("Total"))
            ' Pie is read two items at a time as text and amount; with an odd length, the last
            ' item is left out.
            For i As Integer = 0 To Pie.Length - 2 Step 2
                dt.Rows.Add(Pie(i), Nothing, Nothing, Pie(i + 1))
            Next
            ' The legends always go last, after the footer.
            Textos("SELECT [Descripcion] FROM AVI021LEY ORDER BY [Leyenda]")
            Return dt
        End Function
    End Class
End Namespace
