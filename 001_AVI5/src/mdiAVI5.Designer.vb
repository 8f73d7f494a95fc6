Partial Class mdiAVI5
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiAVI5))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.rbbnMenu = New C1.Win.C1Ribbon.C1Ribbon()
        Me.RibbonApplicationMenu1 = New C1.Win.C1Ribbon.RibbonApplicationMenu()
        Me.RibbonConfigToolBar1 = New C1.Win.C1Ribbon.RibbonConfigToolBar()
        Me.LblMensaje = New C1.Win.C1Ribbon.RibbonLabel()
        Me.RibbonQat1 = New C1.Win.C1Ribbon.RibbonQat()
        Me.TabAlmacen = New C1.Win.C1Ribbon.RibbonTab()
        Me.AlmGpoConfiguracion = New C1.Win.C1Ribbon.RibbonGroup()
        Me.AlmConfConfigurarAlmacen = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmConfTDMovimiento = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmConfTDDocumento = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmConfParamGenerales = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmGpoCatalogos = New C1.Win.C1Ribbon.RibbonGroup()
        Me.AlmCatDepartamentos = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmCatFamilias = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmCatMarcas = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmCatPresentaciones = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmCatUDMedida = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmCatColores = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmCatTallas = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmGpoCajas = New C1.Win.C1Ribbon.RibbonGroup()
        Me.AlmCajCajas = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmCajMembretes = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmCajLeyendas = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmGpoReportes = New C1.Win.C1Ribbon.RibbonGroup()
        Me.AlmRepAlmacenes = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmRepDepartamentos = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmRepFamilias = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmRepMarcas = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmRepPresentaciones = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmRepUDMedida = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmRepColores = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmRepTallas = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmRepCajas = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmRepMembretes = New C1.Win.C1Ribbon.RibbonButton()
        Me.AlmRepLeyendas = New C1.Win.C1Ribbon.RibbonButton()
        Me.TabProductos = New C1.Win.C1Ribbon.RibbonTab()
        Me.ProdGrpoPGenerales = New C1.Win.C1Ribbon.RibbonGroup()
        Me.ProdPGListasDePrecios = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdPGImpuestos = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdGpoProductos = New C1.Win.C1Ribbon.RibbonGroup()
        Me.ProdProdCatalogo = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdProdPaginaWeb = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdGpoAjustes = New C1.Win.C1Ribbon.RibbonGroup()
        Me.ProdAjuLDP = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdAjuIDExcel = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdGpoReportes = New C1.Win.C1Ribbon.RibbonGroup()
        Me.ProdRepProductos = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdRepLDPrecios = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdRepExistencias = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdGpoEstadisticas = New C1.Win.C1Ribbon.RibbonGroup()
        Me.ProdEstVPMes = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdEstMayMovimiento = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdGpoExistencias = New C1.Win.C1Ribbon.RibbonGroup()
        Me.ProdExiKardex = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdExiAjustes = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdGpoInventarios = New C1.Win.C1Ribbon.RibbonGroup()
        Me.ProdInvNuevo = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdInvCaptura = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdInvVerificacion = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdInvAplicacion = New C1.Win.C1Ribbon.RibbonButton()
        Me.ProdInvReporte = New C1.Win.C1Ribbon.RibbonButton()
        Me.TabVentas = New C1.Win.C1Ribbon.RibbonTab()
        Me.VtasGpoCotizaciones = New C1.Win.C1Ribbon.RibbonGroup()
        Me.VtasCotCotizar = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasGpoVentas = New C1.Win.C1Ribbon.RibbonGroup()
        Me.VtasVtasACaja = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasVtasOCaja = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasVtasCCaja = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasVtasCorte = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasVtasCancelarVentas = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasVtasReimprimirVentas = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasVtasBorraInformacion = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasGpoReportes = New C1.Win.C1Ribbon.RibbonGroup()
        Me.VtasRepVDiarias = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasRepUPVentas = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasRepCPVentas = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasGpoNotasDeCredito = New C1.Win.C1Ribbon.RibbonGroup()
        Me.VtasNDCGNota = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasNDCReporte = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasGpoValesDeCaja = New C1.Win.C1Ribbon.RibbonGroup()
        Me.VtasVDCGVale = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasVDCReporte = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasGpoFacturas = New C1.Win.C1Ribbon.RibbonGroup()
        Me.VtasFacFacturar = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasFacRevisarVentas = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasFacFGlobal = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasFacRDFacturacion = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasFacCFactura = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasFacCMFactura = New C1.Win.C1Ribbon.RibbonButton()
        Me.VtasFacCReimpFactura = New C1.Win.C1Ribbon.RibbonButton()
        Me.TabTerceros = New C1.Win.C1Ribbon.RibbonTab()
        Me.TerGpoProveedores = New C1.Win.C1Ribbon.RibbonGroup()
        Me.TerProvCatalogo = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerProvCPPagar = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerProCPPDiaria = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerProvGPedido = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerProvDevoluciones = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerProvReporteDeCompras = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerGpoClientes = New C1.Win.C1Ribbon.RibbonGroup()
        Me.TerCliCatalogo = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerCliGOEmpresas = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerCliSClientes = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerCliCPCobrar = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerCliCPCDiaria = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerCliEDCuenta = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerCliReportes = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerGpoBancos = New C1.Win.C1Ribbon.RibbonGroup()
        Me.TerBanCatalogo = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerBanTDMoneda = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerBanReporteDeBancos = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerBanReporteDeTdM = New C1.Win.C1Ribbon.RibbonButton()
        Me.TerBanSPEI = New C1.Win.C1Ribbon.RibbonButton()
        Me.TabPersonal = New C1.Win.C1Ribbon.RibbonTab()
        Me.PnalGpoEmpleados = New C1.Win.C1Ribbon.RibbonGroup()
        Me.PnalEmpCatalogo = New C1.Win.C1Ribbon.RibbonButton()
        Me.PnalEmpCDIngreso = New C1.Win.C1Ribbon.RibbonButton()
        Me.PnalGpoVendedores = New C1.Win.C1Ribbon.RibbonGroup()
        Me.PnalVenReporte = New C1.Win.C1Ribbon.RibbonButton()
        Me.PnalGpoEstadisticas = New C1.Win.C1Ribbon.RibbonGroup()
        Me.PnalEstVPPeriodo = New C1.Win.C1Ribbon.RibbonButton()
        Me.TabHerramientas = New C1.Win.C1Ribbon.RibbonTab()
        Me.HerGpoConfiguracionBD = New C1.Win.C1Ribbon.RibbonGroup()
        Me.HerConCAcceso = New C1.Win.C1Ribbon.RibbonButton()
        Me.HerGpoConsola = New C1.Win.C1Ribbon.RibbonGroup()
        Me.HerConVentanas = New C1.Win.C1Ribbon.RibbonComboBox()
        Me.HerConVBDHerramientas = New C1.Win.C1Ribbon.RibbonCheckBox()
        Me.HerConVBDEstado = New C1.Win.C1Ribbon.RibbonCheckBox()
        Me.HerGpoConfigurarEquipo = New C1.Win.C1Ribbon.RibbonGroup()
        Me.HerConSTapiz = New C1.Win.C1Ribbon.RibbonButton()
        Me.HerConSColor = New C1.Win.C1Ribbon.RibbonButton()
        Me.HerConCEquipo = New C1.Win.C1Ribbon.RibbonButton()
        Me.HerGpoSubirFacturas = New C1.Win.C1Ribbon.RibbonGroup()
        Me.SubirFacurasPUE = New C1.Win.C1Ribbon.RibbonButton()
        Me.SubirFacturasPPD = New C1.Win.C1Ribbon.RibbonButton()
        Me.DescargarFacturasPUEyPPD = New C1.Win.C1Ribbon.RibbonButton()
        Me.DescargarFacturasP = New C1.Win.C1Ribbon.RibbonButton()
        Me.CrearArchivoPFX = New C1.Win.C1Ribbon.RibbonButton()
        Me.TabAyuda = New C1.Win.C1Ribbon.RibbonTab()
        Me.AyuGpoAyudaEnLinea = New C1.Win.C1Ribbon.RibbonGroup()
        Me.AyuAELAVirtual = New C1.Win.C1Ribbon.RibbonButton()
        Me.AyuGpoAVI = New C1.Win.C1Ribbon.RibbonGroup()
        Me.AyuAVISyraLor = New C1.Win.C1Ribbon.RibbonButton()
        Me.TabSistema = New C1.Win.C1Ribbon.RibbonTab()
        Me.SisGpoSistema = New C1.Win.C1Ribbon.RibbonGroup()
        Me.SisSisCSesion = New C1.Win.C1Ribbon.RibbonButton()
        Me.SisSisSalir = New C1.Win.C1Ribbon.RibbonButton()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.txtDisparaMsg = New System.Windows.Forms.TextBox()
        Me.VtasFacCFacturaGlobal = New C1.Win.C1Ribbon.RibbonButton()
        Me.StatusStrip.SuspendLayout()
        CType(Me.rbbnMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.ToolStripStatusLabel1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 568)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(991, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(53, 17)
        Me.ToolStripStatusLabel.Text = "Compra:"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(39, 17)
        Me.ToolStripStatusLabel1.Text = "Venta:"
        '
        'rbbnMenu
        '
        Me.rbbnMenu.ApplicationMenuHolder = Me.RibbonApplicationMenu1
        Me.rbbnMenu.ConfigToolBarHolder = Me.RibbonConfigToolBar1
        Me.rbbnMenu.Location = New System.Drawing.Point(0, 0)
        Me.rbbnMenu.Name = "rbbnMenu"
        Me.rbbnMenu.QatHolder = Me.RibbonQat1
        Me.rbbnMenu.Size = New System.Drawing.Size(991, 153)
        Me.rbbnMenu.Tabs.Add(Me.TabAlmacen)
        Me.rbbnMenu.Tabs.Add(Me.TabProductos)
        Me.rbbnMenu.Tabs.Add(Me.TabVentas)
        Me.rbbnMenu.Tabs.Add(Me.TabTerceros)
        Me.rbbnMenu.Tabs.Add(Me.TabPersonal)
        Me.rbbnMenu.Tabs.Add(Me.TabHerramientas)
        Me.rbbnMenu.Tabs.Add(Me.TabAyuda)
        Me.rbbnMenu.Tabs.Add(Me.TabSistema)
        Me.rbbnMenu.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2010Blue
        '
        'RibbonApplicationMenu1
        '
        Me.RibbonApplicationMenu1.LargeImage = CType(resources.GetObject("RibbonApplicationMenu1.LargeImage"), System.Drawing.Image)
        Me.RibbonApplicationMenu1.Name = "RibbonApplicationMenu1"
        '
        'RibbonConfigToolBar1
        '
        Me.RibbonConfigToolBar1.Items.Add(Me.LblMensaje)
        Me.RibbonConfigToolBar1.Name = "RibbonConfigToolBar1"
        '
        'LblMensaje
        '
        Me.LblMensaje.Name = "LblMensaje"
        Me.LblMensaje.Visible = False
        '
        'RibbonQat1
        '
        Me.RibbonQat1.Name = "RibbonQat1"
        '
        'TabAlmacen
        '
        Me.TabAlmacen.Groups.Add(Me.AlmGpoConfiguracion)
        Me.TabAlmacen.Groups.Add(Me.AlmGpoCatalogos)
        Me.TabAlmacen.Groups.Add(Me.AlmGpoCajas)
        Me.TabAlmacen.Groups.Add(Me.AlmGpoReportes)
        Me.TabAlmacen.Name = "TabAlmacen"
        Me.TabAlmacen.Text = "Almacen"
        '
        'AlmGpoConfiguracion
        '
        Me.AlmGpoConfiguracion.Items.Add(Me.AlmConfConfigurarAlmacen)
        Me.AlmGpoConfiguracion.Items.Add(Me.AlmConfTDMovimiento)
        Me.AlmGpoConfiguracion.Items.Add(Me.AlmConfTDDocumento)
        Me.AlmGpoConfiguracion.Items.Add(Me.AlmConfParamGenerales)
        Me.AlmGpoConfiguracion.Name = "AlmGpoConfiguracion"
        Me.AlmGpoConfiguracion.Text = "Configuración"
        '
        'AlmConfConfigurarAlmacen
        '
        Me.AlmConfConfigurarAlmacen.LargeImage = CType(resources.GetObject("AlmConfConfigurarAlmacen.LargeImage"), System.Drawing.Image)
        Me.AlmConfConfigurarAlmacen.Name = "AlmConfConfigurarAlmacen"
        Me.AlmConfConfigurarAlmacen.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.AlmConfConfigurarAlmacen.SmallImage = CType(resources.GetObject("AlmConfConfigurarAlmacen.SmallImage"), System.Drawing.Image)
        Me.AlmConfConfigurarAlmacen.Text = "Configurar"
        '
        'AlmConfTDMovimiento
        '
        Me.AlmConfTDMovimiento.LargeImage = CType(resources.GetObject("AlmConfTDMovimiento.LargeImage"), System.Drawing.Image)
        Me.AlmConfTDMovimiento.Name = "AlmConfTDMovimiento"
        Me.AlmConfTDMovimiento.SmallImage = CType(resources.GetObject("AlmConfTDMovimiento.SmallImage"), System.Drawing.Image)
        Me.AlmConfTDMovimiento.Text = "Tipos de Movimiento"
        '
        'AlmConfTDDocumento
        '
        Me.AlmConfTDDocumento.LargeImage = CType(resources.GetObject("AlmConfTDDocumento.LargeImage"), System.Drawing.Image)
        Me.AlmConfTDDocumento.Name = "AlmConfTDDocumento"
        Me.AlmConfTDDocumento.SmallImage = CType(resources.GetObject("AlmConfTDDocumento.SmallImage"), System.Drawing.Image)
        Me.AlmConfTDDocumento.Text = "Tipos de Documento"
        '
        'AlmConfParamGenerales
        '
        Me.AlmConfParamGenerales.LargeImage = CType(resources.GetObject("AlmConfParamGenerales.LargeImage"), System.Drawing.Image)
        Me.AlmConfParamGenerales.Name = "AlmConfParamGenerales"
        Me.AlmConfParamGenerales.SmallImage = CType(resources.GetObject("AlmConfParamGenerales.SmallImage"), System.Drawing.Image)
        Me.AlmConfParamGenerales.Text = "Parametros Generales"
        '
        'AlmGpoCatalogos
        '
        Me.AlmGpoCatalogos.Items.Add(Me.AlmCatDepartamentos)
        Me.AlmGpoCatalogos.Items.Add(Me.AlmCatFamilias)
        Me.AlmGpoCatalogos.Items.Add(Me.AlmCatMarcas)
        Me.AlmGpoCatalogos.Items.Add(Me.AlmCatPresentaciones)
        Me.AlmGpoCatalogos.Items.Add(Me.AlmCatUDMedida)
        Me.AlmGpoCatalogos.Items.Add(Me.AlmCatColores)
        Me.AlmGpoCatalogos.Items.Add(Me.AlmCatTallas)
        Me.AlmGpoCatalogos.Name = "AlmGpoCatalogos"
        Me.AlmGpoCatalogos.Text = "Catálogos"
        '
        'AlmCatDepartamentos
        '
        Me.AlmCatDepartamentos.LargeImage = CType(resources.GetObject("AlmCatDepartamentos.LargeImage"), System.Drawing.Image)
        Me.AlmCatDepartamentos.Name = "AlmCatDepartamentos"
        Me.AlmCatDepartamentos.SmallImage = CType(resources.GetObject("AlmCatDepartamentos.SmallImage"), System.Drawing.Image)
        Me.AlmCatDepartamentos.Text = "Departamentos"
        '
        'AlmCatFamilias
        '
        Me.AlmCatFamilias.LargeImage = CType(resources.GetObject("AlmCatFamilias.LargeImage"), System.Drawing.Image)
        Me.AlmCatFamilias.Name = "AlmCatFamilias"
        Me.AlmCatFamilias.SmallImage = CType(resources.GetObject("AlmCatFamilias.SmallImage"), System.Drawing.Image)
        Me.AlmCatFamilias.Text = "Familias"
        '
        'AlmCatMarcas
        '
        Me.AlmCatMarcas.LargeImage = CType(resources.GetObject("AlmCatMarcas.LargeImage"), System.Drawing.Image)
        Me.AlmCatMarcas.Name = "AlmCatMarcas"
        Me.AlmCatMarcas.SmallImage = CType(resources.GetObject("AlmCatMarcas.SmallImage"), System.Drawing.Image)
        Me.AlmCatMarcas.Text = "Marcas"
        '
        'AlmCatPresentaciones
        '
        Me.AlmCatPresentaciones.LargeImage = CType(resources.GetObject("AlmCatPresentaciones.LargeImage"), System.Drawing.Image)
        Me.AlmCatPresentaciones.Name = "AlmCatPresentaciones"
        Me.AlmCatPresentaciones.SmallImage = CType(resources.GetObject("AlmCatPresentaciones.SmallImage"), System.Drawing.Image)
        Me.AlmCatPresentaciones.Text = "Presentaciones"
        '
        'AlmCatUDMedida
        '
        Me.AlmCatUDMedida.LargeImage = CType(resources.GetObject("AlmCatUDMedida.LargeImage"), System.Drawing.Image)
        Me.AlmCatUDMedida.Name = "AlmCatUDMedida"
        Me.AlmCatUDMedida.SmallImage = CType(resources.GetObject("AlmCatUDMedida.SmallImage"), System.Drawing.Image)
        Me.AlmCatUDMedida.Text = "Unidades de Medida"
        '
        'AlmCatColores
        '
        Me.AlmCatColores.LargeImage = CType(resources.GetObject("AlmCatColores.LargeImage"), System.Drawing.Image)
        Me.AlmCatColores.Name = "AlmCatColores"
        Me.AlmCatColores.SmallImage = CType(resources.GetObject("AlmCatColores.SmallImage"), System.Drawing.Image)
        Me.AlmCatColores.Text = "Colores"
        '
        'AlmCatTallas
        '
        Me.AlmCatTallas.LargeImage = CType(resources.GetObject("AlmCatTallas.LargeImage"), System.Drawing.Image)
        Me.AlmCatTallas.Name = "AlmCatTallas"
        Me.AlmCatTallas.SmallImage = CType(resources.GetObject("AlmCatTallas.SmallImage"), System.Drawing.Image)
        Me.AlmCatTallas.Text = "Tallas"
        '
        'AlmGpoCajas
        '
        Me.AlmGpoCajas.Items.Add(Me.AlmCajCajas)
        Me.AlmGpoCajas.Items.Add(Me.AlmCajMembretes)
        Me.AlmGpoCajas.Items.Add(Me.AlmCajLeyendas)
        Me.AlmGpoCajas.Name = "AlmGpoCajas"
        Me.AlmGpoCajas.Text = "Cajas"
        '
        'AlmCajCajas
        '
        Me.AlmCajCajas.LargeImage = CType(resources.GetObject("AlmCajCajas.LargeImage"), System.Drawing.Image)
        Me.AlmCajCajas.Name = "AlmCajCajas"
        Me.AlmCajCajas.SmallImage = CType(resources.GetObject("AlmCajCajas.SmallImage"), System.Drawing.Image)
        Me.AlmCajCajas.Text = "Cajas"
        '
        'AlmCajMembretes
        '
        Me.AlmCajMembretes.LargeImage = CType(resources.GetObject("AlmCajMembretes.LargeImage"), System.Drawing.Image)
        Me.AlmCajMembretes.Name = "AlmCajMembretes"
        Me.AlmCajMembretes.SmallImage = CType(resources.GetObject("AlmCajMembretes.SmallImage"), System.Drawing.Image)
        Me.AlmCajMembretes.Text = "Membretes"
        '
        'AlmCajLeyendas
        '
        Me.AlmCajLeyendas.LargeImage = CType(resources.GetObject("AlmCajLeyendas.LargeImage"), System.Drawing.Image)
        Me.AlmCajLeyendas.Name = "AlmCajLeyendas"
        Me.AlmCajLeyendas.SmallImage = CType(resources.GetObject("AlmCajLeyendas.SmallImage"), System.Drawing.Image)
        Me.AlmCajLeyendas.Text = "Leyendas"
        '
        'AlmGpoReportes
        '
        Me.AlmGpoReportes.Items.Add(Me.AlmRepAlmacenes)
        Me.AlmGpoReportes.Items.Add(Me.AlmRepDepartamentos)
        Me.AlmGpoReportes.Items.Add(Me.AlmRepFamilias)
        Me.AlmGpoReportes.Items.Add(Me.AlmRepMarcas)
        Me.AlmGpoReportes.Items.Add(Me.AlmRepPresentaciones)
        Me.AlmGpoReportes.Items.Add(Me.AlmRepUDMedida)
        Me.AlmGpoReportes.Items.Add(Me.AlmRepColores)
        Me.AlmGpoReportes.Items.Add(Me.AlmRepTallas)
        Me.AlmGpoReportes.Items.Add(Me.AlmRepCajas)
        Me.AlmGpoReportes.Items.Add(Me.AlmRepMembretes)
        Me.AlmGpoReportes.Items.Add(Me.AlmRepLeyendas)
        Me.AlmGpoReportes.Name = "AlmGpoReportes"
        Me.AlmGpoReportes.Text = "Reportes"
        '
        'AlmRepAlmacenes
        '
        Me.AlmRepAlmacenes.LargeImage = CType(resources.GetObject("AlmRepAlmacenes.LargeImage"), System.Drawing.Image)
        Me.AlmRepAlmacenes.Name = "AlmRepAlmacenes"
        Me.AlmRepAlmacenes.SmallImage = CType(resources.GetObject("AlmRepAlmacenes.SmallImage"), System.Drawing.Image)
        Me.AlmRepAlmacenes.Text = "Almacenes"
        '
        'AlmRepDepartamentos
        '
        Me.AlmRepDepartamentos.LargeImage = CType(resources.GetObject("AlmRepDepartamentos.LargeImage"), System.Drawing.Image)
        Me.AlmRepDepartamentos.Name = "AlmRepDepartamentos"
        Me.AlmRepDepartamentos.SmallImage = CType(resources.GetObject("AlmRepDepartamentos.SmallImage"), System.Drawing.Image)
        Me.AlmRepDepartamentos.Text = "Departamentos"
        '
        'AlmRepFamilias
        '
        Me.AlmRepFamilias.LargeImage = CType(resources.GetObject("AlmRepFamilias.LargeImage"), System.Drawing.Image)
        Me.AlmRepFamilias.Name = "AlmRepFamilias"
        Me.AlmRepFamilias.SmallImage = CType(resources.GetObject("AlmRepFamilias.SmallImage"), System.Drawing.Image)
        Me.AlmRepFamilias.Text = "Familias"
        '
        'AlmRepMarcas
        '
        Me.AlmRepMarcas.LargeImage = CType(resources.GetObject("AlmRepMarcas.LargeImage"), System.Drawing.Image)
        Me.AlmRepMarcas.Name = "AlmRepMarcas"
        Me.AlmRepMarcas.SmallImage = CType(resources.GetObject("AlmRepMarcas.SmallImage"), System.Drawing.Image)
        Me.AlmRepMarcas.Text = "Marcas"
        '
        'AlmRepPresentaciones
        '
        Me.AlmRepPresentaciones.LargeImage = CType(resources.GetObject("AlmRepPresentaciones.LargeImage"), System.Drawing.Image)
        Me.AlmRepPresentaciones.Name = "AlmRepPresentaciones"
        Me.AlmRepPresentaciones.SmallImage = CType(resources.GetObject("AlmRepPresentaciones.SmallImage"), System.Drawing.Image)
        Me.AlmRepPresentaciones.Text = "Presentaciones"
        '
        'AlmRepUDMedida
        '
        Me.AlmRepUDMedida.LargeImage = CType(resources.GetObject("AlmRepUDMedida.LargeImage"), System.Drawing.Image)
        Me.AlmRepUDMedida.Name = "AlmRepUDMedida"
        Me.AlmRepUDMedida.SmallImage = CType(resources.GetObject("AlmRepUDMedida.SmallImage"), System.Drawing.Image)
        Me.AlmRepUDMedida.Text = "Unidades de Medida"
        '
        'AlmRepColores
        '
        Me.AlmRepColores.LargeImage = CType(resources.GetObject("AlmRepColores.LargeImage"), System.Drawing.Image)
        Me.AlmRepColores.Name = "AlmRepColores"
        Me.AlmRepColores.SmallImage = CType(resources.GetObject("AlmRepColores.SmallImage"), System.Drawing.Image)
        Me.AlmRepColores.Text = "Colores"
        '
        'AlmRepTallas
        '
        Me.AlmRepTallas.LargeImage = CType(resources.GetObject("AlmRepTallas.LargeImage"), System.Drawing.Image)
        Me.AlmRepTallas.Name = "AlmRepTallas"
        Me.AlmRepTallas.SmallImage = CType(resources.GetObject("AlmRepTallas.SmallImage"), System.Drawing.Image)
        Me.AlmRepTallas.Text = "Tallas"
        '
        'AlmRepCajas
        '
        Me.AlmRepCajas.LargeImage = CType(resources.GetObject("AlmRepCajas.LargeImage"), System.Drawing.Image)
        Me.AlmRepCajas.Name = "AlmRepCajas"
        Me.AlmRepCajas.SmallImage = CType(resources.GetObject("AlmRepCajas.SmallImage"), System.Drawing.Image)
        Me.AlmRepCajas.Text = "Cajas"
        '
        'AlmRepMembretes
        '
        Me.AlmRepMembretes.LargeImage = CType(resources.GetObject("AlmRepMembretes.LargeImage"), System.Drawing.Image)
        Me.AlmRepMembretes.Name = "AlmRepMembretes"
        Me.AlmRepMembretes.SmallImage = CType(resources.GetObject("AlmRepMembretes.SmallImage"), System.Drawing.Image)
        Me.AlmRepMembretes.Text = "Membretes"
        '
        'AlmRepLeyendas
        '
        Me.AlmRepLeyendas.LargeImage = CType(resources.GetObject("AlmRepLeyendas.LargeImage"), System.Drawing.Image)
        Me.AlmRepLeyendas.Name = "AlmRepLeyendas"
        Me.AlmRepLeyendas.SmallImage = CType(resources.GetObject("AlmRepLeyendas.SmallImage"), System.Drawing.Image)
        Me.AlmRepLeyendas.Text = "Leyendas"
        '
        'TabProductos
        '
        Me.TabProductos.Groups.Add(Me.ProdGrpoPGenerales)
        Me.TabProductos.Groups.Add(Me.ProdGpoProductos)
        Me.TabProductos.Groups.Add(Me.ProdGpoAjustes)
        Me.TabProductos.Groups.Add(Me.ProdGpoReportes)
        Me.TabProductos.Groups.Add(Me.ProdGpoEstadisticas)
        Me.TabProductos.Groups.Add(Me.ProdGpoExistencias)
        Me.TabProductos.Groups.Add(Me.ProdGpoInventarios)
        Me.TabProductos.Name = "TabProductos"
        Me.TabProductos.Text = "Productos"
        '
        'ProdGrpoPGenerales
        '
        Me.ProdGrpoPGenerales.Items.Add(Me.ProdPGListasDePrecios)
        Me.ProdGrpoPGenerales.Items.Add(Me.ProdPGImpuestos)
        Me.ProdGrpoPGenerales.Name = "ProdGrpoPGenerales"
        Me.ProdGrpoPGenerales.Text = "% Generales"
        '
        'ProdPGListasDePrecios
        '
        Me.ProdPGListasDePrecios.LargeImage = CType(resources.GetObject("ProdPGListasDePrecios.LargeImage"), System.Drawing.Image)
        Me.ProdPGListasDePrecios.Name = "ProdPGListasDePrecios"
        Me.ProdPGListasDePrecios.SmallImage = CType(resources.GetObject("ProdPGListasDePrecios.SmallImage"), System.Drawing.Image)
        Me.ProdPGListasDePrecios.Text = "Catálogo"
        '
        'ProdPGImpuestos
        '
        Me.ProdPGImpuestos.LargeImage = CType(resources.GetObject("ProdPGImpuestos.LargeImage"), System.Drawing.Image)
        Me.ProdPGImpuestos.Name = "ProdPGImpuestos"
        Me.ProdPGImpuestos.SmallImage = CType(resources.GetObject("ProdPGImpuestos.SmallImage"), System.Drawing.Image)
        Me.ProdPGImpuestos.Text = "Impuestos"
        '
        'ProdGpoProductos
        '
        Me.ProdGpoProductos.Items.Add(Me.ProdProdCatalogo)
        Me.ProdGpoProductos.Items.Add(Me.ProdProdPaginaWeb)
        Me.ProdGpoProductos.Name = "ProdGpoProductos"
        Me.ProdGpoProductos.Text = "Productos"
        '
        'ProdProdCatalogo
        '
        Me.ProdProdCatalogo.LargeImage = CType(resources.GetObject("ProdProdCatalogo.LargeImage"), System.Drawing.Image)
        Me.ProdProdCatalogo.Name = "ProdProdCatalogo"
        Me.ProdProdCatalogo.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ProdProdCatalogo.SmallImage = CType(resources.GetObject("ProdProdCatalogo.SmallImage"), System.Drawing.Image)
        Me.ProdProdCatalogo.Text = "Catálogo v3.3"
        '
        'ProdProdPaginaWeb
        '
        Me.ProdProdPaginaWeb.LargeImage = CType(resources.GetObject("ProdProdPaginaWeb.LargeImage"), System.Drawing.Image)
        Me.ProdProdPaginaWeb.Name = "ProdProdPaginaWeb"
        Me.ProdProdPaginaWeb.SmallImage = CType(resources.GetObject("ProdProdPaginaWeb.SmallImage"), System.Drawing.Image)
        Me.ProdProdPaginaWeb.Text = "Página Web"
        '
        'ProdGpoAjustes
        '
        Me.ProdGpoAjustes.Items.Add(Me.ProdAjuLDP)
        Me.ProdGpoAjustes.Items.Add(Me.ProdAjuIDExcel)
        Me.ProdGpoAjustes.Name = "ProdGpoAjustes"
        Me.ProdGpoAjustes.Text = "Ajustes"
        '
        'ProdAjuLDP
        '
        Me.ProdAjuLDP.LargeImage = CType(resources.GetObject("ProdAjuLDP.LargeImage"), System.Drawing.Image)
        Me.ProdAjuLDP.Name = "ProdAjuLDP"
        Me.ProdAjuLDP.SmallImage = CType(resources.GetObject("ProdAjuLDP.SmallImage"), System.Drawing.Image)
        Me.ProdAjuLDP.Text = "Lista de Precios"
        '
        'ProdAjuIDExcel
        '
        Me.ProdAjuIDExcel.LargeImage = CType(resources.GetObject("ProdAjuIDExcel.LargeImage"), System.Drawing.Image)
        Me.ProdAjuIDExcel.Name = "ProdAjuIDExcel"
        Me.ProdAjuIDExcel.SmallImage = CType(resources.GetObject("ProdAjuIDExcel.SmallImage"), System.Drawing.Image)
        Me.ProdAjuIDExcel.Text = "Actualiza desde Excel"
        '
        'ProdGpoReportes
        '
        Me.ProdGpoReportes.Items.Add(Me.ProdRepProductos)
        Me.ProdGpoReportes.Items.Add(Me.ProdRepLDPrecios)
        Me.ProdGpoReportes.Items.Add(Me.ProdRepExistencias)
        Me.ProdGpoReportes.Name = "ProdGpoReportes"
        Me.ProdGpoReportes.Text = "Reportes"
        '
        'ProdRepProductos
        '
        Me.ProdRepProductos.LargeImage = CType(resources.GetObject("ProdRepProductos.LargeImage"), System.Drawing.Image)
        Me.ProdRepProductos.Name = "ProdRepProductos"
        Me.ProdRepProductos.SmallImage = CType(resources.GetObject("ProdRepProductos.SmallImage"), System.Drawing.Image)
        Me.ProdRepProductos.Text = "Productos"
        '
        'ProdRepLDPrecios
        '
        Me.ProdRepLDPrecios.LargeImage = CType(resources.GetObject("ProdRepLDPrecios.LargeImage"), System.Drawing.Image)
        Me.ProdRepLDPrecios.Name = "ProdRepLDPrecios"
        Me.ProdRepLDPrecios.SmallImage = CType(resources.GetObject("ProdRepLDPrecios.SmallImage"), System.Drawing.Image)
        Me.ProdRepLDPrecios.Text = "Listas de Precios"
        '
        'ProdRepExistencias
        '
        Me.ProdRepExistencias.LargeImage = CType(resources.GetObject("ProdRepExistencias.LargeImage"), System.Drawing.Image)
        Me.ProdRepExistencias.Name = "ProdRepExistencias"
        Me.ProdRepExistencias.SmallImage = CType(resources.GetObject("ProdRepExistencias.SmallImage"), System.Drawing.Image)
        Me.ProdRepExistencias.Text = "Existencias"
        '
        'ProdGpoEstadisticas
        '
        Me.ProdGpoEstadisticas.Items.Add(Me.ProdEstVPMes)
        Me.ProdGpoEstadisticas.Items.Add(Me.ProdEstMayMovimiento)
        Me.ProdGpoEstadisticas.Name = "ProdGpoEstadisticas"
        Me.ProdGpoEstadisticas.Text = "Estadisticas"
        '
        'ProdEstVPMes
        '
        Me.ProdEstVPMes.LargeImage = CType(resources.GetObject("ProdEstVPMes.LargeImage"), System.Drawing.Image)
        Me.ProdEstVPMes.Name = "ProdEstVPMes"
        Me.ProdEstVPMes.SmallImage = CType(resources.GetObject("ProdEstVPMes.SmallImage"), System.Drawing.Image)
        Me.ProdEstVPMes.Text = "Productos por Mes"
        '
        'ProdEstMayMovimiento
        '
        Me.ProdEstMayMovimiento.LargeImage = CType(resources.GetObject("ProdEstMayMovimiento.LargeImage"), System.Drawing.Image)
        Me.ProdEstMayMovimiento.Name = "ProdEstMayMovimiento"
        Me.ProdEstMayMovimiento.SmallImage = CType(resources.GetObject("ProdEstMayMovimiento.SmallImage"), System.Drawing.Image)
        Me.ProdEstMayMovimiento.Text = "Mayor Movimiento"
        '
        'ProdGpoExistencias
        '
        Me.ProdGpoExistencias.Items.Add(Me.ProdExiKardex)
        Me.ProdGpoExistencias.Items.Add(Me.ProdExiAjustes)
        Me.ProdGpoExistencias.Name = "ProdGpoExistencias"
        Me.ProdGpoExistencias.Text = "Existencias"
        '
        'ProdExiKardex
        '
        Me.ProdExiKardex.Name = "ProdExiKardex"
        Me.ProdExiKardex.SmallImage = CType(resources.GetObject("ProdExiKardex.SmallImage"), System.Drawing.Image)
        Me.ProdExiKardex.Text = "Kardex"
        '
        'ProdExiAjustes
        '
        Me.ProdExiAjustes.Name = "ProdExiAjustes"
        Me.ProdExiAjustes.SmallImage = CType(resources.GetObject("ProdExiAjustes.SmallImage"), System.Drawing.Image)
        Me.ProdExiAjustes.Text = "Ajustes"
        '
        'ProdGpoInventarios
        '
        Me.ProdGpoInventarios.Items.Add(Me.ProdInvNuevo)
        Me.ProdGpoInventarios.Items.Add(Me.ProdInvCaptura)
        Me.ProdGpoInventarios.Items.Add(Me.ProdInvVerificacion)
        Me.ProdGpoInventarios.Items.Add(Me.ProdInvAplicacion)
        Me.ProdGpoInventarios.Items.Add(Me.ProdInvReporte)
        Me.ProdGpoInventarios.Name = "ProdGpoInventarios"
        Me.ProdGpoInventarios.Text = "Inventarios"
        '
        'ProdInvNuevo
        '
        Me.ProdInvNuevo.LargeImage = CType(resources.GetObject("ProdInvNuevo.LargeImage"), System.Drawing.Image)
        Me.ProdInvNuevo.Name = "ProdInvNuevo"
        Me.ProdInvNuevo.SmallImage = CType(resources.GetObject("ProdInvNuevo.SmallImage"), System.Drawing.Image)
        Me.ProdInvNuevo.Text = "Nuevo"
        '
        'ProdInvCaptura
        '
        Me.ProdInvCaptura.LargeImage = CType(resources.GetObject("ProdInvCaptura.LargeImage"), System.Drawing.Image)
        Me.ProdInvCaptura.Name = "ProdInvCaptura"
        Me.ProdInvCaptura.SmallImage = CType(resources.GetObject("ProdInvCaptura.SmallImage"), System.Drawing.Image)
        Me.ProdInvCaptura.Text = "Captura"
        '
        'ProdInvVerificacion
        '
        Me.ProdInvVerificacion.LargeImage = CType(resources.GetObject("ProdInvVerificacion.LargeImage"), System.Drawing.Image)
        Me.ProdInvVerificacion.Name = "ProdInvVerificacion"
        Me.ProdInvVerificacion.SmallImage = CType(resources.GetObject("ProdInvVerificacion.SmallImage"), System.Drawing.Image)
        Me.ProdInvVerificacion.Text = "Verificación"
        '
        'ProdInvAplicacion
        '
        Me.ProdInvAplicacion.LargeImage = CType(resources.GetObject("ProdInvAplicacion.LargeImage"), System.Drawing.Image)
        Me.ProdInvAplicacion.Name = "ProdInvAplicacion"
        Me.ProdInvAplicacion.SmallImage = CType(resources.GetObject("ProdInvAplicacion.SmallImage"), System.Drawing.Image)
        Me.ProdInvAplicacion.Text = "Aplicación"
        '
        'ProdInvReporte
        '
        Me.ProdInvReporte.LargeImage = CType(resources.GetObject("ProdInvReporte.LargeImage"), System.Drawing.Image)
        Me.ProdInvReporte.Name = "ProdInvReporte"
        Me.ProdInvReporte.SmallImage = CType(resources.GetObject("ProdInvReporte.SmallImage"), System.Drawing.Image)
        Me.ProdInvReporte.Text = "Reporte"
        '
        'TabVentas
        '
        Me.TabVentas.Groups.Add(Me.VtasGpoCotizaciones)
        Me.TabVentas.Groups.Add(Me.VtasGpoVentas)
        Me.TabVentas.Groups.Add(Me.VtasGpoReportes)
        Me.TabVentas.Groups.Add(Me.VtasGpoNotasDeCredito)
        Me.TabVentas.Groups.Add(Me.VtasGpoValesDeCaja)
        Me.TabVentas.Groups.Add(Me.VtasGpoFacturas)
        Me.TabVentas.Name = "TabVentas"
        Me.TabVentas.Text = "Ventas"
        '
        'VtasGpoCotizaciones
        '
        Me.VtasGpoCotizaciones.Items.Add(Me.VtasCotCotizar)
        Me.VtasGpoCotizaciones.Name = "VtasGpoCotizaciones"
        Me.VtasGpoCotizaciones.Text = "Cotizaciones"
        '
        'VtasCotCotizar
        '
        Me.VtasCotCotizar.LargeImage = CType(resources.GetObject("VtasCotCotizar.LargeImage"), System.Drawing.Image)
        Me.VtasCotCotizar.Name = "VtasCotCotizar"
        Me.VtasCotCotizar.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.VtasCotCotizar.SmallImage = CType(resources.GetObject("VtasCotCotizar.SmallImage"), System.Drawing.Image)
        Me.VtasCotCotizar.Text = "Cotizar"
        '
        'VtasGpoVentas
        '
        Me.VtasGpoVentas.Items.Add(Me.VtasVtasACaja)
        Me.VtasGpoVentas.Items.Add(Me.VtasVtasOCaja)
        Me.VtasGpoVentas.Items.Add(Me.VtasVtasCCaja)
        Me.VtasGpoVentas.Items.Add(Me.VtasVtasCorte)
        Me.VtasGpoVentas.Items.Add(Me.VtasVtasCancelarVentas)
        Me.VtasGpoVentas.Items.Add(Me.VtasVtasReimprimirVentas)
        Me.VtasGpoVentas.Items.Add(Me.VtasVtasBorraInformacion)
        Me.VtasGpoVentas.Name = "VtasGpoVentas"
        Me.VtasGpoVentas.Text = "Ventas"
        '
        'VtasVtasACaja
        '
        Me.VtasVtasACaja.LargeImage = CType(resources.GetObject("VtasVtasACaja.LargeImage"), System.Drawing.Image)
        Me.VtasVtasACaja.Name = "VtasVtasACaja"
        Me.VtasVtasACaja.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.VtasVtasACaja.SmallImage = CType(resources.GetObject("VtasVtasACaja.SmallImage"), System.Drawing.Image)
        Me.VtasVtasACaja.Text = "Abrir Caja"
        '
        'VtasVtasOCaja
        '
        Me.VtasVtasOCaja.LargeImage = CType(resources.GetObject("VtasVtasOCaja.LargeImage"), System.Drawing.Image)
        Me.VtasVtasOCaja.Name = "VtasVtasOCaja"
        Me.VtasVtasOCaja.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.VtasVtasOCaja.SmallImage = CType(resources.GetObject("VtasVtasOCaja.SmallImage"), System.Drawing.Image)
        Me.VtasVtasOCaja.Text = "Operar Caja"
        '
        'VtasVtasCCaja
        '
        Me.VtasVtasCCaja.LargeImage = CType(resources.GetObject("VtasVtasCCaja.LargeImage"), System.Drawing.Image)
        Me.VtasVtasCCaja.Name = "VtasVtasCCaja"
        Me.VtasVtasCCaja.SmallImage = CType(resources.GetObject("VtasVtasCCaja.SmallImage"), System.Drawing.Image)
        Me.VtasVtasCCaja.Text = "Cerrar Caja"
        '
        'VtasVtasCorte
        '
        Me.VtasVtasCorte.LargeImage = CType(resources.GetObject("VtasVtasCorte.LargeImage"), System.Drawing.Image)
        Me.VtasVtasCorte.Name = "VtasVtasCorte"
        Me.VtasVtasCorte.SmallImage = CType(resources.GetObject("VtasVtasCorte.SmallImage"), System.Drawing.Image)
        Me.VtasVtasCorte.Text = "Corte de Caja"
        '
        'VtasVtasCancelarVentas
        '
        Me.VtasVtasCancelarVentas.LargeImage = CType(resources.GetObject("VtasVtasCancelarVentas.LargeImage"), System.Drawing.Image)
        Me.VtasVtasCancelarVentas.Name = "VtasVtasCancelarVentas"
        Me.VtasVtasCancelarVentas.SmallImage = CType(resources.GetObject("VtasVtasCancelarVentas.SmallImage"), System.Drawing.Image)
        Me.VtasVtasCancelarVentas.Text = "Cancelar ventas"
        '
        'VtasVtasReimprimirVentas
        '
        Me.VtasVtasReimprimirVentas.LargeImage = CType(resources.GetObject("VtasVtasReimprimirVentas.LargeImage"), System.Drawing.Image)
        Me.VtasVtasReimprimirVentas.Name = "VtasVtasReimprimirVentas"
        Me.VtasVtasReimprimirVentas.SmallImage = CType(resources.GetObject("VtasVtasReimprimirVentas.SmallImage"), System.Drawing.Image)
        Me.VtasVtasReimprimirVentas.Text = "Reimprimir Ventas"
        '
        'VtasVtasBorraInformacion
        '
        Me.VtasVtasBorraInformacion.LargeImage = CType(resources.GetObject("VtasVtasBorraInformacion.LargeImage"), System.Drawing.Image)
        Me.VtasVtasBorraInformacion.Name = "VtasVtasBorraInformacion"
        Me.VtasVtasBorraInformacion.SmallImage = CType(resources.GetObject("VtasVtasBorraInformacion.SmallImage"), System.Drawing.Image)
        Me.VtasVtasBorraInformacion.Text = "Borra Informacion"
        '
        'VtasGpoReportes
        '
        Me.VtasGpoReportes.Items.Add(Me.VtasRepVDiarias)
        Me.VtasGpoReportes.Items.Add(Me.VtasRepUPVentas)
        Me.VtasGpoReportes.Items.Add(Me.VtasRepCPVentas)
        Me.VtasGpoReportes.Name = "VtasGpoReportes"
        Me.VtasGpoReportes.Text = "Reportes"
        '
        'VtasRepVDiarias
        '
        Me.VtasRepVDiarias.LargeImage = CType(resources.GetObject("VtasRepVDiarias.LargeImage"), System.Drawing.Image)
        Me.VtasRepVDiarias.Name = "VtasRepVDiarias"
        Me.VtasRepVDiarias.SmallImage = CType(resources.GetObject("VtasRepVDiarias.SmallImage"), System.Drawing.Image)
        Me.VtasRepVDiarias.Text = "Ventas Diarias"
        '
        'VtasRepUPVentas
        '
        Me.VtasRepUPVentas.Name = "VtasRepUPVentas"
        Me.VtasRepUPVentas.SmallImage = CType(resources.GetObject("VtasRepUPVentas.SmallImage"), System.Drawing.Image)
        Me.VtasRepUPVentas.Text = "Utilidad por Ventas"
        '
        'VtasRepCPVentas
        '
        Me.VtasRepCPVentas.Name = "VtasRepCPVentas"
        Me.VtasRepCPVentas.SmallImage = CType(resources.GetObject("VtasRepCPVentas.SmallImage"), System.Drawing.Image)
        Me.VtasRepCPVentas.Text = "Comision por Ventas"
        '
        'VtasGpoNotasDeCredito
        '
        Me.VtasGpoNotasDeCredito.Items.Add(Me.VtasNDCGNota)
        Me.VtasGpoNotasDeCredito.Items.Add(Me.VtasNDCReporte)
        Me.VtasGpoNotasDeCredito.Name = "VtasGpoNotasDeCredito"
        Me.VtasGpoNotasDeCredito.Text = "Notas de Crédito"
        '
        'VtasNDCGNota
        '
        Me.VtasNDCGNota.LargeImage = CType(resources.GetObject("VtasNDCGNota.LargeImage"), System.Drawing.Image)
        Me.VtasNDCGNota.Name = "VtasNDCGNota"
        Me.VtasNDCGNota.SmallImage = CType(resources.GetObject("VtasNDCGNota.SmallImage"), System.Drawing.Image)
        Me.VtasNDCGNota.Text = "Generar Nota"
        '
        'VtasNDCReporte
        '
        Me.VtasNDCReporte.Name = "VtasNDCReporte"
        Me.VtasNDCReporte.SmallImage = CType(resources.GetObject("VtasNDCReporte.SmallImage"), System.Drawing.Image)
        Me.VtasNDCReporte.Text = "Reporte"
        '
        'VtasGpoValesDeCaja
        '
        Me.VtasGpoValesDeCaja.Items.Add(Me.VtasVDCGVale)
        Me.VtasGpoValesDeCaja.Items.Add(Me.VtasVDCReporte)
        Me.VtasGpoValesDeCaja.Name = "VtasGpoValesDeCaja"
        Me.VtasGpoValesDeCaja.Text = "Vales de Caja"
        '
        'VtasVDCGVale
        '
        Me.VtasVDCGVale.LargeImage = CType(resources.GetObject("VtasVDCGVale.LargeImage"), System.Drawing.Image)
        Me.VtasVDCGVale.Name = "VtasVDCGVale"
        Me.VtasVDCGVale.SmallImage = CType(resources.GetObject("VtasVDCGVale.SmallImage"), System.Drawing.Image)
        Me.VtasVDCGVale.Text = "Generar Vale"
        '
        'VtasVDCReporte
        '
        Me.VtasVDCReporte.Name = "VtasVDCReporte"
        Me.VtasVDCReporte.SmallImage = CType(resources.GetObject("VtasVDCReporte.SmallImage"), System.Drawing.Image)
        Me.VtasVDCReporte.Text = "Reporte"
        '
        'VtasGpoFacturas
        '
        Me.VtasGpoFacturas.Items.Add(Me.VtasFacFacturar)
        Me.VtasGpoFacturas.Items.Add(Me.VtasFacRevisarVentas)
        Me.VtasGpoFacturas.Items.Add(Me.VtasFacFGlobal)
        Me.VtasGpoFacturas.Items.Add(Me.VtasFacRDFacturacion)
        Me.VtasGpoFacturas.Items.Add(Me.VtasFacCFactura)
        Me.VtasGpoFacturas.Items.Add(Me.VtasFacCFacturaGlobal)
        Me.VtasGpoFacturas.Items.Add(Me.VtasFacCMFactura)
        Me.VtasGpoFacturas.Items.Add(Me.VtasFacCReimpFactura)
        Me.VtasGpoFacturas.Name = "VtasGpoFacturas"
        Me.VtasGpoFacturas.Text = "Facturas"
        '
        'VtasFacFacturar
        '
        Me.VtasFacFacturar.LargeImage = CType(resources.GetObject("VtasFacFacturar.LargeImage"), System.Drawing.Image)
        Me.VtasFacFacturar.Name = "VtasFacFacturar"
        Me.VtasFacFacturar.SmallImage = CType(resources.GetObject("VtasFacFacturar.SmallImage"), System.Drawing.Image)
        Me.VtasFacFacturar.Text = "Facturar Ticket"
        '
        'VtasFacRevisarVentas
        '
        Me.VtasFacRevisarVentas.LargeImage = CType(resources.GetObject("VtasFacRevisarVentas.LargeImage"), System.Drawing.Image)
        Me.VtasFacRevisarVentas.Name = "VtasFacRevisarVentas"
        Me.VtasFacRevisarVentas.SmallImage = CType(resources.GetObject("VtasFacRevisarVentas.SmallImage"), System.Drawing.Image)
        Me.VtasFacRevisarVentas.Text = "Revisar Ventas"
        '
        'VtasFacFGlobal
        '
        Me.VtasFacFGlobal.LargeImage = CType(resources.GetObject("VtasFacFGlobal.LargeImage"), System.Drawing.Image)
        Me.VtasFacFGlobal.Name = "VtasFacFGlobal"
        Me.VtasFacFGlobal.SmallImage = CType(resources.GetObject("VtasFacFGlobal.SmallImage"), System.Drawing.Image)
        Me.VtasFacFGlobal.Text = "Factura Global"
        '
        'VtasFacRDFacturacion
        '
        Me.VtasFacRDFacturacion.Name = "VtasFacRDFacturacion"
        Me.VtasFacRDFacturacion.SmallImage = CType(resources.GetObject("VtasFacRDFacturacion.SmallImage"), System.Drawing.Image)
        Me.VtasFacRDFacturacion.Text = "Reporte de Facturación"
        '
        'VtasFacCFactura
        '
        Me.VtasFacCFactura.LargeImage = CType(resources.GetObject("VtasFacCFactura.LargeImage"), System.Drawing.Image)
        Me.VtasFacCFactura.Name = "VtasFacCFactura"
        Me.VtasFacCFactura.SmallImage = CType(resources.GetObject("VtasFacCFactura.SmallImage"), System.Drawing.Image)
        Me.VtasFacCFactura.Text = "Cancelar Factura"
        '
        'VtasFacCMFactura
        '
        Me.VtasFacCMFactura.LargeImage = CType(resources.GetObject("VtasFacCMFactura.LargeImage"), System.Drawing.Image)
        Me.VtasFacCMFactura.Name = "VtasFacCMFactura"
        Me.VtasFacCMFactura.SmallImage = CType(resources.GetObject("VtasFacCMFactura.SmallImage"), System.Drawing.Image)
        Me.VtasFacCMFactura.Text = "Cancelacion Múltiple"
        '
        'VtasFacCReimpFactura
        '
        Me.VtasFacCReimpFactura.LargeImage = CType(resources.GetObject("VtasFacCReimpFactura.LargeImage"), System.Drawing.Image)
        Me.VtasFacCReimpFactura.Name = "VtasFacCReimpFactura"
        Me.VtasFacCReimpFactura.SmallImage = CType(resources.GetObject("VtasFacCReimpFactura.SmallImage"), System.Drawing.Image)
        Me.VtasFacCReimpFactura.Text = "Reimprimir Factura"
        '
        'TabTerceros
        '
        Me.TabTerceros.Groups.Add(Me.TerGpoProveedores)
        Me.TabTerceros.Groups.Add(Me.TerGpoClientes)
        Me.TabTerceros.Groups.Add(Me.TerGpoBancos)
        Me.TabTerceros.Name = "TabTerceros"
        Me.TabTerceros.Text = "Terceros"
        '
        'TerGpoProveedores
        '
        Me.TerGpoProveedores.Items.Add(Me.TerProvCatalogo)
        Me.TerGpoProveedores.Items.Add(Me.TerProvCPPagar)
        Me.TerGpoProveedores.Items.Add(Me.TerProCPPDiaria)
        Me.TerGpoProveedores.Items.Add(Me.TerProvGPedido)
        Me.TerGpoProveedores.Items.Add(Me.TerProvDevoluciones)
        Me.TerGpoProveedores.Items.Add(Me.TerProvReporteDeCompras)
        Me.TerGpoProveedores.Name = "TerGpoProveedores"
        Me.TerGpoProveedores.Text = "Proveedores"
        '
        'TerProvCatalogo
        '
        Me.TerProvCatalogo.LargeImage = CType(resources.GetObject("TerProvCatalogo.LargeImage"), System.Drawing.Image)
        Me.TerProvCatalogo.Name = "TerProvCatalogo"
        Me.TerProvCatalogo.SmallImage = CType(resources.GetObject("TerProvCatalogo.SmallImage"), System.Drawing.Image)
        Me.TerProvCatalogo.Text = "Catálogo"
        '
        'TerProvCPPagar
        '
        Me.TerProvCPPagar.LargeImage = CType(resources.GetObject("TerProvCPPagar.LargeImage"), System.Drawing.Image)
        Me.TerProvCPPagar.Name = "TerProvCPPagar"
        Me.TerProvCPPagar.SmallImage = CType(resources.GetObject("TerProvCPPagar.SmallImage"), System.Drawing.Image)
        Me.TerProvCPPagar.Text = "Cuentas por Pagar"
        '
        'TerProCPPDiaria
        '
        Me.TerProCPPDiaria.LargeImage = CType(resources.GetObject("TerProCPPDiaria.LargeImage"), System.Drawing.Image)
        Me.TerProCPPDiaria.Name = "TerProCPPDiaria"
        Me.TerProCPPDiaria.SmallImage = CType(resources.GetObject("TerProCPPDiaria.SmallImage"), System.Drawing.Image)
        Me.TerProCPPDiaria.Text = "Pagos Diarios"
        '
        'TerProvGPedido
        '
        Me.TerProvGPedido.Name = "TerProvGPedido"
        Me.TerProvGPedido.SmallImage = CType(resources.GetObject("TerProvGPedido.SmallImage"), System.Drawing.Image)
        Me.TerProvGPedido.Text = "Generar Pedido"
        '
        'TerProvDevoluciones
        '
        Me.TerProvDevoluciones.Name = "TerProvDevoluciones"
        Me.TerProvDevoluciones.SmallImage = CType(resources.GetObject("TerProvDevoluciones.SmallImage"), System.Drawing.Image)
        Me.TerProvDevoluciones.Text = "Devoluciones"
        '
        'TerProvReporteDeCompras
        '
        Me.TerProvReporteDeCompras.LargeImage = CType(resources.GetObject("TerProvReporteDeCompras.LargeImage"), System.Drawing.Image)
        Me.TerProvReporteDeCompras.Name = "TerProvReporteDeCompras"
        Me.TerProvReporteDeCompras.SmallImage = CType(resources.GetObject("TerProvReporteDeCompras.SmallImage"), System.Drawing.Image)
        Me.TerProvReporteDeCompras.Text = "Reporte de compras"
        '
        'TerGpoClientes
        '
        Me.TerGpoClientes.Items.Add(Me.TerCliCatalogo)
        Me.TerGpoClientes.Items.Add(Me.TerCliGOEmpresas)
        Me.TerGpoClientes.Items.Add(Me.TerCliSClientes)
        Me.TerGpoClientes.Items.Add(Me.TerCliCPCobrar)
        Me.TerGpoClientes.Items.Add(Me.TerCliCPCDiaria)
        Me.TerGpoClientes.Items.Add(Me.TerCliEDCuenta)
        Me.TerGpoClientes.Items.Add(Me.TerCliReportes)
        Me.TerGpoClientes.Name = "TerGpoClientes"
        Me.TerGpoClientes.Text = "Clientes"
        '
        'TerCliCatalogo
        '
        Me.TerCliCatalogo.LargeImage = CType(resources.GetObject("TerCliCatalogo.LargeImage"), System.Drawing.Image)
        Me.TerCliCatalogo.Name = "TerCliCatalogo"
        Me.TerCliCatalogo.SmallImage = CType(resources.GetObject("TerCliCatalogo.SmallImage"), System.Drawing.Image)
        Me.TerCliCatalogo.Text = "Catálogo"
        '
        'TerCliGOEmpresas
        '
        Me.TerCliGOEmpresas.Name = "TerCliGOEmpresas"
        Me.TerCliGOEmpresas.SmallImage = CType(resources.GetObject("TerCliGOEmpresas.SmallImage"), System.Drawing.Image)
        Me.TerCliGOEmpresas.Text = "Grupos o Empresas"
        '
        'TerCliSClientes
        '
        Me.TerCliSClientes.Name = "TerCliSClientes"
        Me.TerCliSClientes.SmallImage = CType(resources.GetObject("TerCliSClientes.SmallImage"), System.Drawing.Image)
        Me.TerCliSClientes.Text = "Sub Clientes"
        '
        'TerCliCPCobrar
        '
        Me.TerCliCPCobrar.LargeImage = CType(resources.GetObject("TerCliCPCobrar.LargeImage"), System.Drawing.Image)
        Me.TerCliCPCobrar.Name = "TerCliCPCobrar"
        Me.TerCliCPCobrar.SmallImage = CType(resources.GetObject("TerCliCPCobrar.SmallImage"), System.Drawing.Image)
        Me.TerCliCPCobrar.Text = "Cuentas por Cobrar"
        '
        'TerCliCPCDiaria
        '
        Me.TerCliCPCDiaria.LargeImage = CType(resources.GetObject("TerCliCPCDiaria.LargeImage"), System.Drawing.Image)
        Me.TerCliCPCDiaria.Name = "TerCliCPCDiaria"
        Me.TerCliCPCDiaria.SmallImage = CType(resources.GetObject("TerCliCPCDiaria.SmallImage"), System.Drawing.Image)
        Me.TerCliCPCDiaria.Text = "Cobranza Diaria"
        '
        'TerCliEDCuenta
        '
        Me.TerCliEDCuenta.LargeImage = CType(resources.GetObject("TerCliEDCuenta.LargeImage"), System.Drawing.Image)
        Me.TerCliEDCuenta.Name = "TerCliEDCuenta"
        Me.TerCliEDCuenta.SmallImage = CType(resources.GetObject("TerCliEDCuenta.SmallImage"), System.Drawing.Image)
        Me.TerCliEDCuenta.Text = "Estado de Cuenta"
        '
        'TerCliReportes
        '
        Me.TerCliReportes.Name = "TerCliReportes"
        Me.TerCliReportes.SmallImage = CType(resources.GetObject("TerCliReportes.SmallImage"), System.Drawing.Image)
        Me.TerCliReportes.Text = "Reportes"
        '
        'TerGpoBancos
        '
        Me.TerGpoBancos.Items.Add(Me.TerBanCatalogo)
        Me.TerGpoBancos.Items.Add(Me.TerBanTDMoneda)
        Me.TerGpoBancos.Items.Add(Me.TerBanReporteDeBancos)
        Me.TerGpoBancos.Items.Add(Me.TerBanReporteDeTdM)
        Me.TerGpoBancos.Items.Add(Me.TerBanSPEI)
        Me.TerGpoBancos.Name = "TerGpoBancos"
        Me.TerGpoBancos.Text = "Bancos"
        '
        'TerBanCatalogo
        '
        Me.TerBanCatalogo.LargeImage = CType(resources.GetObject("TerBanCatalogo.LargeImage"), System.Drawing.Image)
        Me.TerBanCatalogo.Name = "TerBanCatalogo"
        Me.TerBanCatalogo.SmallImage = CType(resources.GetObject("TerBanCatalogo.SmallImage"), System.Drawing.Image)
        Me.TerBanCatalogo.Text = "Catálogo"
        '
        'TerBanTDMoneda
        '
        Me.TerBanTDMoneda.LargeImage = CType(resources.GetObject("TerBanTDMoneda.LargeImage"), System.Drawing.Image)
        Me.TerBanTDMoneda.Name = "TerBanTDMoneda"
        Me.TerBanTDMoneda.SmallImage = CType(resources.GetObject("TerBanTDMoneda.SmallImage"), System.Drawing.Image)
        Me.TerBanTDMoneda.Text = "Tipos de Moneda"
        '
        'TerBanReporteDeBancos
        '
        Me.TerBanReporteDeBancos.LargeImage = CType(resources.GetObject("TerBanReporteDeBancos.LargeImage"), System.Drawing.Image)
        Me.TerBanReporteDeBancos.Name = "TerBanReporteDeBancos"
        Me.TerBanReporteDeBancos.SmallImage = CType(resources.GetObject("TerBanReporteDeBancos.SmallImage"), System.Drawing.Image)
        Me.TerBanReporteDeBancos.Text = "Reporte de Bancos"
        '
        'TerBanReporteDeTdM
        '
        Me.TerBanReporteDeTdM.LargeImage = CType(resources.GetObject("TerBanReporteDeTdM.LargeImage"), System.Drawing.Image)
        Me.TerBanReporteDeTdM.Name = "TerBanReporteDeTdM"
        Me.TerBanReporteDeTdM.SmallImage = CType(resources.GetObject("TerBanReporteDeTdM.SmallImage"), System.Drawing.Image)
        Me.TerBanReporteDeTdM.Text = "Reporte de Tipos de Moneda"
        '
        'TerBanSPEI
        '
        Me.TerBanSPEI.LargeImage = CType(resources.GetObject("TerBanSPEI.LargeImage"), System.Drawing.Image)
        Me.TerBanSPEI.Name = "TerBanSPEI"
        Me.TerBanSPEI.SmallImage = CType(resources.GetObject("TerBanSPEI.SmallImage"), System.Drawing.Image)
        Me.TerBanSPEI.Text = "SPEI"
        '
        'TabPersonal
        '
        Me.TabPersonal.Groups.Add(Me.PnalGpoEmpleados)
        Me.TabPersonal.Groups.Add(Me.PnalGpoVendedores)
        Me.TabPersonal.Groups.Add(Me.PnalGpoEstadisticas)
        Me.TabPersonal.Name = "TabPersonal"
        Me.TabPersonal.Text = "Personal"
        '
        'PnalGpoEmpleados
        '
        Me.PnalGpoEmpleados.Items.Add(Me.PnalEmpCatalogo)
        Me.PnalGpoEmpleados.Items.Add(Me.PnalEmpCDIngreso)
        Me.PnalGpoEmpleados.Name = "PnalGpoEmpleados"
        Me.PnalGpoEmpleados.Text = "Empleados"
        '
        'PnalEmpCatalogo
        '
        Me.PnalEmpCatalogo.LargeImage = CType(resources.GetObject("PnalEmpCatalogo.LargeImage"), System.Drawing.Image)
        Me.PnalEmpCatalogo.Name = "PnalEmpCatalogo"
        Me.PnalEmpCatalogo.SmallImage = CType(resources.GetObject("PnalEmpCatalogo.SmallImage"), System.Drawing.Image)
        Me.PnalEmpCatalogo.Text = "Catálogo"
        '
        'PnalEmpCDIngreso
        '
        Me.PnalEmpCDIngreso.LargeImage = CType(resources.GetObject("PnalEmpCDIngreso.LargeImage"), System.Drawing.Image)
        Me.PnalEmpCDIngreso.Name = "PnalEmpCDIngreso"
        Me.PnalEmpCDIngreso.SmallImage = CType(resources.GetObject("PnalEmpCDIngreso.SmallImage"), System.Drawing.Image)
        Me.PnalEmpCDIngreso.Text = "Control de Ingreso"
        '
        'PnalGpoVendedores
        '
        Me.PnalGpoVendedores.Items.Add(Me.PnalVenReporte)
        Me.PnalGpoVendedores.Name = "PnalGpoVendedores"
        Me.PnalGpoVendedores.Text = "Vendedores"
        '
        'PnalVenReporte
        '
        Me.PnalVenReporte.Name = "PnalVenReporte"
        Me.PnalVenReporte.SmallImage = CType(resources.GetObject("PnalVenReporte.SmallImage"), System.Drawing.Image)
        Me.PnalVenReporte.Text = "Reporte"
        '
        'PnalGpoEstadisticas
        '
        Me.PnalGpoEstadisticas.Items.Add(Me.PnalEstVPPeriodo)
        Me.PnalGpoEstadisticas.Name = "PnalGpoEstadisticas"
        Me.PnalGpoEstadisticas.Text = "Estadisticas"
        '
        'PnalEstVPPeriodo
        '
        Me.PnalEstVPPeriodo.Name = "PnalEstVPPeriodo"
        Me.PnalEstVPPeriodo.SmallImage = CType(resources.GetObject("PnalEstVPPeriodo.SmallImage"), System.Drawing.Image)
        Me.PnalEstVPPeriodo.Text = "Ventas por Periodo"
        '
        'TabHerramientas
        '
        Me.TabHerramientas.Groups.Add(Me.HerGpoConfiguracionBD)
        Me.TabHerramientas.Groups.Add(Me.HerGpoConsola)
        Me.TabHerramientas.Groups.Add(Me.HerGpoConfigurarEquipo)
        Me.TabHerramientas.Groups.Add(Me.HerGpoSubirFacturas)
        Me.TabHerramientas.Name = "TabHerramientas"
        Me.TabHerramientas.Text = "Herramientas"
        '
        'HerGpoConfiguracionBD
        '
        Me.HerGpoConfiguracionBD.Items.Add(Me.HerConCAcceso)
        Me.HerGpoConfiguracionBD.Name = "HerGpoConfiguracionBD"
        Me.HerGpoConfiguracionBD.Text = "Configuración BD"
        '
        'HerConCAcceso
        '
        Me.HerConCAcceso.LargeImage = CType(resources.GetObject("HerConCAcceso.LargeImage"), System.Drawing.Image)
        Me.HerConCAcceso.Name = "HerConCAcceso"
        Me.HerConCAcceso.SmallImage = CType(resources.GetObject("HerConCAcceso.SmallImage"), System.Drawing.Image)
        Me.HerConCAcceso.Text = "Configurar Acceso"
        '
        'HerGpoConsola
        '
        Me.HerGpoConsola.Items.Add(Me.HerConVentanas)
        Me.HerGpoConsola.Items.Add(Me.HerConVBDHerramientas)
        Me.HerGpoConsola.Items.Add(Me.HerConVBDEstado)
        Me.HerGpoConsola.Name = "HerGpoConsola"
        Me.HerGpoConsola.Text = "Consola"
        '
        'HerConVentanas
        '
        Me.HerConVentanas.Label = "Ventanas"
        Me.HerConVentanas.Name = "HerConVentanas"
        '
        'HerConVBDHerramientas
        '
        Me.HerConVBDHerramientas.Name = "HerConVBDHerramientas"
        Me.HerConVBDHerramientas.Text = "Ver Barra de Herramientas"
        '
        'HerConVBDEstado
        '
        Me.HerConVBDEstado.Name = "HerConVBDEstado"
        Me.HerConVBDEstado.Text = "Ver Barra de Estado"
        '
        'HerGpoConfigurarEquipo
        '
        Me.HerGpoConfigurarEquipo.Items.Add(Me.HerConSTapiz)
        Me.HerGpoConfigurarEquipo.Items.Add(Me.HerConSColor)
        Me.HerGpoConfigurarEquipo.Items.Add(Me.HerConCEquipo)
        Me.HerGpoConfigurarEquipo.Name = "HerGpoConfigurarEquipo"
        Me.HerGpoConfigurarEquipo.Text = "Configurar Equipo"
        '
        'HerConSTapiz
        '
        Me.HerConSTapiz.Name = "HerConSTapiz"
        Me.HerConSTapiz.SmallImage = CType(resources.GetObject("HerConSTapiz.SmallImage"), System.Drawing.Image)
        Me.HerConSTapiz.Text = "Seleccionar Tapíz"
        '
        'HerConSColor
        '
        Me.HerConSColor.Name = "HerConSColor"
        Me.HerConSColor.SmallImage = CType(resources.GetObject("HerConSColor.SmallImage"), System.Drawing.Image)
        Me.HerConSColor.Text = "Seleccionar color de fondo"
        '
        'HerConCEquipo
        '
        Me.HerConCEquipo.Name = "HerConCEquipo"
        Me.HerConCEquipo.SmallImage = CType(resources.GetObject("HerConCEquipo.SmallImage"), System.Drawing.Image)
        Me.HerConCEquipo.Text = "Configurar Este Equipo"
        '
        'HerGpoSubirFacturas
        '
        Me.HerGpoSubirFacturas.Items.Add(Me.SubirFacurasPUE)
        Me.HerGpoSubirFacturas.Items.Add(Me.SubirFacturasPPD)
        Me.HerGpoSubirFacturas.Items.Add(Me.DescargarFacturasPUEyPPD)
        Me.HerGpoSubirFacturas.Items.Add(Me.DescargarFacturasP)
        Me.HerGpoSubirFacturas.Items.Add(Me.CrearArchivoPFX)
        Me.HerGpoSubirFacturas.Name = "HerGpoSubirFacturas"
        Me.HerGpoSubirFacturas.Text = "Subir/Bajar Facturas"
        '
        'SubirFacurasPUE
        '
        Me.SubirFacurasPUE.Name = "SubirFacurasPUE"
        Me.SubirFacurasPUE.SmallImage = CType(resources.GetObject("SubirFacurasPUE.SmallImage"), System.Drawing.Image)
        Me.SubirFacurasPUE.Text = "Subir Facturas PUE"
        '
        'SubirFacturasPPD
        '
        Me.SubirFacturasPPD.Name = "SubirFacturasPPD"
        Me.SubirFacturasPPD.SmallImage = CType(resources.GetObject("SubirFacturasPPD.SmallImage"), System.Drawing.Image)
        Me.SubirFacturasPPD.Text = "Subir Facturas PPD"
        '
        'DescargarFacturasPUEyPPD
        '
        Me.DescargarFacturasPUEyPPD.Name = "DescargarFacturasPUEyPPD"
        Me.DescargarFacturasPUEyPPD.SmallImage = CType(resources.GetObject("DescargarFacturasPUEyPPD.SmallImage"), System.Drawing.Image)
        Me.DescargarFacturasPUEyPPD.Text = "Descargar Facturas PUE y PPD"
        '
        'DescargarFacturasP
        '
        Me.DescargarFacturasP.Name = "DescargarFacturasP"
        Me.DescargarFacturasP.SmallImage = CType(resources.GetObject("DescargarFacturasP.SmallImage"), System.Drawing.Image)
        Me.DescargarFacturasP.Text = "Descargar Facturas P"
        '
        'CrearArchivoPFX
        '
        Me.CrearArchivoPFX.Name = "CrearArchivoPFX"
        Me.CrearArchivoPFX.SmallImage = CType(resources.GetObject("CrearArchivoPFX.SmallImage"), System.Drawing.Image)
        Me.CrearArchivoPFX.Text = "Crear archivo pfx"
        '
        'TabAyuda
        '
        Me.TabAyuda.Groups.Add(Me.AyuGpoAyudaEnLinea)
        Me.TabAyuda.Groups.Add(Me.AyuGpoAVI)
        Me.TabAyuda.Name = "TabAyuda"
        Me.TabAyuda.Text = "Ayuda"
        '
        'AyuGpoAyudaEnLinea
        '
        Me.AyuGpoAyudaEnLinea.Items.Add(Me.AyuAELAVirtual)
        Me.AyuGpoAyudaEnLinea.Name = "AyuGpoAyudaEnLinea"
        Me.AyuGpoAyudaEnLinea.Text = "Ayuda en Línea"
        '
        'AyuAELAVirtual
        '
        Me.AyuAELAVirtual.Name = "AyuAELAVirtual"
        Me.AyuAELAVirtual.SmallImage = CType(resources.GetObject("AyuAELAVirtual.SmallImage"), System.Drawing.Image)
        Me.AyuAELAVirtual.Text = "Aula Virtual"
        '
        'AyuGpoAVI
        '
        Me.AyuGpoAVI.Items.Add(Me.AyuAVISyraLor)
        Me.AyuGpoAVI.Name = "AyuGpoAVI"
        Me.AyuGpoAVI.Text = "AVI"
        '
        'AyuAVISyraLor
        '
        Me.AyuAVISyraLor.LargeImage = CType(resources.GetObject("AyuAVISyraLor.LargeImage"), System.Drawing.Image)
        Me.AyuAVISyraLor.Name = "AyuAVISyraLor"
        Me.AyuAVISyraLor.SmallImage = CType(resources.GetObject("AyuAVISyraLor.SmallImage"), System.Drawing.Image)
        Me.AyuAVISyraLor.Text = "Soluciones Demo"
        '
        'TabSistema
        '
        Me.TabSistema.Groups.Add(Me.SisGpoSistema)
        Me.TabSistema.Name = "TabSistema"
        Me.TabSistema.Text = "Sistema"
        '
        'SisGpoSistema
        '
        Me.SisGpoSistema.Items.Add(Me.SisSisCSesion)
        Me.SisGpoSistema.Items.Add(Me.SisSisSalir)
        Me.SisGpoSistema.Name = "SisGpoSistema"
        Me.SisGpoSistema.Text = "Sistema"
        '
        'SisSisCSesion
        '
        Me.SisSisCSesion.LargeImage = CType(resources.GetObject("SisSisCSesion.LargeImage"), System.Drawing.Image)
        Me.SisSisCSesion.Name = "SisSisCSesion"
        Me.SisSisCSesion.SmallImage = CType(resources.GetObject("SisSisCSesion.SmallImage"), System.Drawing.Image)
        Me.SisSisCSesion.Text = "Cerrar Sesión"
        '
        'SisSisSalir
        '
        Me.SisSisSalir.LargeImage = CType(resources.GetObject("SisSisSalir.LargeImage"), System.Drawing.Image)
        Me.SisSisSalir.Name = "SisSisSalir"
        Me.SisSisSalir.SmallImage = CType(resources.GetObject("SisSisSalir.SmallImage"), System.Drawing.Image)
        Me.SisSisSalir.Text = "Salir"
        '
        'ofd
        '
        Me.ofd.FileName = "*.jpg"
        '
        'txtDisparaMsg
        '
        Me.txtDisparaMsg.BackColor = System.Drawing.Color.Yellow
        Me.txtDisparaMsg.Enabled = False
        Me.txtDisparaMsg.Location = New System.Drawing.Point(0, 159)
        Me.txtDisparaMsg.Name = "txtDisparaMsg"
        Me.txtDisparaMsg.ReadOnly = True
        Me.txtDisparaMsg.Size = New System.Drawing.Size(19, 20)
        Me.txtDisparaMsg.TabIndex = 9
        Me.txtDisparaMsg.Visible = False
        '
        'VtasFacCFacturaGlobal
        '
        Me.VtasFacCFacturaGlobal.LargeImage = CType(resources.GetObject("VtasFacCFacturaGlobal.LargeImage"), System.Drawing.Image)
        Me.VtasFacCFacturaGlobal.Name = "VtasFacCFacturaGlobal"
        Me.VtasFacCFacturaGlobal.SmallImage = CType(resources.GetObject("VtasFacCFacturaGlobal.SmallImage"), System.Drawing.Image)
        Me.VtasFacCFacturaGlobal.Text = "Cancelar factura global"
        '
        'mdiAVI5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(991, 590)
        Me.Controls.Add(Me.txtDisparaMsg)
        Me.Controls.Add(Me.rbbnMenu)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "mdiAVI5"
        Me.Text = "AVI5.net"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.rbbnMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
