' Menu click handlers for the main MDI window, each opening a maintenance, catalogue, report or
' configuration window inside this form. Most follow one sequence: switch to the wait cursor, give
' the child's user control the session's server, database, user name and often the warehouse from
' this form's fields, call InicializarControl, then set MdiParent and show the window non-modally
' before restoring the cursor. frmCatalogoGenerico is instead pointed at a table or view by name.
' The access-configuration handler differs: depending on a config file and a validation result, it
' shows a dialog, deletes the file or ends the application. Logging out closes all child windows
' and then calls IniciarPrograma.
Imports System.IO

Partial Public Class mdiAVI5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the generic catalogue on table AVI046TAL with its buttons shown. Because the form is
    ''' created with New, each click adds another independent window, so several copies can be open
    ''' at once.
    ''' </summary>
    Private Sub AlmCatTallas_Click(sender As Object, e As EventArgs) Handles AlmCatTallas.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmCatalogoGenerico()
            .SRV = Server
            .BDD = BaseDeDatos
            .Tabla = "AVI046TAL"
            .MostrarBotones = True
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AlmCajMembretes_Click(sender As Object, e As EventArgs) Handles AlmCajMembretes.Click
        Me.Cursor = Cursors.WaitCursor
        ' Unlike the New-based handlers, this one goes through AVI5.frmMantMembretes, so every
        ' click reconfigures and shows whatever object that member returns. Throughout this file
        ' the connection and user values are assigned before InicializarControl, so keep new
        ' properties above that call.
        With AVI5.frmMantMembretes
            .UcMembretes1.Servidor = Server
            .UcMembretes1.BaseDeDatos = BaseDeDatos
            .UcMembretes1.NombreDeUsuario = gNombre
            .UcMembretes1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .Show()
            Me.Cursor = Cursors.Default
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AlmCajLeyendas_Click(sender As Object, e As EventArgs) Handles AlmCajLeyendas.Click
        Me.Cursor = Cursors.WaitCursor
        ' Same pattern as the letterhead window, but this form is referenced without the AVI5
        ' qualifier.
        With frmMantLeyendas
            .UcLeyendas1.Servidor = Server
            .UcLeyendas1.BaseDeDatos = BaseDeDatos
            .UcLeyendas1.NombreDeUsuario = gNombre
            .UcLeyendas1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AlmCajCajas_Click(sender As Object, e As EventArgs) Handles AlmCajCajas.Click
        ' MsgBox is modal and offers only an OK button, so the cashbox window opens after any
        ' dismissal. It is shown before the wait cursor is set, so the normal pointer is visible
        ' while the user reads it.
        MsgBox("Advertencia. Para realizar cambios en esta ventana, asegurese de que ninguna caja esté utilizando el sistema.", vbCritical, "ADVERTENCIA.")
        Me.Cursor = Cursors.WaitCursor
        With AVI5.frmMantCajas
            ' Of the three cashbox-menu windows in this file, only this one also receives the
            ' warehouse.
            .UcCajas1.Almacen = Almacen
            .UcCajas1.Servidor = Server
            .UcCajas1.BaseDeDatos = BaseDeDatos
            .UcCajas1.NombreDeUsuario = gNombre
            .UcCajas1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Chooses how to present the access configuration, based first on whether avicnfg.cfg exists
    ''' in the startup folder and then on the number PPPVDOP returns.
    ''' </summary>
    Private Sub HerConCAcceso_Click(sender As Object, e As EventArgs) Handles HerConCAcceso.Click
        Me.Cursor = Cursors.WaitCursor
        Dim Validacion As Integer = 0
        If File.Exists(Application.StartupPath & "\avicnfg.cfg") Then
            ' The return value selects the branch: 0 shows the setup as a topmost child window, 1
            ' and 2 both delete the config file, and 3 shows the setup modally and then ends the
            ' program. Any other value does nothing beyond restoring the cursor.
            Validacion = AVI5.PPPVDOP()
            If Validacion = 0 Then
                With AVI5.frmConfAcceso
                    ' The seven access values come from this form's fields, and LICDEF is forced
                    ' to True. All of them are set before MuestraLaInformacionRecopilada is
                    ' called.
                    .UcConfiguraAcceso1.NDP = NDP
                    .UcConfiguraAcceso1.SRV = SRV
                    .UcConfiguraAcceso1.INS = INS
                    .UcConfiguraAcceso1.PTO = PTO
                    .UcConfiguraAcceso1.BDD = BDD
                    .UcConfiguraAcceso1.TDA = TDA
                    .UcConfiguraAcceso1.FL = FL
                    .UcConfiguraAcceso1.LICDEF = True
                    .UcConfiguraAcceso1.MuestraLaInformacionRecopilada()
                    .MdiParent = Me
                    .WindowState = FormWindowState.Normal
                    ' TopMost keeps this child above windows that are not topmost while it stays
                    ' open.
                    .TopMost = True
                    .Show()
                End With
            ElseIf Validacion = 1 Then
                ' Once the file is removed, the next click on this menu item takes the Else branch
                ' below, with no file present.
                File.Delete(System.Windows.Forms.Application.StartupPath & "\avicnfg.cfg")
            ElseIf Validacion = 2 Then
                File.Delete(Application.StartupPath & "\avicnfg.cfg")
            ElseIf Validacion = 3 Then
                ' Receives the same values as case 0, but ShowDialog is used instead of an MDI
                ' child, so the code waits here until the dialog closes.
                With AVI5.frmConfAcceso
                    .UcConfiguraAcceso1.NDP = NDP
                    .UcConfiguraAcceso1.SRV = SRV
                    .UcConfiguraAcceso1.INS = INS
                    .UcConfiguraAcceso1.PTO = PTO
                    .UcConfiguraAcceso1.BDD = BDD
                    .UcConfiguraAcceso1.TDA = TDA
                    .UcConfiguraAcceso1.FL = FL
                    .UcConfiguraAcceso1.LICDEF = True
                    .UcConfiguraAcceso1.MuestraLaInformacionRecopilada()
                    ' After the dialog closes, the End that follows terminates the whole
                    ' application immediately, without raising the other forms' closing events.
                    .ShowDialog()
                End With
                End
            End If
        Else
            ' With no config file, none of this form's access values are passed in. The dialog is
            ' shown modally and its results are inspected afterwards.
            With AVI5.frmConfAcceso
                .UcConfiguraAcceso1.MuestraLaInformacionRecopilada()
                .WindowState = FormWindowState.Normal
                .ShowDialog()
                ' True only when both pServidor and pBaseDeDatos are non-empty and pLicenciaOK
                ' equals "OK". Because And does not short-circuit, all three properties are read.
                ' When the condition holds, the application ends; otherwise execution falls
                ' through and the cursor is restored.
                If (.UcConfiguraAcceso1.pServidor > "" And .UcConfiguraAcceso1.pBaseDeDatos > "" And .UcConfiguraAcceso1.pLicenciaOK = "OK") Then
                    End
                End If
            End With
        End If
        ' Reached by every path except those that execute End.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The cash voucher window also receives the cash register number, which the inventory and
    ''' catalogue windows do not.
    ''' </summary>
    Private Sub VtasVDCGVale_Click(sender As Object, e As EventArgs) Handles VtasVDCGVale.Click
        Me.Cursor = Cursors.WaitCursor
        With AVI5.frmMantValeDeCaja
            .UcValeDeCaja1.Servidor = Server
            .UcValeDeCaja1.BaseDeDatos = BaseDeDatos
            .UcValeDeCaja1.NombreDeUsuario = gNombre
            .UcValeDeCaja1.Almacen = Almacen
            .UcValeDeCaja1.Caja = Caja
            .UcValeDeCaja1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub VtasNDCGNota_Click(sender As Object, e As EventArgs) Handles VtasNDCGNota.Click
        Me.Cursor = Cursors.WaitCursor
        ' The credit note control gets the widest context in this file: register, prefix, report
        ' folder and invoice version, in addition to the usual connection, user and warehouse.
        With AVI5.frmNotasDeCredito
            .UcNotaDeCredito1.Servidor = Server
            .UcNotaDeCredito1.BaseDeDatos = BaseDeDatos
            .UcNotaDeCredito1.NombreDeUsuario = gNombre
            .UcNotaDeCredito1.Almacen = Almacen
            .UcNotaDeCredito1.Caja = Caja
            .UcNotaDeCredito1.Prefijo = Prefijo
            .UcNotaDeCredito1.RutaDeReportes = RutaDeReportes
            .UcNotaDeCredito1.VersionFactura = VersionFactura
            .UcNotaDeCredito1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ProdAjuLDP_Click(sender As Object, e As EventArgs) Handles ProdAjuLDP.Click
        Me.Cursor = Cursors.WaitCursor
        ' Opens the price-list adjustment window with the current warehouse, maximized like the
        ' other sales and product windows.
        With AVI5.frmListasDePrecios
            .UcListasDePrecios1.Servidor = Server
            .UcListasDePrecios1.BaseDeDatos = BaseDeDatos
            .UcListasDePrecios1.NombreDeUsuario = gNombre
            .UcListasDePrecios1.Almacen = Almacen
            .UcListasDePrecios1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ProdPGListasDePrecios_Click(sender As Object, e As EventArgs) Handles ProdPGListasDePrecios.Click
        Me.Cursor = Cursors.WaitCursor
        ' The general-percentages window receives only server, database and user name, with no
        ' warehouse.
        With AVI5.frmMantPorcGenerales
            .UcMantPorcGenerales1.Servidor = Server
            .UcMantPorcGenerales1.BaseDeDatos = BaseDeDatos
            .UcMantPorcGenerales1.NombreDeUsuario = gNombre
            .UcMantPorcGenerales1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ProdPGImpuestos_Click(sender As Object, e As EventArgs) Handles ProdPGImpuestos.Click
        Me.Cursor = Cursors.WaitCursor
        ' Same setup as the general percentages window, but for the tax maintenance control.
        With AVI5.frmImpuestos
            .UcImpuestos1.Servidor = Server
            .UcImpuestos1.BaseDeDatos = BaseDeDatos
            .UcImpuestos1.NombreDeUsuario = gNombre
            .UcImpuestos1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TerProvCatalogo_Click(sender As Object, e As EventArgs) Handles TerProvCatalogo.Click
        Me.Cursor = Cursors.WaitCursor
        ' Points the generic catalogue at the vwProveedoresDatosCompletos view instead of a table,
        ' with its buttons shown.
        With New frmCatalogoGenerico()
            .SRV = Server
            .BDD = BaseDeDatos
            .Tabla = "vwProveedoresDatosCompletos"
            .MostrarBotones = True
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TerProvCPPagar_Click(sender As Object, e As EventArgs) Handles TerProvCPPagar.Click
        Me.Cursor = Cursors.WaitCursor
        ' A new accounts payable form is created per click, so each window keeps its own control
        ' state.
        With New frmCuentasPorPagar()
            .UcCuentasPorPagar1.Servidor = Server
            .UcCuentasPorPagar1.BaseDeDatos = BaseDeDatos
            .UcCuentasPorPagar1.Almacen = Almacen
            .UcCuentasPorPagar1.NombreDeUsuario = gNombre
            .UcCuentasPorPagar1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ProdInvNuevo_Click(sender As Object, e As EventArgs) Handles ProdInvNuevo.Click
        Me.Cursor = Cursors.WaitCursor
        ' The inventory handlers that follow (new, capture, apply) each create a fresh form. Each
        ' passes the same four values before initialising.
        With New frmInventarios()
            .UcRegInventarios1.Servidor = Server
            .UcRegInventarios1.BaseDeDatos = BaseDeDatos
            .UcRegInventarios1.Almacen = Almacen
            .UcRegInventarios1.NombreDeUsuario = gNombre
            .UcRegInventarios1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ProdInvCaptura_Click(sender As Object, e As EventArgs) Handles ProdInvCaptura.Click
        Me.Cursor = Cursors.WaitCursor
        ' Opens the inventory capture window, configured in the same way as the new-inventory
        ' window.
        With New frmCapturaInventario()
            .UcCapturaInventario1.Servidor = Server
            .UcCapturaInventario1.BaseDeDatos = BaseDeDatos
            .UcCapturaInventario1.Almacen = Almacen
            .UcCapturaInventario1.NombreDeUsuario = gNombre
            .UcCapturaInventario1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ProdInvAplicacion_Click(sender As Object, e As EventArgs) Handles ProdInvAplicacion.Click
        Me.Cursor = Cursors.WaitCursor
        ' Opens the inventory application window, configured in the same way as the two inventory
        ' windows above.
        With New frmAplicarInventario()
            .UcAplicarInventario1.Servidor = Server
            .UcAplicarInventario1.BaseDeDatos = BaseDeDatos
            .UcAplicarInventario1.Almacen = Almacen
            .UcAplicarInventario1.NombreDeUsuario = gNombre
            .UcAplicarInventario1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PnalEmpCDIngreso_Click(sender As Object, e As EventArgs) Handles PnalEmpCDIngreso.Click
        Me.Cursor = Cursors.WaitCursor
        ' Only server and database are passed to the groups and users control; no user name or
        ' warehouse is supplied.
        With New frmAutGruposyUsuarios()
            .UcAutGruposYUsuarios1.Servidor = Server
            .UcAutGruposYUsuarios1.BaseDeDatos = BaseDeDatos
            .UcAutGruposYUsuarios1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TerBanCatalogo_Click(sender As Object, e As EventArgs) Handles TerBanCatalogo.Click
        Me.Cursor = Cursors.WaitCursor
        ' The database is the literal "SAT", not the session's BaseDeDatos, while the server stays
        ' the same. The buttons are hidden, so this bank catalogue opens without them.
        With New frmCatalogoGenerico()
            .SRV = Server
            .BDD = "SAT"
            .Tabla = "SATBancos"
            .MostrarBotones = False
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TerBanTDMoneda_Click(sender As Object, e As EventArgs) Handles TerBanTDMoneda.Click
        Me.Cursor = Cursors.WaitCursor
        ' Reads SATMoneda from the SAT database and also gives the catalogue the session's server
        ' and database through the additional properties, with buttons shown.
        With New frmCatalogoGenerico()
            .SRV = Server
            .BDD = "SAT"
            .Tabla = "SATMoneda"
            .SRVAdicional = Server
            .BDDAdicional = BaseDeDatos
            .MostrarBotones = True
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' As with groups and users, the general parameters control receives only the connection values
    ''' before initialising.
    ''' </summary>
    Private Sub AlmConfParamGenerales_Click(sender As Object, e As EventArgs) Handles AlmConfParamGenerales.Click
        Me.Cursor = Cursors.WaitCursor
        With New frmMantGenerales()
            .UcParametrosGenerales1.Servidor = Server
            .UcParametrosGenerales1.BaseDeDatos = BaseDeDatos
            .UcParametrosGenerales1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Logging out closes every child window first and only then calls IniciarPrograma, so no
    ''' window opened in the previous session remains when it runs.
    ''' </summary>
    Private Sub SisSisCSesion_Click(sender As Object, e As EventArgs) Handles SisSisCSesion.Click
        Me.Cursor = Cursors.WaitCursor
        CerrarVentanas()
        IniciarPrograma()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Public, so it can also be called from outside this form.
    ''' </summary>
    Public Sub CerrarVentanas()
        Me.Cursor = Cursors.WaitCursor
        ' MdiChildren returns an array, so closing forms inside the loop does not disturb the
        ' iteration.
        For Each frm As Form In Me.MdiChildren
            frm.Close()
        Next
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub VtasVtasCancelarVentas_Click(sender As Object, e As EventArgs) Handles VtasVtasCancelarVentas.Click
        Me.Cursor = Cursors.WaitCursor
        ' The user name is trimmed here and in the report handlers below, while the earlier
        ' handlers pass gNombre unchanged.
        With New frmCancelarVentas()
            .UcCancTickets1.Servidor = Server
            .UcCancTickets1.BaseDeDatos = BaseDeDatos
            .UcCancTickets1.Almacen = Almacen
            .UcCancTickets1.NombreDeUsuario = gNombre.Trim()
            ' Ticket58 and Ticket80 are set from one flag and its negation, so exactly one of them
            ' is True.
            .UcCancTickets1.Ticket58 = Ticket5880
            .UcCancTickets1.Ticket80 = Not Ticket5880
            .UcCancTickets1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AlmRepDepartamentos_Click(sender As Object, e As EventArgs) Handles AlmRepDepartamentos.Click
        Me.Cursor = Cursors.WaitCursor
        ' Each report handler below uses the same classification report window with a different
        ' title and different procedure and report names. TipoDeObjeto is "SP", and the A pair
        ' holds the by-name procedure and report while the N pair holds the by-number ones. For
        ' example, departments use sp_DepartamentosPorNombre with rpt07alf.rpt, and
        ' sp_DepartamentosPorNumero with rpt07num.rpt.
        With New frmRptGeneralPorClasificacion()
            .Text = "Reporte de departamentos"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim()
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_DepartamentosPorNombre"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_DepartamentosPorNumero"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt07alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt07num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 'Para que no solicite el almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AlmRepAlmacenes_Click(sender As Object, e As EventArgs) Handles AlmRepAlmacenes.Click
        Me.Cursor = Cursors.WaitCursor
        ' Warehouse report, using the same pattern with the warehouse procedures and the rpt02
        ' report files.
        With New frmRptGeneralPorClasificacion()
            .Text = "Reporte de Almacenes"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim()
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_AlmacenesPorNombre"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_AlmacenesPorNumero"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt02alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt02num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 'Para que no solicite el Almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AlmRepFamilias_Click(sender As Object, e As EventArgs) Handles AlmRepFamilias.Click
        Me.Cursor = Cursors.WaitCursor
        ' Family report, using the same pattern with the family procedures and the rpt08 report
        ' files.
        With New frmRptGeneralPorClasificacion()
            .Text = "Reporte de Familias"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim()
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_FamiliasPorNombre"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_FamiliasPorNumero"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt08alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt08num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 'Para que no solicite el Almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AlmRepMarcas_Click(sender As Object, e As EventArgs) Handles AlmRepMarcas.Click
        Me.Cursor = Cursors.WaitCursor
        ' Brand report, using the same pattern with the brand procedures and the rpt13 report
        ' files.
        With New frmRptGeneralPorClasificacion()
            .Text = "Reporte de Marcas"
            .UcRptGeneralPorClasificacion1.Servidor = Server
            .UcRptGeneralPorClasificacion1.BaseDeDatos = BaseDeDatos
            .UcRptGeneralPorClasificacion1.Almacen = Almacen
            .UcRptGeneralPorClasificacion1.NombreDeUsuario = gNombre.Trim()
            .UcRptGeneralPorClasificacion1.TipoDeObjeto = "SP"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoA = "sp_MarcasPorNombre"
            .UcRptGeneralPorClasificacion1.ProcAlmacenadoN = "sp_MarcasPorNumero"
            .UcRptGeneralPorClasificacion1.ReporteA = "rpt13alf.rpt"
            .UcRptGeneralPorClasificacion1.ReporteN = "rpt13num.rpt"
            .UcRptGeneralPorClasificacion1.ParametroAlmacen = 0 'Para que no solicite el Almacen
            .UcRptGeneralPorClasificacion1.InicializarControl()
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

End Class
