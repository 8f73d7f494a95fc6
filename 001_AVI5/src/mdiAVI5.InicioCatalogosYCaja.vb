Partial Public Class mdiAVI5
    Inherits System.Windows.Forms.Form

    Private Sub mdiAVI5_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Iniciando el Sistema
        frmIntro.Show()
        frmIntro.BringToFront()
        ' Lets the splash screen paint before the blocking startup work begins.
        Application.DoEvents()
        ' Disabled until startup finishes, so no menu item can be used before login and
        ' configuration are complete. It is re-enabled after the MDI background is set.
        Me.rbbnMenu.Enabled = False
        IniciarPrograma()

        ' The stored string is converted to Boolean for Minimized. The default "0" converts to
        ' False, so the ribbon starts expanded when nothing is saved.
        Me.rbbnMenu.Minimized = GetSetting("AVI5", "CNFG", "rbbn", "0")
        For Each objControl As Control In Me.Controls
            Try
                ' The MdiClient is the area that hosts the child windows; it is found by its type
                ' name.
                If objControl.GetType().Name = "MdiClient" Then
                    ctlMDI = DirectCast(objControl, MdiClient)
                    ' ColorFondo holds a color as an ARGB integer; with no saved value, the form's
                    ' own BackColor is used. A value that fails to convert is swallowed by the
                    ' Catch, and the color is left unchanged.
                    ctlMDI.BackColor = System.Drawing.Color.FromArgb(CInt(GetSetting("AVI5", "CNFG", "ColorFondo", Me.BackColor.ToArgb())))
                End If
            Catch ex As Exception
            End Try
        Next
        Me.rbbnMenu.Enabled = True

        Try
            ' Any error on disposal is ignored so it cannot keep the main screen from starting.
            frmIntro.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Result codes: 0 continues, 98 is treated as 0, 99 ends the program silently, and any other
    ''' positive value is shown and then ends it. The cursor is restored only when startup gets
    ''' through.
    ''' </summary>
    Private Sub IniciarPrograma()
        Dim res As Integer = 0
        Dim FrmForma As New frmLogin
        Dim LinkDeDescarga As String = ""
        Dim ArchivoDeDescarga As String = ""

        ' Set for the whole application, not just this form. From here on, no control raises
        ' InvalidOperationException when it is touched from a thread other than the one that
        ' created it.
        Control.CheckForIllegalCrossThreadCalls = False

        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        'Verificar Base de Datos, configurar para conexion
        res = Inicio()

        If (res = 0) Then
            res = VerificaAccesoABaseDeDatos(LinkDeDescarga, ArchivoDeDescarga) 'En el modulo de generales
            ' Code 98 is a software version mismatch. It is treated as success so startup goes on,
            ' and the update dialog is not offered on this path.
            If (res = 98) Then res = 0 'Es Erro de Version del Software, se continua despues de actualizar la base de datos

            If (res = 0) Then

                'Login del usuario a atender
                FrmForma.ShowDialog(Me)
                ' The login outcome is read only from these globals, and both must be non-empty.
                ' In VB a Nothing string compares as "", so Nothing also fails.
                If (gUsuario > "" And gNombre > "") Then

                    'Cargando datos de la tienda web
                    res = Main2()

                    If (res = 0) Then
                        Me.BringToFront()

                        'Forzar cierre desde Consola como falso
                        CierreDesdeConsola = False

                        Autentificando = True
                    End If

                Else
                    ' 99 here means the login gave no user, so the check below ends the program
                    ' without a message.
                    res = 99
                End If


            ElseIf (res = 99) Then
                'Actualizar el software
                frmActualizarSoftware.LinkDeDescarga = LinkDeDescarga.Trim
                ' Reached when the access check returns 99. The link and file name are the
                ' variables handed to VerificaAccesoABaseDeDatos above, trimmed before use.
                frmActualizarSoftware.ArchivoDeDescarga = ArchivoDeDescarga.Trim
                frmActualizarSoftware.ShowDialog(Me)

                ' When nothing was downloaded, res stays 99 and the program still ends below, so a
                ' due update always stops startup.
                If (frmActualizarSoftware.ArchivoDescargado) Then
                    MsgBox("La descarga ha sido realizada. AVI5 se cerrara para que realice la nueva instalacion.", MsgBoxStyle.Information, "ARCHIVO DESCARGADO")
                    End
                End If

            End If

        End If


        ' Every positive code ends the process with End, which skips FormClosing and the other
        ' shutdown events. Code 99 ends silently because the user already saw the login or update
        ' dialog; any other code is shown first.
        If (res > 0) Then
            If (res = 99) Then
            Else
                MsgBox("Resultado en Iniciar Programa: " & res.ToString.Trim)
            End If
            End
        End If

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default

    End Sub

    'Datos Generales
    Private Sub AlmConfConfigurarAlmacen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmConfConfigurarAlmacen.Click
        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        Dim FrmForma As New frmMantAlmacen

        ' Kept hidden while the control is configured, until InicializarControl has run.
        FrmForma.Visible = False

        FrmForma.UcAlmacen1.Almacen = Almacen
        FrmForma.UcAlmacen1.Servidor = Server
        FrmForma.UcAlmacen1.BaseDeDatos = BaseDeDatos
        FrmForma.UcAlmacen1.NombreDeUsuario = gNombre
        FrmForma.UcAlmacen1.InicializarControl()

        'Las ventnas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        ' Maximized after MdiParent is set, so it fills the MdiClient area rather than the screen.
        FrmForma.WindowState = FormWindowState.Maximized
        FrmForma.Show()

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ProdProdCatalogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdProdCatalogo.Click
        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        Dim FrmForma As New frmMantProductos33

        With FrmForma
            .Visible = False
            .UcMantProductos331.Almacen = Almacen
            .UcMantProductos331.Servidor = Server
            .UcMantProductos331.BaseDeDatos = BaseDeDatos
            .UcMantProductos331.NombreDeUsuario = gNombre.Trim

            'Estas variables son del catalogo de productos
            .UcMantProductos331.Usuario = gUsuario
            ' The product catalog receives the login user and password, and the FTP credentials
            ' below.
            .UcMantProductos331.Password = gPassword

            .UcMantProductos331.WSLocal = WSLocal

            'Para paginas web
            .UcMantProductos331.ServicioPaginaWeb = gServicioPaginaWeb
            .UcMantProductos331.FechaDeInicioWeb = gFechaDeInicioWeb
            .UcMantProductos331.PuertoTiendaWeb = gPuertoTiendaWeb

            .UcMantProductos331.ServicioWebSuspendido = gServicioWebSuspendido
            .UcMantProductos331.MotivoSuspencionWeb = gMotivoSuspencionWeb
            .UcMantProductos331.FechaSuspencionWeb = gFechaSuspencionWeb

            .UcMantProductos331.CarpetaImagenesWeb = gCarpetaImagenesWeb
            .UcMantProductos331.CarpetaInstructivosPDFWeb = gCarpetaInstructivosPDFWeb
            .UcMantProductos331.CarpetaInformacionTecnicaPDFWeb = gCarpetaInformacionTecnicaPDFWeb
            .UcMantProductos331.CarpetaDeVideoWeb = gCarpetaDeVideoWeb
            .UcMantProductos331.PuertoFTPWeb = gPuertoFTPWeb
            .UcMantProductos331.UsuarioFTPWeb = gUsuarioFTPWeb
            .UcMantProductos331.PasswordFTPWeb = gPasswordFTPWeb
            .UcMantProductos331.InicializarControl()

            'Las ventanas del mdiParent en el que se va a tener
            'SOLUCION DEFINITIVA A VENTANAS MDI
            .MdiParent = Me

            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        ' Clears only the local variable; the shown form stays open as an MDI child.
        FrmForma = Nothing

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub TerCliCatalogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerCliCatalogo.Click
        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        Dim FrmForma As New frmCatalogoGenerico

        FrmForma.SRV = Server
        FrmForma.BDD = BaseDeDatos
        ' Bound to the view vwClientesDatosCompletos rather than a table like the other catalogs.
        FrmForma.Tabla = "vwClientesDatosCompletos"
        FrmForma.MostrarBotones = True

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Maximized
        FrmForma.Show()

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens a register window only after two checks on the returned data: the register must be
    ''' open and not closed, and the login user must be listed for it.
    ''' </summary>
    Private Sub VtasVtasOCaja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasVtasOCaja.Click

        'Rutina que verifica que el usuario esta autorizado para trabajar en la caja seleccionada
        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        Dim FrmForma As frmCaja
        Dim ds As DataSet = Nothing
        Dim Titulo As Object = Nothing
        Dim UsuarioAutorizado As Boolean = False
        ' The fixed yyyy-MM-dd pattern keeps the date sent independent of the machine's regional
        ' settings.
        Dim FechaBusqueda As String = Format(Now, "yyyy-MM-dd")

        'Verificando caja cerrada

        If WSLocal Then

            ' Both proxies expose the same DSInfoOperarCajaCotizacion call; WSLocal only selects
            ' which one is used.
            Dim wsAux As New TWSsyralor.AVI5m

            ds = wsAux.DSInfoOperarCajaCotizacion(gUsuario, gPassword, BaseDeDatos,
                                                    Server, Almacen, Caja, FechaLocal, FechaBusqueda)
        Else

            Dim wsAux As New WSsyralor.AVI5m

            ds = wsAux.DSInfoOperarCajaCotizacion(gUsuario, gPassword, BaseDeDatos,
                                                    Server, Almacen, Caja, FechaLocal, FechaBusqueda)
        End If

        ' Each check runs only when its table is in the returned DataSet, so a missing table skips
        ' that check. No rows means the register was never opened; only the first row's "Caja
        ' cerrada" is looked at.
        If ds.Tables.Contains("EstadoCaja") Then
            If ds.Tables("EstadoCaja").Rows.Count > 0 Then
                If ds.Tables("EstadoCaja").Rows(0).Item("Caja cerrada") = True Then
                    MsgBox("La caja esta cerrada y no puede agregar mas movimientos. Verifique...", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "CAJA CERRADA")
                    'cerrar el cursor
                    Me.Cursor = Cursors.Default
                    ' Every early exit resets the cursor, because the wait cursor was set at the
                    ' start.
                    Exit Sub
                End If
            Else
                MsgBox("La caja aun no ha sido abierta, verifique...", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "CAJA CERRADA")
                'cerrar el cursor
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        'validar que el usuario este autorizado

        Dim dr As DataRow
        If ds.Tables.Contains("Usuario") Then
            If ds.Tables("Usuario").Rows.Count > 0 Then
                For Each dr In ds.Tables("Usuario").Rows
                    ' Authorization compares the row's "Perfil" with the login user, both trimmed;
                    ' the first match is enough.
                    If dr("Perfil").ToString.Trim = gUsuario.Trim Then
                        UsuarioAutorizado = True
                        Exit For
                    End If
                Next

                If Not UsuarioAutorizado Then
                    MsgBox("El usuario: " & gUsuario.Trim & " no esta autorizado para operar en la caja numero: " & Caja & ", Solicite autorizacion con su Administrador de sistema", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "USUARIO NO AUTORIZADO")
                    'cerrar el cursor
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Else
                ' An empty Usuario table is treated as not authorized.
                MsgBox("El usuario: " & gUsuario.Trim & " no esta autorizado para operar en la caja numero: " & Caja & ", Solicite autorizacion con su Administrador de sistema", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "USUARIO NO AUTORIZADO")
                'cerrar el cursor
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        FrmForma = New frmCaja
        FrmForma.Visible = False

        'la caja
        FrmForma.UcCaja1.Almacen = Almacen
        FrmForma.UcCaja1.Caja = Caja
        FrmForma.UcCaja1.Servidor = Server
        FrmForma.UcCaja1.BaseDeDatos = BaseDeDatos
        FrmForma.UcCaja1.NombreDeUsuario = gNombre.Trim
        FrmForma.UcCaja1.ManejaSistemaDePuntos = ManejaSistemaDePuntos
        FrmForma.UcCaja1.VersionDeDemostracion = gFacturacionDePrueba
        FrmForma.UcCaja1.Usuario = gUsuario
        FrmForma.UcCaja1.Password = gPassword
        FrmForma.UcCaja1.WSLocal = WSLocal
        FrmForma.UcCaja1.Prefijo = Prefijo
        FrmForma.UcCaja1.RutaDeReportes = RutaDeReportes
        FrmForma.UcCaja1.VigenciaDeCotizacionesEnDias = VigenciaDeCotizacionesEnDias
        FrmForma.UcCaja1.RFCAlmacen = RFCAlmacen
        FrmForma.UcCaja1.CERAlmacen = CERAlmacen

        FrmForma.UcCaja1.Ticket5880 = Ticket5880
        FrmForma.UcCaja1.ClienteGenerico = ClienteGenerico

        FrmForma.UcCaja1.IVAEnTodosLosProductos = IVAEnTodosLosProductos
        FrmForma.UcCaja1.VersionFactura = VersionFactura
        ' Called only after every property above is assigned; ControlesEnInicioDeOperacion and
        ' CargarPelicula follow in this order.
        FrmForma.UcCaja1.LecturasYAsignacionesIniciales()

        FrmForma.UcCaja1.ControlesEnInicioDeOperacion()
        FrmForma.UcCaja1.CargarPelicula()

        ' InstanciaDeCaja counts every register window opened and is not decremented here, so
        ' numbering continues after windows close. The first window is PRINCIPAL, the second
        ' VIRTUAL 01, the third VIRTUAL 02.
        InstanciaDeCaja += 1
        If InstanciaDeCaja > 1 Then
            Titulo = "VIRTUAL " & Format(InstanciaDeCaja - 1, "00")
        Else
            Titulo = "PRINCIPAL"
        End If
        ' With register 7 the title starts "CAJA 007", followed by the upper-cased user name and
        ' then the instance label.
        FrmForma.Text = "CAJA " & Format(Caja, "000") & "  " & gNombre.ToUpper.Trim & "  " & Titulo

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI - modificando metodos de cierre
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Maximized
        FrmForma.Show()

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub VtasCotCotizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasCotCotizar.Click
        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        Dim FrmForma As New frmCotizador

        FrmForma.Visible = False

        FrmForma.UcCotizador1.Almacen = Almacen
        FrmForma.UcCotizador1.Servidor = Server
        FrmForma.UcCotizador1.BaseDeDatos = BaseDeDatos
        FrmForma.UcCotizador1.NombreDeUsuario = gNombre
        ' The quoter always runs without the points system, unlike the register, which receives
        ' ManejaSistemaDePuntos.
        FrmForma.UcCotizador1.ManejaSistemaDePuntos = False

        FrmForma.UcCotizador1.ImprimirHojaOTicket = CotizacionesEnHojaOTicket

        FrmForma.UcCotizador1.Usuario = gUsuario
        FrmForma.UcCotizador1.Password = gPassword
        FrmForma.UcCotizador1.WSLocal = WSLocal

        FrmForma.UcCotizador1.Prefijo = Prefijo
        FrmForma.UcCotizador1.VigenciaDeCotizacionesEnDias = VigenciaDeCotizacionesEnDias
        FrmForma.UcCotizador1.ClienteGenerico = ClienteGenerico
        FrmForma.UcCotizador1.IVAEnTodosLosProductos = IVAEnTodosLosProductos
        FrmForma.UcCotizador1.LecturasYAsignacionesIniciales()
        FrmForma.UcCotizador1.ControlesEnInicioDeOperacion()
        FrmForma.UcCotizador1.BotonesInicioDeOperacion()
        FrmForma.UcCotizador1.CargarPelicula()

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Maximized
        FrmForma.Show()

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub VtasVtasCorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasVtasCorte.Click
        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        Dim FrmForma As New frmCorteDeCaja

        With FrmForma
            .Visible = False
            'Variables que requiere la forma para cargar los datos
            .UcCorteDeCaja1.Servidor = Server
            .UcCorteDeCaja1.BaseDeDatos = BaseDeDatos
            .UcCorteDeCaja1.Almacen = Almacen
            .UcCorteDeCaja1.Caja = Caja
            .UcCorteDeCaja1.NombreDeUsuario = gNombre.Trim
            .UcCorteDeCaja1.InicializarControl()

            .MdiParent = Me

            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        FrmForma = Nothing

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TerCliCPCobrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerCliCPCobrar.Click
        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        Dim FrmForma As New frmCuentasPorCobrar

        With FrmForma
            .Visible = False
            'Las del control se toman del modulo
            'las que necesita el control

            .UcCuentasPorCobrar1.Servidor = Server
            .UcCuentasPorCobrar1.BaseDeDatos = BaseDeDatos
            ' The demo flag here comes from whether LblMensaje is visible, not from
            ' gFacturacionDePrueba as the register uses.
            .UcCuentasPorCobrar1.VersionDeDemostracion = LblMensaje.Visible
            .UcCuentasPorCobrar1.Almacen = Almacen
            .UcCuentasPorCobrar1.NombreDeUsuario = gNombre
            .UcCuentasPorCobrar1.InicializarControl()

            .MdiParent = Me

            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        FrmForma = Nothing

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub VtasVtasACaja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasVtasACaja.Click
        Dim FrmForma As frmAbrirCaja

        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        ' Default instance: while it is open, every click reuses the same form instead of creating
        ' a new one as the catalogs do.
        FrmForma = frmAbrirCaja

        FrmForma.UcAbrirCaja1.Almacen = Almacen
        FrmForma.UcAbrirCaja1.Caja = Caja
        ' FechaLocal is always False here, while the register check passes the global FechaLocal.
        FrmForma.UcAbrirCaja1.FechaLocal = False
        FrmForma.UcAbrirCaja1.Servidor = Server
        FrmForma.UcAbrirCaja1.BaseDeDatos = BaseDeDatos
        FrmForma.UcAbrirCaja1.ControlesInicioOperacion()

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        ' Opened at normal size, not maximized like the catalogs.
        FrmForma.WindowState = FormWindowState.Normal
        FrmForma.Show()
        ' Clears only the local reference; the default instance stays alive as an open child.
        FrmForma = Nothing

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub VtasVtasCCaja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VtasVtasCCaja.Click
        Dim FrmForma As frmCerrarCaja

        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        FrmForma = frmCerrarCaja

        FrmForma.UcCerrarCaja1.Almacen = Almacen
        FrmForma.UcCerrarCaja1.Caja = Caja
        FrmForma.UcCerrarCaja1.FechaLocal = False
        FrmForma.UcCerrarCaja1.Servidor = Server
        FrmForma.UcCerrarCaja1.BaseDeDatos = BaseDeDatos
        FrmForma.UcCerrarCaja1.ControlesInicioOperacion()


        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Normal
        FrmForma.Show()
        FrmForma = Nothing

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub SisSisSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SisSisSalir.Click
        ' Close runs the normal closing events, unlike the End used during startup.
        Me.Close()
    End Sub

    Private Sub AlmConfTDMovimiento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmConfTDMovimiento.Click
        Dim FrmForma As frmTiposDeMovimiento

        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        ' Same default-instance reuse as cash opening.
        FrmForma = frmTiposDeMovimiento

        FrmForma.UcTiposDeMovimiento1.Servidor = Server
        FrmForma.UcTiposDeMovimiento1.BaseDeDatos = BaseDeDatos
        FrmForma.UcTiposDeMovimiento1.NombreDeUsuario = gNombre
        FrmForma.UcTiposDeMovimiento1.InicializarControl()

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Normal
        FrmForma.Show()
        FrmForma = Nothing

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AlmConfTDDocumento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmConfTDDocumento.Click
        Dim FrmForma As frmTiposDeDocumento

        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        FrmForma = frmTiposDeDocumento

        FrmForma.UcTiposDeDocumento1.Servidor = Server
        FrmForma.UcTiposDeDocumento1.BaseDeDatos = BaseDeDatos
        FrmForma.UcTiposDeDocumento1.NombreDeUsuario = gNombre
        FrmForma.UcTiposDeDocumento1.InicializarControl()

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Normal
        FrmForma.Show()
        FrmForma = Nothing

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default


    End Sub

    Private Sub AlmCatDepartamentos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmCatDepartamentos.Click
        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        Dim FrmForma As New frmCatalogoGenerico

        FrmForma.SRV = Server
        FrmForma.BDD = BaseDeDatos
        FrmForma.Tabla = "AVI007DEP"
        FrmForma.MostrarBotones = True

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Maximized
        FrmForma.Show()
        FrmForma = Nothing


        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default


    End Sub

    Private Sub AlmCatFamilias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmCatFamilias.Click

        Me.Cursor = Cursors.WaitCursor

        Dim FrmForma As New frmCatalogoGenerico1

        With FrmForma
            .Text = "Catalogo de Familias"
            .SRV = Server
            .BDD = BaseDeDatos
            ' Two-level catalog: Nivel1 names AVI007DEP, the same table the departments menu
            ' opens, as the parent level of AVI008FAM.
            .Nivel1 = "AVI007DEP"
            .Tabla = "AVI008FAM"
            .MdiParent = Me
            .WindowState = FormWindowState.Maximized
            .Show()
        End With
        FrmForma = Nothing

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AlmCatMarcas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmCatMarcas.Click
        Dim FrmForma As New frmCatalogoGenerico

        FrmForma.SRV = Server
        FrmForma.BDD = BaseDeDatos
        FrmForma.Tabla = "AVI013MAR"
        FrmForma.MostrarBotones = True

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Maximized
        FrmForma.Show()
        FrmForma = Nothing

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub AlmCatPresentaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmCatPresentaciones.Click

        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor

        Dim FrmForma As New frmCatalogoGenerico

        FrmForma.SRV = Server
        FrmForma.BDD = BaseDeDatos
        FrmForma.Tabla = "AVI009PRE"
        FrmForma.MostrarBotones = True

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Maximized
        FrmForma.Show()
        FrmForma = Nothing


        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub AlmCatUDMedida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlmCatUDMedida.Click
        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor
        Dim FrmForma As New frmCatalogoGenerico


        FrmForma.SRV = Server
        ' Reads the separate "SAT" database on the same server instead of BaseDeDatos, with
        ' MostrarBotones False unlike the other catalogs.
        FrmForma.BDD = "SAT"
        FrmForma.Tabla = "SATClaveUnidad"
        FrmForma.MostrarBotones = False

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Maximized
        FrmForma.Show()
        FrmForma = Nothing


        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AlmCatColores_Click(sender As Object, e As EventArgs) Handles AlmCatColores.Click
        'Cambiar el cursor por Wait Cursor
        Me.Cursor = Cursors.WaitCursor
        Dim FrmForma As New frmCatalogoGenerico

        FrmForma.SRV = Server
        FrmForma.BDD = BaseDeDatos
        FrmForma.Tabla = "AVI039COL"
        FrmForma.MostrarBotones = True

        'Las ventanas del mdiParent en el que se va a tener
        'SOLUCION DEFINITIVA A VENTANAS MDI
        'SOLUCION DEFINITIVA A VENTANAS MDI
        FrmForma.MdiParent = Me

        FrmForma.WindowState = FormWindowState.Maximized
        FrmForma.Show()
        FrmForma = Nothing

        'Cambiar el cursor por Deffault
        Me.Cursor = Cursors.Default
    End Sub
End Class
