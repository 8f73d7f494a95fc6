Namespace clsVentas

    ' Base de la caja (ucCaja) y del cotizador: el cliente (el generico si no se escribe otro, con
    ' su nombre, lista de precios, credito disponible y, si se manejan, sus puntos), los renglones
    ' por producto y cantidad al precio de la lista del cliente (la 1 si no tiene) con su impuesto,
    ' y el subtotal, impuesto y total. Cada control agrega sus controles (Pago) y graba su
    ' documento con GrabaDocumento.
    Public MustInherit Class ucVentaBase
        Inherits clsProcGenerales.ucBase

        ' Tasa del IVA cuando el almacen lo aplica a todos los productos.
        Public Const TasaDeIVA As Decimal = 0.16D

        Public Property ManejaSistemaDePuntos As Boolean
        Public Property Usuario As String
        Public Property Password As String
        Public Property WSLocal As Boolean
        Public Property Prefijo As String
        Public Property VigenciaDeCotizacionesEnDias As Integer
        Public Property ClienteGenerico As Integer
        Public Property IVAEnTodosLosProductos As Boolean

        Protected Cliente As Integer
        Protected ListaDePrecios As Integer = 1
        Protected LimiteDeCredito, Disponible, Subtotal, Impuesto, Total As Decimal
        ' Los renglones, con las columnas de las tablas de renglones (AVI029DVT, AVI035DCO).
        Protected ReadOnly Renglones As New DataTable("Renglones")

        Protected WithEvents txtCliente As New TextBox With {.Width = 100}
        Protected ReadOnly txtNombre As New TextBox With {.Width = 250, .ReadOnly = True}
        Protected ReadOnly txtLista As New TextBox With {.Width = 100, .ReadOnly = True}
        Protected ReadOnly txtDisponible As New TextBox With {.Width = 100, .ReadOnly = True}
        Protected ReadOnly lblPuntos As New Label With {.Text = "Puntos acumulados", .AutoSize = True, .Anchor = AnchorStyles.Left}
        Protected ReadOnly txtPuntos As New TextBox With {.Width = 100, .ReadOnly = True}
        Protected ReadOnly txtProducto As New TextBox With {.Width = 100}
        Protected ReadOnly txtCantidad As New TextBox With {.Width = 100}
        Protected WithEvents btnAgregar As New Button With {.Text = "Agregar"}
        Protected ReadOnly txtSubtotal As New TextBox With {.Width = 100, .ReadOnly = True}
        Protected ReadOnly txtImpuesto As New TextBox With {.Width = 100, .ReadOnly = True}
        Protected ReadOnly txtTotal As New TextBox With {.Width = 100, .ReadOnly = True}
        Protected ReadOnly dgvRenglones As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

        Public Sub New()
            Renglones.Columns.Add("Renglon", GetType(Integer))
            Renglones.Columns.Add("Producto", GetType(Integer))
            Renglones.Columns.Add("Descripcion", GetType(String))
            For Each Columna As String In {"Cantidad", "Precio", "Tasa", "Importe", "Impuesto"}
                Renglones.Columns.Add(Columna, GetType(Decimal))
            Next
        End Sub

        ' Los controles propios del documento (el pago de la venta), despues de los totales.
        Protected MustOverride Function Pago() As Object()

        ' Acomoda los controles: los datos a la derecha y la pelicula de renglones.
        Public Sub LecturasYAsignacionesIniciales()
            Dim Datos = clsProcGenerales.clsProcGenerales.Renglones(New Object() {"Cliente", txtCliente, "Nombre", txtNombre, "Lista de precios", txtLista, "Credito disponible", txtDisponible,
                lblPuntos, txtPuntos, "Producto", txtProducto, "Cantidad", txtCantidad, "", btnAgregar, "Subtotal", txtSubtotal, "Impuesto", txtImpuesto, "Total", txtTotal}.Concat(Pago()).ToArray)
            Datos.Dock = DockStyle.Right
            Datos.Width = 420
            lblPuntos.Visible = ManejaSistemaDePuntos
            txtPuntos.Visible = ManejaSistemaDePuntos
            Controls.Clear()
            Controls.Add(dgvRenglones)
            Controls.Add(Datos)
        End Sub

        ' Un documento nuevo: sin renglones y con el cliente generico.
        Public Overridable Sub ControlesEnInicioDeOperacion()
            Renglones.Rows.Clear()
            txtProducto.Text = ""
            txtCantidad.Text = "1"
            txtCliente.Text = CStr(ClienteGenerico)
            CargaCliente(False)
            Totales()
        End Sub

        Public Sub CargarPelicula()
            dgvRenglones.DataSource = Renglones
            Totales()
        End Sub

        ' Lee el cliente escrito; si no existe lo avisa (Avisa) y deja el anterior.
        Protected Sub CargaCliente(ByVal Avisa As Boolean)
            Dim Numero As Integer, Lista As Integer = 0
            Dim Nombre As String = "", Puntos As Decimal = 0, Debe As Decimal = 0
            LimiteDeCredito = 0
            Integer.TryParse(txtCliente.Text.Trim, Numero)
            Using rs = New clsAVI5.clsMantClientes().ConsultaDatosClientes(BaseDeDatos, Servidor, Numero)
                If rs.Read() Then
                    Nombre = rs("Nombre").ToString.Trim
                    Lista = CInt(rs("Lista de precios asignada"))
                    LimiteDeCredito = CDec(rs("Limite de credito"))
                    Puntos = CDec(rs("Puntos acumulados"))
                ElseIf Avisa Then
                    MsgBox("El cliente " & txtCliente.Text.Trim & " no existe.", MsgBoxStyle.Exclamation, "CLIENTE NO ENCONTRADO")
                    txtCliente.Text = CStr(Cliente)
                    CargaCliente(False)
                    Exit Sub
                End If
            End Using
            Using rs = New clsAVI5.clsMantCXC().SaldoEnCreditosPorCliente(BaseDeDatos, Servidor, Numero)
                If rs.Read() Then Debe = CDec(rs("Total Cobrado"))
            End Using
            Cliente = Numero
            ListaDePrecios = If(Lista = 0, 1, Lista)
            Disponible = If(LimiteDeCredito = 0, 0, LimiteDeCredito - Debe)
            txtNombre.Text = Nombre
            txtLista.Text = CStr(ListaDePrecios)
            txtDisponible.Text = Format(Disponible, "#,##0.00")
            txtPuntos.Text = Format(Puntos, "#,##0.00")
        End Sub

        Private Sub txtCliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCliente.KeyDown
            If e.KeyCode = Keys.Enter Then CargaCliente(True)
        End Sub

        Private Sub txtCliente_Leave(sender As Object, e As EventArgs) Handles txtCliente.Leave
            If txtCliente.Text.Trim <> CStr(Cliente) Then CargaCliente(True)
        End Sub

        ' Agrega el producto y la cantidad escritos al precio de la lista del cliente.
        Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
            Dim Producto As Integer, Cantidad As Decimal
            If Not Decimal.TryParse(txtCantidad.Text, Cantidad) OrElse Cantidad <= 0 Then
                MsgBox("La cantidad debe ser mayor que cero.", MsgBoxStyle.Exclamation, "CANTIDAD INCORRECTA")
                Exit Sub
            End If
            Dim Datos As DataRow = If(Integer.TryParse(txtProducto.Text.Trim, Producto), clsAVI5.clsMantOpCaja.ProductoEnLista(Servidor, BaseDeDatos, Almacen, Producto, ListaDePrecios), Nothing)
            If Datos Is Nothing Then
                MsgBox("El producto " & txtProducto.Text.Trim & " no existe o no tiene precio en la lista " & ListaDePrecios & ".", MsgBoxStyle.Exclamation, "PRODUCTO NO ENCONTRADO")
                Exit Sub
            End If
            Dim Precio As Decimal = CDec(Datos("Precio")), Tasa As Decimal = If(IVAEnTodosLosProductos, TasaDeIVA, CDec(Datos("Tasa")))
            Dim Importe As Decimal = Math.Round(Cantidad * Precio, 2)
            Renglones.Rows.Add(Renglones.Rows.Count + 1, Producto, Datos("Descripcion").ToString.Trim, Cantidad, Precio, Tasa, Importe, Math.Round(Importe * Tasa, 2))
            txtProducto.Text = ""
            txtCantidad.Text = "1"
            Totales()
        End Sub

        Protected Overridable Sub Totales()
            Subtotal = Renglones.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("Importe")))
            Impuesto = Renglones.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("Impuesto")))
            Total = Subtotal + Impuesto
            txtSubtotal.Text = Format(Subtotal, "#,##0.00")
            txtImpuesto.Text = Format(Impuesto, "#,##0.00")
            txtTotal.Text = Format(Total, "#,##0.00")
        End Sub

        ' Toma el cliente, la lista de precios y los renglones, a sus precios, de un documento grabado.
        Protected Sub CargaDocumento(ByVal Documento As DataRow, ByVal Lineas As DataTable)
            txtCliente.Text = CStr(Documento("Cliente"))
            CargaCliente(False)
            ListaDePrecios = CInt(Documento("Lista de precios"))
            txtLista.Text = CStr(ListaDePrecios)
            For Each r As DataRow In Lineas.Rows
                Renglones.Rows.Add(Renglones.Columns.Cast(Of DataColumn).Select(Function(c) r(c.ColumnName)).ToArray)
            Next
            Totales()
        End Sub

        ' True si hay renglones; si no, lo avisa.
        Protected Function HayRenglones() As Boolean
            If Renglones.Rows.Count = 0 Then MsgBox("Agregue al menos un producto.", MsgBoxStyle.Exclamation, "SIN PRODUCTOS")
            Return Renglones.Rows.Count > 0
        End Function

        ' Graba el encabezado (Tabla, con Llave = Numero del almacen, las Claves, las Columnas dadas,
        ' el cliente, la lista y los totales) y los renglones (TablaRenglones, con Llave y Claves).
        Protected Sub GrabaDocumento(ByVal Tabla As String, ByVal Llave As String, ByVal Numero As Integer, ByVal TablaRenglones As String, ByVal Claves As Dictionary(Of String, Object), ByVal Columnas As Dictionary(Of String, Object))
            Dim Encabezado As New Dictionary(Of String, Object)(Claves)
            For Each Par In Columnas
                Encabezado(Par.Key) = Par.Value
            Next
            For Each Par In {("Cliente", CObj(Cliente)), ("Lista de precios", ListaDePrecios), ("Subtotal", Subtotal), ("Impuesto", Impuesto), ("Total", Total), ("Usuario", NombreDeUsuario), ("Fecha de actualizacion", Now)}
                Encabezado(Par.Item1) = Par.Item2
            Next
            clsAVI5.clsAccesarBdD.GrabaRegistro(Servidor, BaseDeDatos, Tabla, Llave, Numero, "Almacen", Almacen, Encabezado, 2)
            For Each r As DataRow In Renglones.Rows
                Dim Valores As New Dictionary(Of String, Object)(Claves)
                Valores(Llave) = Numero
                For Each c As DataColumn In Renglones.Columns
                    If c.ColumnName <> "Renglon" Then Valores(c.ColumnName) = r(c)
                Next
                clsAVI5.clsAccesarBdD.GrabaRegistro(Servidor, BaseDeDatos, TablaRenglones, "Renglon", r("Renglon"), "Almacen", Almacen, Valores, 2)
            Next
        End Sub
    End Class
End Namespace
