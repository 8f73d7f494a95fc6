' Opens the report, catalog, invoicing and statistics windows of the main MDI form in response to
' menu clicks. Almost every handler follows the same sequence. It shows the wait cursor and
' creates a fresh child form. It copies the connection values (server, database, warehouse and, in
' most cases, the user name) from the global definitions into the user control that form hosts,
' then calls that control's setup method. Finally it attaches the form as an MDI child, maximizes
' and shows it, and restores the default cursor. Most catalog reports reuse one generic report
' form and differ only in the title, object type, pair of data sources and pair of report files
' they set. A new form is built on each click, so choosing the same option twice opens two
' independent windows.
Option Strict Off
Option Explicit On

Imports C1.Win.C1Ribbon

Partial Public Class mdiAVI5
    Inherits System.Windows.Forms.Form

#Region "PROGRAMACION DE EVENTOS DE LAS OPCIONES DEL MENU PRINCIPAL"

#Region "Menu Almacen - Reportes"
    ''' <summary>
    ''' Presentations report: configures the generic classification report with one source and one
    ''' report file per ordering. The A members hold the by-name procedure and the "alf" file, and
    ''' the N members hold the by-number procedure and the "num" file.
    ''' </summary>
    Private Sub AlmRepPresentaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmRepPresentaciones.Click
        ' The wait cursor covers form construction and control initialization and is set back at
        ' the end of the handler.
        Me.Cursor = Cursors.WaitCursor
        ' The With block works on an unnamed new instance; after Show the form is reachable only
        ' through the main form's MDI children, since no field here keeps a reference to it.
        With New frmRptGeneralPorClasificacion
            .Text = "Reporte de Presentaciones"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim
            ' "SP" is paired here with stored procedure names; the boxes, letterheads and legends
            ' handlers pass "TX" with a different kind of object name instead.
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_PresentacionesPorNombre"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_PresentacionesPorNumero"
            ' ReporteA goes with ProcAlmacenadoA (by name) and ReporteN with ProcAlmacenadoN (by
            ' number); when changing one side of a pair, keep its partner consistent.
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt09alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt09num.rpt"
            ' With 0 the warehouse value is not sent; the products handler is the one generic
            ' report in this file that ends with the warehouse value here instead.
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 ' 1 Para enviar el Valor de la Bariable Almacen
            ' Called only after every property above is assigned, so the control starts with the
            ' final server, database, sources and report names; moving it earlier would let it run
            ' before these values are set.
            .UcRptGeneralPorClasificacion1.InicializarControl()
            ' MdiParent is set before Show so the window opens inside the main form rather than as
            ' a separate top-level window.
            .MdiParent = Me
            ' As a maximized MDI child it fills the client area of the main form.
            .WindowState = FormWindowState.Maximized
            ' Show is non-modal and returns at once, so the handler finishes while the report
            ' window stays open.
            .Show()
        End With
        ' Because Show has already returned, the wait cursor lasts only for setup and not while
        ' the user works in the report.
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Units of measure report: same generic form and flow as the presentations report, differing
    ''' only in title, the unit-of-measure procedures and the rpt14 files.
    ''' </summary>
    Private Sub AlmRepUDMedida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmRepUDMedida.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptGeneralPorClasificacion
            .Text = "Reporte de Unidades de Medida"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_UnidadDeMedidaPorNombre"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_UnidadDeMedidaPorNumero"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt14alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt14num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 ' 1 Para enviar el Valor de la Bariable Almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Colors report: identical flow using the colors procedures and the rpt39 files.
    ''' </summary>
    Private Sub AlmRepColores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmRepColores.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptGeneralPorClasificacion
            .Text = "Reporte de Colores"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_ColoresPorNombre"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_ColoresPorNumero"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt39alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt39num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 ' 1 Para enviar el Valor de la Bariable Almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sizes report: identical flow using the sizes procedures and the rpt46 files.
    ''' </summary>
    Private Sub AlmRepTallas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmRepTallas.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptGeneralPorClasificacion
            .Text = "Reporte de Tallas"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_TallasPorNombre"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_TallasPorNumero"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt46alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt46num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 ' 1 Para enviar el Valor de la Bariable Almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Boxes report: uses object type "TX" and gives the same object, AVI022CAJ, for both
    ''' orderings, so only the report file (rpt22alf or rpt22num) changes with the ordering.
    ''' </summary>
    Private Sub AlmRepCajas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmRepCajas.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptGeneralPorClasificacion
            .Text = "Reporte de Cajas"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "TX"
            ' The A and N sources share one name here; if one ordering ever needs different data,
            ' both properties must be changed deliberately.
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "AVI022CAJ"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "AVI022CAJ"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt22alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt22num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 ' 1 Para enviar el Valor de la Bariable Almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Letterheads report: same "TX" pattern as boxes, with AVI020MEM as the single source for both
    ''' rpt20 layouts.
    ''' </summary>
    Private Sub AlmRepMembretes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmRepMembretes.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptGeneralPorClasificacion
            .Text = "Reporte de Membretes"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "TX"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "AVI020MEM"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "AVI020MEM"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt20alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt20num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 ' 1 Para enviar el Valor de la Bariable Almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Legends report: same "TX" pattern, with AVI021LEY feeding both rpt21 layouts.
    ''' </summary>
    Private Sub AlmRepLeyendas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmRepLeyendas.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptGeneralPorClasificacion
            .Text = "Reporte de Leyendas"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "TX"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "AVI021LEY"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "AVI021LEY"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt21alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt21num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 ' 1 Para enviar el Valor de la Bariable Almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Personal - Empleados - Catalogo"
    ''' <summary>
    ''' Employee catalog: assigns the hosted control's warehouse, server, database and user name,
    ''' qualifying each global explicitly with mdlDefinicionesGlobales, then initializes it.
    ''' </summary>
    Private Sub PnalEmpCatalogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PnalEmpCatalogo.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmVendedores
            .UcVendedores1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcVendedores1.Servidor = mdlDefinicionesGlobales.Server
            .UcVendedores1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            ' Unlike the other handlers, the user name is passed without Trim, so any trailing
            ' spaces in gNombre reach the control.
            .UcVendedores1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre
            .UcVendedores1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Ventas - Ventas - Reimprimir Ventas"
    ''' <summary>
    ''' Sale reprint: besides the connection values and user name, passes gSeleccionarAlmacen so the
    ''' control receives whether warehouse selection is allowed before it initializes.
    ''' </summary>
    Private Sub VtasVtasReimprimirVentas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasVtasReimprimirVentas.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmReimprimirVenta
            .UcReimprimirVenta1.Servidor = mdlDefinicionesGlobales.Server
            .UcReimprimirVenta1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcReimprimirVenta1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcReimprimirVenta1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre.Trim
            .UcReimprimirVenta1.PermitirSeleccionarAlmacen = mdlDefinicionesGlobales.gSeleccionarAlmacen
            .UcReimprimirVenta1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "Menu Mercancia - Reportes"
    ''' <summary>
    ''' Price list report: only connection values and the user name are set before initialization;
    ''' no data source or report file names are passed from here.
    ''' </summary>
    Private Sub ProdRepLDPrecios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdRepLDPrecios.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmProductosLDP
            .UcRptProductos1.Servidor = mdlDefinicionesGlobales.Server
            .UcRptProductos1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcRptProductos1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcRptProductos1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre.Trim
            '------------------------------------------------------
            .UcRptProductos1.InicializarControl()

            '------------------------------------------------------
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Ventas - Reportes"
    ''' <summary>
    ''' Daily sales report: the usual connection values and user name, then initialization.
    ''' </summary>
    Private Sub VtasRepVDiarias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasRepVDiarias.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptVentasDiarias
            .UcRptVentasDiarias1.Servidor = mdlDefinicionesGlobales.Server
            .UcRptVentasDiarias1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcRptVentasDiarias1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcRptVentasDiarias1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre.Trim
            .UcRptVentasDiarias1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Mercancia - Reportes - Existencias"
    ''' <summary>
    ''' Stock report: the existing note says initialization loads the warehouses, so server and
    ''' database must already be assigned when it runs.
    ''' </summary>
    Private Sub ProdRepExistencias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdRepExistencias.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptExistencias
            .UcRptExistencias1.Servidor = mdlDefinicionesGlobales.Server
            .UcRptExistencias1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcRptExistencias1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcRptExistencias1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre.Trim
            'Carga los Almacenes al Formulario que se Secciona
            .UcRptExistencias1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Ventas - Facturacion - Facturar"
    ''' <summary>
    ''' Invoicing window: also receives a demo flag and the invoice version before initialization,
    ''' which the existing note says loads tax types and warehouses.
    ''' </summary>
    Private Sub VtasFacFacturar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasFacFacturar.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmFacturarVenta
            .UcFacturarVenta1.Servidor = mdlDefinicionesGlobales.Server
            .UcFacturarVenta1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcFacturarVenta1.Almacen = mdlDefinicionesGlobales.Almacen
            ' The demo flag copies whether LblMensaje is visible on this main form at click time;
            ' invoicing windows already open keep the Boolean they received.
            .UcFacturarVenta1.VersionDeDemostracion = LblMensaje.Visible
            .UcFacturarVenta1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre.Trim
            ' VersionFactura is read from the global definitions at click time, so each invoicing
            ' window uses whatever value is held there when it is opened.
            .UcFacturarVenta1.VersionFactura = mdlDefinicionesGlobales.VersionFactura
            ' Carga Tipos de Impuestos para Facturar, Carga los Almacenes al Formulario que se Selecciona
            .UcFacturarVenta1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Ventas - Facturacion - Cancelar Factura"
    ''' <summary>
    ''' Invoice cancellation: connection values, user name and the warehouse-selection permission,
    ''' then initialization.
    ''' </summary>
    Private Sub VtasFacCFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasFacCFactura.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmCancelarFactura
            .UcCancelarFactura1.Servidor = mdlDefinicionesGlobales.Server
            .UcCancelarFactura1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcCancelarFactura1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcCancelarFactura1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre.Trim
            .UcCancelarFactura1.PermitirSeleccionarAlmacen = mdlDefinicionesGlobales.gSeleccionarAlmacen
            .UcCancelarFactura1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "Menu Ventas - Facturacion - Cancelar Factura Global"
    ''' <summary>
    ''' Global invoice cancellation: the same setup as single cancellation, plus ClienteGenerico
    ''' from the global definitions, assigned before initialization.
    ''' </summary>
    Private Sub VtasFacCFacturaGlobal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasFacCFacturaGlobal.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmCancelarFacturaGlobal
            .UcCancelarFacturaGlobal1.Servidor = mdlDefinicionesGlobales.Server
            .UcCancelarFacturaGlobal1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcCancelarFacturaGlobal1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcCancelarFacturaGlobal1.ClienteGenerico = mdlDefinicionesGlobales.ClienteGenerico
            .UcCancelarFacturaGlobal1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre.Trim
            .UcCancelarFacturaGlobal1.PermitirSeleccionarAlmacen = mdlDefinicionesGlobales.gSeleccionarAlmacen
            .UcCancelarFacturaGlobal1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "Menu Ventas - Facturacion - Cancelar Multiple Factura"
    ''' <summary>
    ''' Multiple invoice cancellation: the same setup as the single cancellation window.
    ''' </summary>
    Private Sub VtasFacCMFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasFacCMFactura.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmCancelacionMultiple
            .UcCancelacionMultiple1.Servidor = mdlDefinicionesGlobales.Server
            .UcCancelacionMultiple1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcCancelacionMultiple1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcCancelacionMultiple1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre.Trim
            .UcCancelacionMultiple1.PermitirSeleccionarAlmacen = mdlDefinicionesGlobales.gSeleccionarAlmacen
            .UcCancelacionMultiple1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "Menu Ventas - Facturacion - Factura Global"
    ''' <summary>
    ''' Global invoice: passes the invoice version and the issuer's tax regime (EmisorRegimenFiscal)
    ''' alongside the connection values, all before initialization.
    ''' </summary>
    Private Sub VtasFacFGlobal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasFacFGlobal.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmFacturaGlobal
            .UcFacturaGlobal1.Servidor = mdlDefinicionesGlobales.Server
            .UcFacturaGlobal1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcFacturaGlobal1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcFacturaGlobal1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre.Trim
            .UcFacturaGlobal1.VersionFactura = mdlDefinicionesGlobales.VersionFactura
            .UcFacturaGlobal1.RegimenFiscal = mdlDefinicionesGlobales.EmisorRegimenFiscal
            .UcFacturaGlobal1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Terceros - Proveedores - Reporte de Compras"
    ''' <summary>
    ''' Purchases report: no user name is passed; only server, database and warehouse are set before
    ''' initialization loads the catalogs.
    ''' </summary>
    Private Sub TerProvReporteDeCompras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerProvReporteDeCompras.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptDeCompras
            .UcRptDeCompras1.Servidor = mdlDefinicionesGlobales.Server
            .UcRptDeCompras1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcRptDeCompras1.Almacen = mdlDefinicionesGlobales.Almacen
            'Carga los catálogos a las listas de los formularios
            '-----------------------------------------------------------
            .UcRptDeCompras1.InicializarControl()
            '-----------------------------------------------------------
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Ventas - Ventas - Borrar Informacion"
    ''' <summary>
    ''' Data deletion window: the warehouse goes into KAlmacen and the setup call is IniciarControl
    ''' rather than InicializarControl; no user name is passed.
    ''' </summary>
    Private Sub VtasVtasBorraInformacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasVtasBorraInformacion.Click
        'Se Muestra el Formulario para borrar informacion
        Me.Cursor = Cursors.WaitCursor
        With New frmBorraInformacion
            .UcBorraInformacion1.Servidor = mdlDefinicionesGlobales.Server
            .UcBorraInformacion1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcBorraInformacion1.KAlmacen = mdlDefinicionesGlobales.Almacen
            .UcBorraInformacion1.IniciarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Ventas - Facturacion - Reimprimir Factura"
    Private Sub VtasFacCReimpFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasFacCReimpFactura.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmReimprimirFactura
            .UcReimprimirFactura1.Servidor = mdlDefinicionesGlobales.Server
            .UcReimprimirFactura1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcReimprimirFactura1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcReimprimirFactura1.NombreDeUsuario = mdlDefinicionesGlobales.gNombre.Trim
            .UcReimprimirFactura1.PermitirSeleccionarAlmacen = mdlDefinicionesGlobales.gSeleccionarAlmacen
            .UcReimprimirFactura1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Mercancia - Actualizar Precios - Actualizar Precios por ID de Excel"
    ''' <summary>
    ''' Excel price update: the only handler here that shows its form without calling a setup method
    ''' on the hosted control; it receives just server, database and warehouse.
    ''' </summary>
    Private Sub ProdAjuIDExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdAjuIDExcel.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmActualizaDesdeExcel
            .UcActualizaDsdExcel1.Servidor = mdlDefinicionesGlobales.Server
            .UcActualizaDsdExcel1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcActualizaDsdExcel1.Almacen = mdlDefinicionesGlobales.Almacen

            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Mercancia - Estadistica - Ventas por Mes"
    ''' <summary>
    ''' Monthly sales statistics: connection values, then initialization; no user name is passed.
    ''' </summary>
    Private Sub ProdEstVPMes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdEstVPMes.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmEstadisticasVentasPorMes
            .UcEstadisticaVtasPorFecha1.Servidor = mdlDefinicionesGlobales.Server
            .UcEstadisticaVtasPorFecha1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcEstadisticaVtasPorFecha1.Almacen = mdlDefinicionesGlobales.Almacen
            .UcEstadisticaVtasPorFecha1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Mercancia - Estadistica - Productos Mas Vendidos"
    ''' <summary>
    ''' Best-selling products statistics: the same three connection values and initialization, with
    ''' no user name.
    ''' </summary>
    Private Sub ProdEstMayMovimiento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdEstMayMovimiento.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmEstadisticaProdMasVentas
            .UcEstadisticaProdMasVentas1.Servidor = mdlDefinicionesGlobales.Server
            .UcEstadisticaProdMasVentas1.BaseDeDatos = mdlDefinicionesGlobales.BaseDeDatos
            .UcEstadisticaProdMasVentas1.Almacen = mdlDefinicionesGlobales.Almacen
            'Carga los catálogos a las listas de los formularios
            .UcEstadisticaProdMasVentas1.InicializarControl()
            '-----------------------------------------------------------
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Mercancia - Reportes - Productos"
    ''' <summary>
    ''' Products report: the generic report form with the by-warehouse product procedures and the
    ''' rpt15 files. It is the only generic report here whose warehouse value ends up in
    ''' ParametroAlmacen.
    ''' </summary>
    Private Sub ProdRepProductos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdRepProductos.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptGeneralPorClasificacion
            .Text = "Reporte de Productos"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_ProductosPorAlmacenYNombreSC"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_ProductosPorAlmacenYNumeroSC"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt15alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt15num.rpt"
            ' This 0 is overwritten two lines below, so the value in effect when
            ' InicializarControl runs is mdlDefinicionesGlobales.Almacen.
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 ' 1 Para enviar el Valor de la Bariable Almacen
            'Envia el Almacen en los procedimientos como parametro.
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = mdlDefinicionesGlobales.Almacen

            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Menu Terceros - Bancos - Reportes"
    ''' <summary>
    ''' Banks report: the generic report form with the banks procedures and the rpt12 files;
    ''' ParametroAlmacen stays 0, so the warehouse is not sent.
    ''' </summary>
    Private Sub TerBanReporteDeBancos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerBanReporteDeBancos.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptGeneralPorClasificacion
            .Text = "Reporte de Bancos"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_BancosPorNombre"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_BancosPorNumero"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt12alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt12num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 ' 1 Para enviar el Valor de la Bariable Almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#End Region 'PROGRAMACION DE EVENTOS DE LAS OPCIONES DEL MENU PRINCIPAL

End Class
