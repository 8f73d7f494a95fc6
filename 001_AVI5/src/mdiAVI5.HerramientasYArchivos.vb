' Handles ribbon menu commands of the main MDI window. Many commands open a child form: they hand
' its user control the session's Server, BaseDeDatos and Almacen, make it an MDI child and show it
' maximized. Two commands open a browser window at a fixed page. Appearance choices are persisted
' with SaveSetting under application AVI5, section CNFG. The invoice commands collect numeric keys
' through InputBox and files through dialogs, then fill a clsLevantaPDFXML object to upload files
' or to read stored files back and write them to a chosen folder. Writing "MCXC" into
' txtDisparaMsg triggers a check of payable and receivable balances, and Ctrl key combinations
' route to other menu handlers.
Option Strict Off
Option Explicit On

Imports System.Security
Imports System.Xml
Imports C1.Win.C1Ribbon
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Net.Mail
Partial Public Class mdiAVI5
    Inherits System.Windows.Forms.Form

#Region "DECLARACION DE VARIABLES"
    ' ########################################################################################
    ' ################################ DECLARACION DE VARIABLES ##############################
    ' ########################################################################################

#End Region

    ''' <summary>
    ''' Fills a general report form for currency types with two procedure and report pairs:
    ''' ProcAlmacenadoA and ReporteA use sp_TiposDeMonedaPorNombre and rpt12alf.rpt, while the N
    ''' pair uses sp_TiposDeMonedaPorNumero and rpt12num.rpt. Unlike the inventory reports, the user
    ''' name is trimmed here.
    ''' </summary>
    Private Sub TerBanReporteDeTdM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TerBanReporteDeTdM.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptGeneralPorClasificacion
            .Text = "Reporte de Tipos de Moneda"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_TiposDeMonedaPorNombre"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_TiposDeMonedaPorNumero"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt12alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt12num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0
            ' All connection, user and report settings are assigned before InitializarControl
            ' runs, so any new property for the control belongs above this call to be in place
            ' when the call is made.
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the embedded browser form in a normal, non-maximized window on a fixed start page. The
    ''' address is written into txtURL before InitializarControl is called.
    ''' </summary>
    Private Sub AyuAVISyraLor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AyuAVISyraLor.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmExploradorWeb
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .txtURL.Text = "http://www.tecnova.example/"
            .InicializarControl()
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the physical inventory verification report with the session's server, database, store
    ''' and user. The order is the same as in the other report handlers: properties first, then
    ''' InitializarControl, then MDI parent and Show.
    ''' </summary>
    Private Sub ProdInvVerificacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdInvVerificacion.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptValidarInventario
            .UcRptInvFisico1.Servidor = Server
            .UcRptInvFisico1.BaseDeDatos = BaseDeDatos
            .UcRptInvFisico1.Almacen = Almacen
            .UcRptInvFisico1.NombreDeUsuario = gNombre
            .UcRptInvFisico1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Applied inventory report. The setup mirrors ProdInvVerificacion_Click, with gNombre passed
    ''' untrimmed.
    ''' </summary>
    Private Sub ProdInvReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdInvReporte.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmRptInventarioAplicado
            .UcRptInvAplicado1.Servidor = Server
            .UcRptInvAplicado1.BaseDeDatos = BaseDeDatos
            .UcRptInvAplicado1.Almacen = Almacen
            .UcRptInvAplicado1.NombreDeUsuario = gNombre
            .UcRptInvAplicado1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ' Captura del evento MinimizedChanged del control: rbbnMenu
    Private Sub rbbnMenu_MinimizedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbbnMenu.MinimizedChanged
        Me.Cursor = Cursors.WaitCursor
        ' Each time the user collapses or expands the ribbon, its minimized state is stored
        ' through the VB settings store as the text "True" or "False" under AVI5, CNFG, rbbn.
        Call SaveSetting("AVI5", "CNFG", "rbbn", CStr(rbbnMenu.Minimized))
        Me.Cursor = Cursors.Default
    End Sub
    ' Abre una ventana para establecer una imagen como papel tapiz de fondo del sistema
    Private Sub HerConSTapiz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HerConSTapiz.Click
        Dim Respuesta As DialogResult

        ' ofd is a dialog held at form level, so its last FileName is kept between calls.
        Respuesta = ofd.ShowDialog

        If Respuesta = DialogResult.OK Then
            Try
                ' The path is saved only once the image has loaded. If the file cannot be loaded,
                ' the setting and the current background stay as they were.
                Me.BackgroundImage = Bitmap.FromFile(ofd.FileName)
                Call SaveSetting("AVI5", "CNFG", "PapelTapiz", ofd.FileName)
                ' Zoom scales the image to the client area while keeping its aspect ratio.
                Me.BackgroundImageLayout = ImageLayout.Zoom
            Catch ex As Exception
                MsgBox("No se pudo cargar la imagen " & ofd.FileName & ".", MsgBoxStyle.Exclamation, "PAPEL TAPIZ")
            End Try
        End If
    End Sub
    ' Abre una ventana para seleccionar el color de fondo del sistema
    Private Sub HerConSColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HerConSColor.Click
        Dim objChild As Control
        Dim objColor As New ColorDialog

        ' AllowFullOpen False disables the custom color section, so only the basic palette can be
        ' chosen. ShowHelp adds the dialog's Help button.
        objColor.AllowFullOpen = False
        objColor.ShowHelp = True

        ' Cancel leaves the colors and the stored setting untouched.
        If Not (objColor.ShowDialog() = DialogResult.OK) Then Exit Sub

        ' The visible background of an MDI form is its MdiClient child, so changing Me.BackColor
        ' alone would not recolor the work area. The loop below finds that child.
        Me.BackColor = objColor.Color
        For Each objChild In Me.Controls
            ' The cast throws InvalidCastException for every control that is not an MdiClient, and
            ' the empty Catch skips it, so only the MdiClient is recolored. The form-level ctlMDI
            ' keeps the last MdiClient found.
            Try
                ctlMDI = CType(objChild, MdiClient)
                ctlMDI.BackColor = objColor.Color
            Catch oEX As InvalidCastException

            End Try
        Next
        ' Al finalizar, almacenamos el valor del color seleccionado como el del predeterminado del sistema
        Call SaveSetting("AVI5", "CNFG", "ColorFondo", CStr(objColor.Color.ToArgb))
    End Sub
    ' Ejecuta el formulario de Colonias
    Private Sub TerColCatalogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the neighborhoods catalog. Its control receives only the server before
        ' InitializarControl.
        Me.Cursor = Cursors.WaitCursor

        With New frmColonias
            .UcColonias1.Servidor = Server
            .UcColonias1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TerCliReportes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerCliReportes.Click
    End Sub

    ' Abre el formulario de Reporte para imprimir los cobros diarios del día
    Public Sub TerCliCPCDiaria_Click( _
      ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerCliCPCDiaria.Click
        ' Opens the daily receivables report. Server, database and the global gFacturacionDePrueba
        ' flag are set on the control before MdiParent and Show.
        Me.Cursor = Cursors.WaitCursor
        'Cargamos nuestro formulario MDI dependiente Despliegue de Informe solicitado
        With New frmCXCDiaria
            .UcCXCDiaria1.Servidor = Server
            .UcCXCDiaria1.BaseDeDatos = BaseDeDatos
            .UcCXCDiaria1.FacturacionDePrueba = gFacturacionDePrueba
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ' ############################################
    ' Mostrar mensajes al Usuario
    ' ############################################
    Private Sub txtDisparaMsg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDisparaMsg.TextChanged
        ' Acts only when the trimmed text is exactly "MCXC". Any other text, including the partial
        ' text typed on the way to it, returns without querying.
        Dim mMsg As String = txtDisparaMsg.Text.Trim
        Dim mPorPagarRetrazado As Decimal = 0
        Dim mAPagarHoy As Decimal = 0
        Dim mPorPagarFuturo As Decimal = 0
        Dim nPorCobrarRetrazado As Decimal = 0
        Dim nACobrarHoy As Decimal = 0
        Dim nPorCobrarFuturo As Decimal = 0
        Dim dtsEstadoDeCuentaCXP As DataSet = Nothing
        Dim dtsEstadoDeCuentaCXC As DataSet = Nothing

        If mMsg = "MCXC" Then
            ' ====================================================================
            '	Verifica el calculo del estado de cuenta de los Proveedores
            ' ====================================================================
                dtsEstadoDeCuentaCXP = oMantCXP.ConsultaAdeudosRHF(BaseDeDatos, _
                Server, _
               Format(Now, "yyyy-MM-dd"))
                ' Only the first row of ResumenCXP is read. A column whose value is not numeric,
                ' such as DBNull, leaves its total at 0 instead of throwing in CDec; an empty
                ' table leaves all three at 0.
                With dtsEstadoDeCuentaCXP
                If .Tables("ResumenCXP").Rows.Count > 0 Then
                    If IsNumeric(.Tables("ResumenCXP").Rows(0)("TotalPorPagarRetrazado")) Then mPorPagarRetrazado = CDec(.Tables("ResumenCXP").Rows(0)("TotalPorPagarRetrazado"))
                    If IsNumeric(.Tables("ResumenCXP").Rows(0)("TotalAPagarHoy")) Then mAPagarHoy = CDec(.Tables("ResumenCXP").Rows(0)("TotalAPagarHoy"))
                    If IsNumeric(.Tables("ResumenCXP").Rows(0)("TotalPorPagarFuturo")) Then mPorPagarFuturo = CDec(.Tables("ResumenCXP").Rows(0)("TotalPorPagarFuturo"))
                End If
            End With
            ' The payables dataset reference is dropped once its three totals have been copied
            ' into locals.
            dtsEstadoDeCuentaCXP = Nothing
            ' ====================================================================
            '	Verifica el calculo del estado de cuenta de los Clientes
            ' ====================================================================
                dtsEstadoDeCuentaCXC = oMantCXC.ConsultaCobranzaRHF(BaseDeDatos, _
                Server, _
                Format(Now, "yyyy-MM-dd"))
            With dtsEstadoDeCuentaCXC
                ' The receivables summary table is Resumen, yet its columns carry the same
                ' TotalPorPagar and TotalAPagar names as the payables table. The values land in
                ' the n-prefixed Cobrar locals.
                If .Tables("Resumen").Rows.Count > 0 Then
                    If IsNumeric(.Tables("Resumen").Rows(0)("TotalPorPagarRetrazado")) Then nPorCobrarRetrazado = CDec(.Tables("Resumen").Rows(0)("TotalPorPagarRetrazado"))
                    If IsNumeric(.Tables("Resumen").Rows(0)("TotalAPagarHoy")) Then nACobrarHoy = CDec(.Tables("Resumen").Rows(0)("TotalAPagarHoy"))
                    If IsNumeric(.Tables("Resumen").Rows(0)("TotalPorPagarFuturo")) Then nPorCobrarFuturo = CDec(.Tables("Resumen").Rows(0)("TotalPorPagarFuturo"))
                End If
            End With
            ' ====================================================================
            '	Avisar a los Usuarios si hay saldos por pagar o por cobrar
            ' ====================================================================
            If mPorPagarRetrazado > 0 Or mAPagarHoy > 0 Or mPorPagarFuturo > 0 Or _
               nPorCobrarRetrazado > 0 Or nACobrarHoy > 0 Or nPorCobrarFuturo > 0 Then
                ' The modal message opens when any of the six totals is positive. For example, an
                ' overdue payable of 1500 with every other value 0 or non-numeric still opens it,
                ' passing 1500 and five zeros. ShowDialog(Me) makes the main window its owner and
                ' blocks until the message closes.
                With New frmMensaje
                    .SaldoPorPagarR = mPorPagarRetrazado
                    .SaldoPorPagarH = mAPagarHoy
                    .SaldoPorPagarF = mPorPagarFuturo
                    .SaldoPorCobrarR = nPorCobrarRetrazado
                    .SaldoPorCobrarH = nACobrarHoy
                    .SaldoPorCobrarF = nPorCobrarFuturo
                    .ShowDialog(Me)
                End With
            End If
        End If
    End Sub
    ' ############################################
    ' Invoca al formulario Chequado de Ventas
    Private Sub VtasFacRevisarVentas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasFacRevisarVentas.Click
        ' Sales review form. Server, database and store are set, with no user name, before
        ' InitializarControl.
        Me.Cursor = Cursors.WaitCursor
        With New frmRevisarVentas
            .UcRevisionDeVentas1.Servidor = Server
            .UcRevisionDeVentas1.BaseDeDatos = BaseDeDatos
            .UcRevisionDeVentas1.Almacen = Almacen
            .UcRevisionDeVentas1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same browser setup as AyuAVISyraLor_Click, pointed at a different fixed page.
    ''' </summary>
    Private Sub TerBanSPEI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerBanSPEI.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmExploradorWeb
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .txtURL.Text = "http://www.banxico.org.mx/cep/"
            .InicializarControl()
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mdiAVI5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyData holds the key plus every modifier, so only Ctrl with the letter matches;
        ' Ctrl+Shift+A, for instance, falls through all branches. Each shortcut calls its menu
        ' handler directly, passing along this event's sender and arguments.
        If e.KeyData = (Keys.Control Or Keys.A) Then
            VtasVtasACaja_Click(sender, e)
        ElseIf e.KeyData = (Keys.Control Or Keys.C) Then
            VtasCotCotizar_Click(sender, e)
        ElseIf e.KeyData = (Keys.Control Or Keys.O) Then
            VtasVtasOCaja_Click(sender, e)
        ElseIf e.KeyData = (Keys.Control Or Keys.P) Then
            ProdProdCatalogo_Click(sender, e)
        End If
    End Sub

    Private Sub SubirFacurasPUE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubirFacurasPUE.Click

        ' This local Almacen hides the form-level Almacen, so the store typed below, not the
        ' session's store, goes to the upload.
        Dim Almacen As Integer = 0
        Dim Caja As Integer = 0
        Dim Operacion As Long = 0
        Dim pNombrePDF As String = Nothing
        Dim pArchivoPDF As String = Nothing
        Dim pNombreXML As String = Nothing
        Dim pArchivoXML As String = Nothing
        Dim pNombreCXML As String = Nothing
        Dim pArchivoCXML As String = Nothing
        Dim pDialogo As OpenFileDialog

        Try
            ' With Option Strict Off, the InputBox text converts implicitly. Text that is not a
            ' number throws, the empty Catch swallows the exception, and Almacen stays 0, which
            ' the next check rejects. For example, "7" gives 7, while "abc" gives 0 and the denial
            ' message.
            Almacen = InputBox("Especifica el numero de ALMACEN.", "ALMACEN", "0")
        Catch ex As Exception

        End Try
        If Almacen = 0 Then
            MsgBox("No ha especificado un Almacen valido.", MsgBoxStyle.Exclamation, "ACCESO DENEGADO")
            Exit Sub
        End If
        Try
            Caja = InputBox("Especifica el numero de CAJA.", "CAJA", "0")
        Catch ex As Exception

        End Try
        If Caja = 0 Then
            MsgBox("No ha especificado un numero de CAJA valido.", MsgBoxStyle.Exclamation, "ACCESO DENEGADO")
            Exit Sub
        End If
        Try
            ' Operacion is a Long, so it accepts numbers beyond the Integer range. As with store
            ' and register, a failed conversion leaves 0 and is rejected.
            Operacion = InputBox("Especifica el numero de OPERACION.", "OPERACION", "0")
        Catch ex As Exception

        End Try
        If Operacion = 0 Then
            MsgBox("No ha especificado un numero de OPERACION valido.", MsgBoxStyle.Exclamation, "ACCESO DENEGADO")
            Exit Sub
        End If
        ' ================================================================
        '	Obtenemos el documento si es que lo hay
        ' ================================================================
        pDialogo = New OpenFileDialog
        pDialogo.Filter = "Archivos de Texto (*.pdf)|*.pdf"
        pDialogo.Title = "Seleccionar archivo PDF"
        pDialogo.ShowDialog()
        ' Both files are optional. A canceled dialog leaves FileName empty, so the name and path
        ' stay Nothing and are passed that way. SafeFileName is the name without its folder, and
        ' FileName is the full path.
        If pDialogo.FileName <> "" Then
            pNombrePDF = pDialogo.SafeFileName
            pArchivoPDF = pDialogo.FileName
        End If
        ' FileName is cleared before the XML dialog. Otherwise, canceling that dialog would leave
        ' the PDF path in FileName, and the PDF would be sent as the XML file.
        pDialogo.FileName = ""
        pDialogo.Filter = "Archivos de Texto (*.xml)|*.xml"
        pDialogo.Title = "Seleccionar archivo XML"
        pDialogo.ShowDialog()
        If pDialogo.FileName <> "" Then
            pNombreXML = pDialogo.SafeFileName
            pArchivoXML = pDialogo.FileName
        End If
        ' ================================================================
        '	Guardamos en el servidor
        ' ================================================================
        Call EnviarFacturasPUEAlServidor(BaseDeDatos, Server, Almacen, Caja, Operacion, pNombrePDF, pArchivoPDF, pNombreXML, pArchivoXML, pNombreCXML, pArchivoCXML)

    End Sub
    ' ======================================================================
    '	En esta función enviamos al Servidor el documento PDF que corresponde a los documentos Timbrados con PUE
    ' ======================================================================
    Private Sub EnviarFacturasPUEAlServidor(ByVal pBaseDeDatos As String, ByVal pServidor As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal pNombrePDF As String, ByVal pArchivoPDF As String, ByVal pNombreXML As String, ByVal pArchivoXML As String, ByVal pNombreCXML As String, ByVal pArchivoCXML As String)

        ' Fills an upload object with the sale's keys (store, register, operation) and the chosen
        ' names and full paths. Actualizar = True is assigned last, after every key and file
        ' property, so new properties belong above it.
        With New clsLevantaPDFXML.clsLevantaPDFyXML
            .BaseDeDatos = pBaseDeDatos
            .Servidor = pServidor
            .Almacen = Almacen
            .Caja = Caja
            .Operacion = Operacion
            .NombrePDF = pNombrePDF
            .ArchivoPDF = pArchivoPDF
            .NombreXML = pNombreXML
            .ArchivoXML = pArchivoXML
            .NombreCXML = pNombreCXML
            .ArchivoCXML = pArchivoCXML
            .Actualizar = True
        End With
    End Sub
    ' ======================================================================
    '	En esta función enviamos al Servidor el documento PDF que corresponde a los documentos Timbrados con PPD con Complemento
    ' ======================================================================
    Private Sub SubirFacturasPPD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubirFacturasPPD.Click
        Dim Credito As Object = Nothing
        Dim NumeroDeAbono As Integer = 0
        Dim pNombrePDF As String = ""
        Dim pArchivoPDF As String = ""
        Dim pNombreXML As String = ""
        Dim pArchivoXML As String = ""
        Dim pNombreCXML As String = ""
        Dim pArchivoCXML As String = ""

        ' Credito is an Object, so the zero test and the later CInt go through late-bound
        ' conversion. Cancel returns an empty string, which fails IsNumeric and is rejected.
        Credito = InputBox("Especifica el numero de credito.", "CREDITO", "0")
        ' The entry is accepted only if the text is numeric and not zero. For example, "45"
        ' passes, while "abc" and "0" show the same denial.
        If IsNumeric(Credito) Then
            If Credito = 0 Then
                MsgBox("No ha especificado un credito valido.", MsgBoxStyle.Exclamation, "ACCESO DENEGADO")
                Exit Sub
            End If
        Else
            MsgBox("No ha especificado un credito valido.", MsgBoxStyle.Exclamation, "ACCESO DENEGADO")
            Exit Sub
        End If
        Try
            ' NumeroDeAbono follows the same pattern as the sale keys: a failed conversion leaves
            ' 0, which is rejected.
            NumeroDeAbono = InputBox("Especifica el NUMERO DE ABONO.", "NUMERO DE ABONO", "0")
        Catch ex As Exception

        End Try
        If NumeroDeAbono = 0 Then
            MsgBox("No ha especificado un NUMERO DE ABONO valido.", MsgBoxStyle.Exclamation, "ACCESO DENEGADO")
            Exit Sub
        End If
        ' ================================================================
        '	Obtenemos el documento si es que lo hay
        ' ================================================================
        Dim pDialogo As New OpenFileDialog()
        pDialogo.Filter = "Archivos de Texto (*.pdf)|*.pdf"
        pDialogo.Title = "Seleccionar archivo PDF"
        pDialogo.ShowDialog()
        ' Here, unchosen files stay as empty strings, not Nothing as in the PUE upload.
        If pDialogo.FileName <> "" Then
            pNombrePDF = pDialogo.SafeFileName
            pArchivoPDF = pDialogo.FileName
        End If
        ' Cleared for the same reason as in the PUE upload, so that a canceled XML dialog does not
        ' reuse the PDF path.
        pDialogo.FileName = ""
        pDialogo.Filter = "Archivos de Texto (*.xml)|*.xml"
        pDialogo.Title = "Seleccionar archivo XML"
        pDialogo.ShowDialog()
        If pDialogo.FileName <> "" Then
            pNombreXML = pDialogo.SafeFileName
            pArchivoXML = pDialogo.FileName
        End If
        ' ================================================================
        '	Guardamos en el servidor
        ' ================================================================
        Call EnviarFacturasPPDAlServidor(BaseDeDatos, Server, CInt(Credito), NumeroDeAbono, pNombrePDF, pArchivoPDF, pNombreXML, pArchivoXML, pNombreCXML, pArchivoCXML)

    End Sub
    ' ======================================================================
    '	En esta función enviamos al Servidor el documento PDF que corresponde a los documentos Timbrados con PPD con Complemento
    ' ======================================================================
    Private Sub EnviarFacturasPPDAlServidor(ByVal pBaseDeDatos As String, ByVal pServidor As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal pNombrePDF As String, ByVal pArchivoPDF As String, ByVal pNombreXML As String, ByVal pArchivoXML As String, ByVal pNombreCXML As String, ByVal pArchivoCXML As String)

        ' Same fill order as the PUE upload, but keyed by credit and payment number. Credito
        ' arrives already converted by CInt, which rounds, so entering 12.6 is stored under 13.
        With New clsLevantaPDFXML.clsLevantaPDFyXMLPPD
            .BaseDeDatos = pBaseDeDatos
            .Servidor = pServidor
            .Credito = Credito
            .NumeroDeAbono = NumeroDeAbono
            .NombrePDF = pNombrePDF
            .ArchivoPDF = pArchivoPDF
            .NombreXML = pNombreXML
            .ArchivoXML = pArchivoXML
            .NombreCXML = pNombreCXML
            .ArchivoCXML = pArchivoCXML
            .Actualizar = True
        End With
    End Sub
    ' ======================================================================
    '	Descarga a una carpeta los archivos de la factura de una venta (PUE y PPD)
    ' ======================================================================
    Private Sub DescargarFacturasPUEyPPD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescargarFacturasPUEyPPD.Click
        ' Asks for store, register and operation in that order and stops at the first rejected
        ' value. Valores(0), (1) and (2) map to Almacen, Caja and Operacion in the initializer.
        Dim Valores() As Long = PideValores({"Especifica el numero de ALMACEN.", "ALMACEN", "No ha especificado un Almacen valido."}, {"Especifica el numero de CAJA.", "CAJA", "No ha especificado un numero de CAJA valido."},
                                            {"Especifica el numero de OPERACION.", "OPERACION", "No ha especificado un numero de OPERACION valido."})
        If Valores Is Nothing Then Exit Sub
        ' The object initializer sets only the keys, and GuardaArchivos then reads the object's
        ' Archivos table. Nothing here sets Actualizar.
        Call GuardaArchivos(New clsLevantaPDFXML.clsLevantaPDFyXML With {.BaseDeDatos = BaseDeDatos, .Servidor = Server, .Almacen = Valores(0), .Caja = Valores(1), .Operacion = Valores(2)}, "No hay archivos de la factura de esa venta.")
    End Sub
    ' ======================================================================
    '	Descarga a una carpeta los archivos del complemento de pago de un abono (P)
    ' ======================================================================
    Private Sub DescargarFacturasP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescargarFacturasP.Click
        ' Same flow for a payment complement: the credit comes first, then the payment number,
        ' mapped to Credito and NumeroDeAbono.
        Dim Valores() As Long = PideValores({"Especifica el numero de credito.", "CREDITO", "No ha especificado un credito valido."}, {"Especifica el NUMERO DE ABONO.", "NUMERO DE ABONO", "No ha especificado un NUMERO DE ABONO valido."})
        If Valores Is Nothing Then Exit Sub
        Call GuardaArchivos(New clsLevantaPDFXML.clsLevantaPDFyXMLPPD With {.BaseDeDatos = BaseDeDatos, .Servidor = Server, .Credito = Valores(0), .NumeroDeAbono = Valores(1)}, "No hay archivos del complemento de pago de ese abono.")
    End Sub
    ' Pide cada valor {texto, titulo, mensaje} con InputBox como las subidas; uno que no es un numero
    ' distinto de 0 se rechaza con su mensaje y regresa Nothing.
    Private Function PideValores(ByVal ParamArray Preguntas()() As String) As Long()
        ' Values are collected in the order the questions are passed. For example, answers 2, 1
        ' and 450 return {2, 1, 450}.
        Dim Valores As New List(Of Long)
        For Each Pregunta In Preguntas
            Dim Valor As Long = 0
            Try
                ' Pregunta(0) is the prompt and Pregunta(1) the title. A conversion failure is
                ' swallowed and leaves Valor at 0.
                Valor = InputBox(Pregunta(0), Pregunta(1), "0")
            Catch ex As Exception

            End Try
            If Valor = 0 Then
                MsgBox(Pregunta(2), MsgBoxStyle.Exclamation, "ACCESO DENEGADO")
                ' Returning Nothing instead of a partial array tells the caller to stop, and no
                ' later question is asked.
                Return Nothing
            End If
            Valores.Add(Valor)
        Next
        Return Valores.ToArray
    End Function
    ' Escribe los archivos guardados en la carpeta que se elija, cada uno con su nombre.
    Private Sub GuardaArchivos(ByVal Factura As clsLevantaPDFXML.clsArchivosBase, ByVal SinArchivos As String)
        ' The rows are read from a Nombre column holding the file name and an Archivo column
        ' holding the file contents.
        Dim Archivos As DataTable = Factura.Archivos
        ' With no rows, the folder dialog is never shown.
        If Archivos.Rows.Count = 0 Then
            MsgBox(SinArchivos, MsgBoxStyle.Exclamation, "SIN ARCHIVOS")
            Exit Sub
        End If
        Using pDialogo As New FolderBrowserDialog With {.Description = "Seleccionar carpeta para los archivos"}
            ' Canceling the folder choice writes nothing.
            If pDialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
            For Each Archivo As DataRow In Archivos.Rows
                ' The stored name is trimmed before being joined to the folder. WriteAllBytes
                ' replaces any existing file of that name, so when two rows share a name, only the
                ' last one remains. Under Option Strict Off, the Archivo value reaches
                ' WriteAllBytes as a byte array through late-bound conversion.
                IO.File.WriteAllBytes(IO.Path.Combine(pDialogo.SelectedPath, Archivo("Nombre").ToString.Trim), Archivo("Archivo"))
            Next
        End Using
    End Sub
    ' ======================================================================
    '	Crea el archivo pfx del almacen con su certificado y su llave privada del SAT (CSD)
    ' ======================================================================
    Private Sub CrearArchivoPFX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrearArchivoPFX.Click
        Dim pArchivoCER As String = ""
        Dim pArchivoKEY As String = ""
        Dim pPassword As String = ""
        Dim pDialogo As New OpenFileDialog

        ' Certificate and key are chosen in two passes of one dialog. FileName is cleared in
        ' between, so canceling the key dialog cannot reuse the certificate path.
        pDialogo.Filter = "Certificado (*.cer)|*.cer"
        pDialogo.Title = "Seleccionar certificado (.cer)"
        pDialogo.ShowDialog()
        pArchivoCER = pDialogo.FileName
        pDialogo.FileName = ""
        pDialogo.Filter = "Llave privada (*.key)|*.key"
        pDialogo.Title = "Seleccionar llave privada (.key)"
        pDialogo.ShowDialog()
        pArchivoKEY = pDialogo.FileName
        ' Both files are required; if either dialog is canceled, the handler ends.
        If pArchivoCER = "" Or pArchivoKEY = "" Then
            MsgBox("No ha especificado el certificado y la llave privada.", MsgBoxStyle.Exclamation, "ARCHIVO PFX")
            Exit Sub
        End If
        ' The password is passed as typed, with no check for an empty entry.
        pPassword = InputBox("Especifica la contraseña de la llave privada.", "CONTRASEÑA", "")
        ' ================================================================
        '	Se escribe junto al programa y el almacen guarda su noCertificado y la contraseña
        ' ================================================================
        Try
            ' CreaPFX uses the session's form-level Almacen, not a typed store. Its returned text
            ' is appended to the success message, and any exception it throws is shown with its
            ' message instead.
            MsgBox("Se creó el archivo " & clsAVI5.clsCFDI.CreaPFX(Server, BaseDeDatos, Almacen, pArchivoCER, pArchivoKEY, pPassword), MsgBoxStyle.Information, "ARCHIVO PFX")
        Catch ex As Exception
            MsgBox("No se creó el archivo pfx. " & ex.Message, MsgBoxStyle.Exclamation, "ARCHIVO PFX")
        End Try
    End Sub
    ' Ejecuta el formulario de Pagos Diarios por proveedor
    Public Sub TerProCPPDiaria_Click( _
      ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerProCPPDiaria.Click
        ' Daily payments by supplier. Unlike the report handlers above, MdiParent is set first,
        ' and the control gets only server and database, with no InitializarControl call before
        ' Show.
        Me.Cursor = Cursors.WaitCursor
        'Cargamos nuestro formulario MDI dependiente Despliegue de Informe solicitado
        With New frmPagosDiarios
            .MdiParent = Me
            .UcCXPDiaria1.Servidor = Server
            .UcCXPDiaria1.BaseDeDatos = BaseDeDatos
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ' ============================================================================
    ' Imprime el Estado de Cuenta del Cliente
    Private Sub TerCliEDCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerCliEDCuenta.Click
        ' Customer account statement form, set up the same way as the daily payments form, with
        ' server and database only.
        Me.Cursor = Cursors.WaitCursor
        'Cargamos nuestro formulario MDI dependiente Estado de Cuenta del Cliente
        With New frmEstadoDeCuenta
            .MdiParent = Me
            .UcEstadoDeCuenta1.Servidor = Server
            .UcEstadoDeCuenta1.BaseDeDatos = BaseDeDatos
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ProdProdPaginaWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdProdPaginaWeb.Click
        ' Opens only when the web page service flag is on and the suspended flag is off. Both
        ' flags are still handed to the control, along with the FTP port, user and password.
        If gServicioPaginaWeb And Not gServicioWebSuspendido Then
            Me.Cursor = Cursors.WaitCursor
            With New frmPaginaWeb
                .MdiParent = Me
                .UcPaginaWeb1.Servidor = Server
                .UcPaginaWeb1.BaseDeDatos = BaseDeDatos
                .UcPaginaWeb1.Almacen = Almacen
                .UcPaginaWeb1.Usuario = gUsuario
                .UcPaginaWeb1.ServicioPaginaWeb = gServicioPaginaWeb
                .UcPaginaWeb1.ServicioWebSuspendido = gServicioWebSuspendido
                .UcPaginaWeb1.PuertoFTPWeb = gPuertoFTPWeb
                .UcPaginaWeb1.UsuarioFTPWeb = gUsuarioFTPWeb
                .UcPaginaWeb1.PasswordFTPWeb = gPasswordFTPWeb
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
            Me.Cursor = Cursors.Default
        Else
            ' Whether the service is not contracted or is suspended, the same message is shown.
            MsgBox("No cuenta con el servicio de Página Web contratado. Si lo requiere comuniquese con Tecnova.", MsgBoxStyle.Exclamation, "SERVICIO NO CONTRATADO")
        End If
    End Sub
End Class
