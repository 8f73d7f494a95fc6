Namespace aviFacturarVenta

    ' Facturar una venta (ticket): las ventas del almacen sin factura ni cancelacion y el cliente del
    ' catalogo al que se factura; Facturar arma, sella, timbra y guarda su CFDI (clsAVI5.clsCFDI) y lo
    ' muestra. Al cliente generico no se le factura aqui: sus ventas van en la factura global.
    Public Class ucFacturarVenta
        Inherits clsProcGenerales.ucBase

        Public Property VersionDeDemostracion As Boolean
        ''' <summary>
        ''' Passed unchanged to CFDI.Timbra.
        ''' </summary>
        Public Property VersionFactura As String
        Private ReadOnly dgvVentas As DataGridView = clsProcGenerales.clsProcGenerales.Cuadricula()
        ''' <summary>
        ''' DisplayMember and ValueMember match the two columns of the client query in
        ''' InicializarControl.
        ''' </summary>
        Private ReadOnly cbCliente As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300, .DisplayMember = "Nombre", .ValueMember = "Cliente"}
        Private WithEvents btnFacturar As New Button With {.Text = "Facturar"}

        ''' <summary>
        ''' Lays out the grid and the bottom strip, fills the clients, then lists the pending sales.
        ''' </summary>
        Public Overrides Sub InicializarControl()
            Dim Datos = clsProcGenerales.clsProcGenerales.Renglones("Cliente", cbCliente, btnFacturar)
            Datos.Dock = DockStyle.Bottom
            Datos.Height = 90
            Controls.AddRange({dgvVentas, Datos})
            ' Only clients with Activo = 1 can be chosen, ordered by name.
            cbCliente.DataSource = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Cliente], [Nombre] FROM AVI017CLI WHERE [Activo] = 1 ORDER BY [Nombre]")
            Recarga()
        End Sub

        ''' <summary>
        ''' Pending sales are those of this almacen not cancelled and with UUID still null; after a
        ''' stamp the sale gets a UUID and drops out on the next Recarga.
        ''' </summary>
        Private Sub Recarga()
            dgvVentas.DataSource = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Caja], [Operacion], [Fecha], [Cliente], [Forma de pago], [Total] FROM AVI028VTA " &
                "WHERE [Almacen] = @a AND [Cancelada] = 0 AND [UUID] IS NULL ORDER BY [Fecha], [Caja], [Operacion]", "@a", Almacen)
        End Sub

        Private Sub btnFacturar_Click(sender As Object, e As EventArgs) Handles btnFacturar.Click
            If dgvVentas.CurrentRow Is Nothing OrElse cbCliente.SelectedValue Is Nothing Then
                MsgBox("Elija la venta y el cliente a facturar.", MsgBoxStyle.Exclamation, "FACTURAR VENTA")
                Exit Sub
            End If
            ' The grid is bound to a DataTable, so the current row's item is a DataRowView whose
            ' Row is the sale.
            Dim Venta As DataRow = CType(dgvVentas.CurrentRow.DataBoundItem, DataRowView).Row
            Try
                ' The CFDI object is created first because its Tienda row holds this almacen's
                ' ClienteGenerico, needed for the check below.
                Dim CFDI As New clsAVI5.clsCFDI(Servidor, BaseDeDatos, Almacen)
                If CInt(CFDI.Tienda("ClienteGenerico")) = CInt(cbCliente.SelectedValue) Then
                    MsgBox("Al cliente genérico no se le factura una venta: sus ventas van en la factura global.", MsgBoxStyle.Exclamation, "FACTURAR VENTA")
                    Exit Sub
                End If
                ' Reads the whole client record by key for the receptor data.
                Dim Cliente = clsAVI5.clsAccesarBdD.ConsultaRegistro(Servidor, BaseDeDatos, "AVI017CLI", "Cliente", cbCliente.SelectedValue, "", Nothing)
                CFDI.Cliente = Cliente("Cliente")
                ' Receptor order: RFC, name, postal code, tax regime, UsoCFDI, the same order used
                ' by the global invoice.
                CFDI.Receptor = {Cliente("RFC").ToString, Cliente("Nombre").ToString, Cliente("CodigoPostal").ToString, Cliente("ClaveRegimenFiscal").ToString, Cliente("UsoCFDI").ToString}
                ' De contado se paga en una exhibicion y en efectivo; a credito, en parcialidades o diferido.
                CFDI.MetodoPago = If(Venta("Forma de pago").ToString.Trim = "CREDITO", "PPD", "PUE")
                ' Example: Forma de pago "CREDITO " trims to CREDITO, giving PPD and 99; EFECTIVO
                ' or any other value gives PUE and 01.
                CFDI.FormaPago = If(CFDI.MetodoPago = "PPD", "99", "01")
                ' Columns are aliased to the names the CFDI reads for concepts. The LEFT JOIN
                ' keeps a line whose product is missing from AVI015PRO, with null ClaveProdServ
                ' and ClaveUnidad.
                CFDI.Conceptos = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT d.[Renglon] AS [Concepto], p.[ClaveProdServ], d.[Producto] AS [NoIdentificacion], d.[Cantidad], p.[ClaveUnidad], " &
                    "d.[Descripcion], d.[Precio] AS [ValorUnitario], d.[Importe] AS [Base], d.[Tasa], d.[Impuesto] FROM AVI029DVT d LEFT JOIN AVI015PRO p ON p.[Almacen] = d.[Almacen] AND p.[Producto] = d.[Producto] " &
                    "WHERE d.[Almacen] = @a AND d.[Caja] = @c AND d.[Operacion] = @o ORDER BY d.[Renglon]", "@a", Almacen, "@c", Venta("Caja"), "@o", Venta("Operacion"))
                ' Only this one sale is passed to Timbra.
                CFDI.Timbra(VersionFactura, NombreDeUsuario, {Venta})
                ' Reloaded before the XML is shown, so the stamped sale is already gone from the
                ' grid.
                Recarga()
                clsAVI5.clsCFDI.Muestra(CFDI.XML)
            Catch ex As Exception
                ' Any failure in building, stamping or reading lands here; the grid is not
                ' reloaded on this path.
                MsgBox("No se timbró la factura. " & ex.Message, MsgBoxStyle.Critical, "FACTURAR VENTA")
            End Try
        End Sub
    End Class
End Namespace
