Imports System.Reflection

''' <summary>
''' Ventas por la caja, como las hace el cajero (Operar Caja pasa por el sustituto de AVI5m): las
''' usan las pruebas de la caja y las de lo que lee las ventas.
''' </summary>
Module Ventas

    ''' <summary>La apertura de hoy de la caja Caja del almacen Almacen, con su fondo.</summary>
    Sub AbreCajaHoy(Fondo As Decimal)
        Ejecuta(BaseDeDatos, "INSERT INTO AVI027APE (Almacen, Caja, Fecha, Fondo) VALUES (@a, @c, @f, @fondo)", "@a", Almacen, "@c", Caja, "@f", Today, "@fondo", Fondo)
    End Sub

    ''' <summary>El cajero autorizado (gUsuario) y la caja NumeroDeCaja del almacen abierta hoy.</summary>
    Sub CajaAbiertaHoy(NumeroDeCaja As Integer)
        Caja = NumeroDeCaja : gUsuario = "cajero" : gPassword = "c"
        CreaUsuario("cajero", "c", 5)
        Ejecuta(BaseDeDatos, "DELETE FROM AVI027APE WHERE Almacen = @a AND Caja = @c", "@a", Almacen, "@c", Caja)
        AbreCajaHoy(0)
    End Sub

    ''' <summary>Escribe el producto y la cantidad y da Agregar.</summary>
    Sub Agrega(f As Control, Producto As String, Cantidad As String)
        Campo(f, "Producto").Text = Producto
        Campo(f, "Cantidad").Text = Cantidad
        Clic(f, "Agregar")
    End Sub

    ''' <summary>Escribe el cliente y da Enter.</summary>
    Sub EligeCliente(f As Control, Numero As String)
        Campo(f, "Cliente").Text = Numero
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Campo(f, "Cliente"), {New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' Una venta completa en la caja abierta: el cliente (si no es el generico), los renglones
    ''' (producto, cantidad, ...) y el cobro exacto en EFECTIVO o a CREDITO. Cierra el ticket y la
    ''' caja y regresa el numero de la operacion.
    ''' </summary>
    Function Vende(Cliente As Integer, FormaDePago As String, ParamArray Renglones() As Object) As Integer
        Dim f = Abre(Principal().VtasVtasOCaja)
        If Cliente <> ClienteGenerico Then EligeCliente(f, CStr(Cliente))
        For i As Integer = 0 To Renglones.Length - 1 Step 2
            Agrega(f, CStr(Renglones(i)), CStr(Renglones(i + 1)))
        Next
        Campo(f, "Forma de pago").Text = FormaDePago
        If FormaDePago = "EFECTIVO" Then Campo(f, "Importe recibido").Text = Campo(f, "Total").Text
        Clic(f, "Cobrar")
        Application.OpenForms.Cast(Of Form).Last(Function(x) x.Text.StartsWith("Ticket ")).Close()
        f.Close()
        Return CInt(clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT MAX(Operacion) FROM AVI028VTA WHERE Almacen = @a AND Caja = @c", "@a", Almacen, "@c", Caja).Rows(0)(0))
    End Function

    ''' <summary>
    ''' La ventana de impreso mas reciente cuyo titulo empieza asi (ticket, cotizacion): el titulo
    ''' de su reporte y sus renglones (descripcion e importe). La cierra.
    ''' </summary>
    Function Impreso(Inicio As String) As (Titulo As String, Renglones As String())
        Dim t = Application.OpenForms.Cast(Of Form).Last(Function(x) x.Text.StartsWith(Inicio))
        Dim Visor = Controles(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(t).Single
        Impreso = (Visor.TitleLabel.Text, Visor.Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Descripcion").Value) & If(IsDBNull(r.Cells("Importe").Value), "", " " & Format(r.Cells("Importe").Value, "0.00"))).ToArray)
        t.Close()
    End Function
End Module
