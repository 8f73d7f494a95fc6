' Declares the form's controls, mostly ribbon buttons from the C1 ribbon library plus a combo box,
' check boxes, groups, a label, a status-strip label, an open-file dialog and a text box, together
' with three private state fields. Declaring each control WithEvents lets event procedures attach
' to it through Handles clauses, and Friend access lets other code in the same assembly reach
' every control directly. The DesignerGenerated attribute marks the class as maintained by the
' Windows Forms designer, so these declarations are normally kept in step with the designer rather
' than edited by hand.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class mdiAVI5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container the Windows Forms designer uses to track non-visual components so they can be
    ''' disposed with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, reassigning any of these fields detaches Handles-bound procedures from the
    ''' old instance and attaches them to the new one, so setting a field to Nothing silently stops
    ''' its events.
    ''' </summary>
    Friend WithEvents TerBanReporteDeBancos As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents PnalEmpCatalogo As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents PnalEmpCDIngreso As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents PnalVenReporte As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents PnalEstVPPeriodo As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents HerConCAcceso As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents HerConVentanas As C1.Win.C1Ribbon.RibbonComboBox
    Friend WithEvents HerConVBDHerramientas As C1.Win.C1Ribbon.RibbonCheckBox
    Friend WithEvents HerConVBDEstado As C1.Win.C1Ribbon.RibbonCheckBox
    Friend WithEvents HerConSTapiz As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents HerConCEquipo As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents AyuAELAVirtual As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents AyuAVISyraLor As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents SisSisCSesion As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents SisSisSalir As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents LblMensaje As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProdGrpoPGenerales As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents ProdPGListasDePrecios As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents ProdAjuLDP As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents ProdPGImpuestos As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents AlmConfParamGenerales As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents VtasVtasCancelarVentas As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents AlmRepAlmacenes As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents VtasVtasReimprimirVentas As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents VtasFacFGlobal As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents VtasVtasBorraInformacion As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents VtasFacCReimpFactura As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents ProdAjuIDExcel As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents TerBanReporteDeTdM As C1.Win.C1Ribbon.RibbonButton
    ''' <summary>
    ''' Being WithEvents as well, the dialog's events such as FileOk can be handled with Handles
    ''' clauses like the ribbon controls.
    ''' </summary>
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents HerConSColor As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents TerCliCPCDiaria As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents txtDisparaMsg As System.Windows.Forms.TextBox
    Friend WithEvents VtasFacRevisarVentas As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents TerBanSPEI As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents HerGpoSubirFacturas As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents SubirFacurasPUE As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents SubirFacturasPPD As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents TerProCPPDiaria As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents ProdProdPaginaWeb As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents DescargarFacturasPUEyPPD As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents DescargarFacturasP As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents VtasFacCMFactura As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents CrearArchivoPFX As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents VtasFacCFacturaGlobal As C1.Win.C1Ribbon.RibbonButton

    ''' <summary>
    ''' Starts as False, the default value VB gives Boolean fields.
    ''' </summary>
    Private Autentificando As Boolean
    ''' <summary>
    ''' Holds Nothing until assigned, so any use must first store an MdiClient instance here.
    ''' </summary>
    Private ctlMDI As System.Windows.Forms.MdiClient
    ''' <summary>
    ''' Starts at 0, the default value for Integer fields.
    ''' </summary>
    Private m_ChildFormNumber As Integer
End Class
