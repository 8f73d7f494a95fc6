' Shows one page at a time of the catalogue table or view named by Tabla in dgvRegistros, and
' opens the matching maintenance screen to add, change or delete the selected row. The caller sets
' SRV, BDD, Tabla and MostrarBotones, plus the Adicional pair for SATMoneda, before the form
' loads, because Load and every query read them. Each load first calls ArmaCamposParaConsulta,
' which builds the field list, search condition and sort from pTabla and tbBuscar, and then calls
' oAccBDD.ProcesarCatalogo with the page wanted. tbPagina and tbPaginas carry the current page and
' the page count from one navigation call to the next. gRenglon carries the selected row to the
' maintenance handlers.
Imports clsProcGenerales

Imports clsAVI5


Public Class frmCatalogoGenerico
#Region "Propiedades a esta forma."
    ''' <summary>
    ''' The properties are write-only, so their values live only in these fields. Load and every
    ''' query read them, which means they must be set before the form is shown.
    ''' </summary>
    Dim pBDD As String = ""
    Public WriteOnly Property BDD() As String
        Set(ByVal value As String)
            pBDD = value
        End Set
    End Property

    Dim pSRV As String = ""
    Public WriteOnly Property SRV() As String
        'Asignar propiedades
        Set(ByVal value As String)
            pSRV = value
        End Set
    End Property

    Dim pTabla As String = ""
    Public WriteOnly Property Tabla() As String
        'Asignar propiedades
        Set(ByVal value As String)
            pTabla = value
        End Set
    End Property

    Dim pMostrarBotones As Boolean = False
    ''' <summary>
    ''' MostrarBotones is typed String but stored in a Boolean, so the assigned text goes through VB
    ''' conversion. "True" enables the editing buttons at Load and "False" leaves them disabled.
    ''' </summary>
    Public WriteOnly Property MostrarBotones() As String
        Set(ByVal value As String)
            pMostrarBotones = value
        End Set
    End Property

    ''' <summary>
    ''' This server and database are read only by the SATMoneda case of ClickEnBotonModificar, which
    ''' opens the currency history screen on them instead of on pSRV and pBDD.
    ''' </summary>
    Dim pBDDAdicional As String = ""
    Public WriteOnly Property BDDAdicional() As String
        Set(ByVal value As String)
            pBDDAdicional = value
        End Set
    End Property

    Dim pSRVAdicional As String = ""
    Public WriteOnly Property SRVAdicional() As String
        Set(ByVal value As String)
            pSRVAdicional = value
        End Set
    End Property

    'Variables de uso genérico
    Private gColumna As Integer = 0
    ''' <summary>
    ''' Row and column of the current cell, kept by CellEnter, RowEnter and CellDoubleClick. The
    ''' maintenance handlers read the record key from column dgv_Id of row gRenglon. The value
    ''' starts at 0, and a header double-click sets it to -1, which those handlers skip.
    ''' </summary>
    Private gRenglon As Integer = 0
    Dim lPagina As Integer = 1
    ''' <summary>
    ''' Rows per page, passed unchanged to every ProcesarCatalogo call.
    ''' </summary>
    Dim lTamañoDePagina As Integer = 50

#End Region

#Region "Constantes"
    'Constantes para identificar columnas del dgvRegistros 
    Const dgv_Id As Integer = 0                   'Clave
    ''' <summary>
    ''' dgv_Id is the column read as the record key by the maintenance handlers, and dgv_Descripcion
    ''' is the column that FiltrarGrid searches.
    ''' </summary>
    Const dgv_Descripcion As Integer = 1          'Descripción
    Const dgv_Seleccionar As Integer = 2          'Checar
    Const dgv_Columnas As Integer = 3             '3 para coincidir con los 3 campos [id], [Descripcion] y [Seleccionar]
#End Region

#Region "Declaraciones"
    ''' <summary>
    ''' oProcGenerales is used only to filter keystrokes in tbPagina, and oAccBDD runs every
    ''' catalogue query.
    ''' </summary>
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales
    Private oAccBDD As New clsAccesarBdD
#End Region

#Region "Programas y funciones"

    ''' <summary>
    ''' tbPagina is set to "1" before AccionTeclaInicio loads page 1 with the current search text,
    ''' so the paging methods start from a number. For SATMoneda only Modificar can be enabled,
    ''' matching the handlers, where only ClickEnBotonModificar has a SATMoneda case.
    ''' </summary>
    Private Sub frmCatalogoGenerico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.tbPagina.Text = "1"
        AccionTeclaInicio()

        Select Case pTabla
            Case "SATMoneda"
                btnBorrar.Enabled = False
                btnModificar.Enabled = pMostrarBotones
                btnNuevo.Enabled = False
            Case Else
                btnBorrar.Enabled = pMostrarBotones
                btnModificar.Enabled = pMostrarBotones
                btnNuevo.Enabled = pMostrarBotones
        End Select

        dgvRegistros.Refresh()
    End Sub

    ''' <summary>
    ''' Typing in tbBuscar filters only the rows already loaded on this page. Pressing Enter
    ''' (tbBuscar_KeyPress) runs the query again with the text as a server-side condition.
    ''' </summary>
    Private Sub tbBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBuscar.TextChanged
        FiltrarGrid()
    End Sub

    ''' <summary>
    ''' Shows or hides rows of the loaded page by whether grid column dgv_Descripcion contains the
    ''' trimmed search text. A blank search shows every row again.
    ''' </summary>
    Private Sub FiltrarGrid()
        If tbBuscar.Text.Trim > "" Then
            ' Hiding the whole grid while rows toggle avoids repainting it once per row.
            dgvRegistros.Visible = False
            For Ciclo = 0 To dgvRegistros.Rows.Count - 1
                Try
                    ' The cell value is late-bound, so Contains runs on whatever the cell holds.
                    ' For text it is a case-sensitive substring test. A cell that throws keeps its
                    ' current visibility, because the Catch is empty.
                    If dgvRegistros.Item(dgv_Descripcion, Ciclo).Value.Contains(tbBuscar.Text.Trim) = True Then
                        dgvRegistros.Rows(Ciclo).Visible = True
                    Else
                        ' The DataGridView refuses to hide the row holding the current cell, so
                        ' the current cell is cleared before any row is hidden.
                        dgvRegistros.CurrentCell = Nothing
                        dgvRegistros.Rows(Ciclo).Visible = False
                    End If
                Catch ex As Exception

                End Try
            Next
            dgvRegistros.Visible = True
        Else
            For Ciclo = 0 To dgvRegistros.Rows.Count - 1
                Try
                    dgvRegistros.Rows(Ciclo).Visible = True
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Text typed into a grid cell is forced to upper case.
    ''' </summary>
    Private Sub dgvRegistros_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvRegistros.EditingControlShowing
        If TypeOf e.Control Is TextBox Then
            DirectCast(e.Control, TextBox).CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        End If
    End Sub

    ''' <summary>
    ''' A double-click acts like the Modificar button on the clicked row. The indexes are stored
    ''' first because ClickEnBotonModificar reads gRenglon.
    ''' </summary>
    Private Sub dgvRegistros_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRegistros.CellDoubleClick
        gRenglon = e.RowIndex
        gColumna = e.ColumnIndex
        ClickEnBotonModificar()
    End Sub

    ''' <summary>
    ''' A yellow background marks the search box while it has focus, and LostFocus restores the
    ''' default colour.
    ''' </summary>
    Private Sub tbBuscar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBuscar.GotFocus
        tbBuscar.BackColor = Color.Yellow
    End Sub

    Private Sub tbBuscar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBuscar.LostFocus
        tbBuscar.BackColor = Control.DefaultBackColor
    End Sub

    ''' <summary>
    ''' Keys map to the paging actions. End and NumPad1 go to the last page, and Home and NumPad7 to
    ''' the first. PageDown, Left, NumPad4 and NumPad9 go to the previous page, and PageUp, Right,
    ''' NumPad3 and NumPad6 to the next. PageDown therefore moves back a page and PageUp moves
    ''' forward.
    ''' </summary>
    Private Sub frmCatalogoGenerico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        '   End    ó 1 (numpad1), entonces movimientos
        ' Home(Pos) ó 7,(Num Lock desactivado y 7)
        ' PgDn      ó Flecha izq, Numpad4, Numpad9
        ' PgUp      ó Flecha der, Numpad3, Numpad6
        ' Intro
        Select Case e.KeyCode

            Case Keys.End, Keys.NumPad1
                AccionTeclaFin()

            Case Keys.Home, Keys.NumPad7
                AccionTeclaInicio()

            Case Keys.PageDown, Keys.NumPad4, Keys.NumPad9, Keys.Left
                AccionFlechaIzquierda()

            Case Keys.PageUp, Keys.NumPad6, Keys.NumPad3, Keys.Right
                AccionFlechaDerecha()

            Case Keys.Enter
                AccionTeclaIntro(True)

            Case Keys.NumPad5, Keys.Up, Keys.NumPad2, Keys.NumPad8

        End Select

    End Sub

    ''' <summary>
    ''' Reloads the page typed in tbPagina with the current search, falling back to page 1 when the
    ''' box is not numeric. This is the shared refresh used after a maintenance dialog closes, when
    ''' the page box changes and when tbActualizar receives "A".
    ''' </summary>
    Private Sub AccionPaginaEspecifica()
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor paint before the query blocks the UI thread.
        Application.DoEvents()
        Dim lPaginaPosicionarse As Integer = 0
        Dim lTotalDePaginas As Integer = 0

        ' These are filled by ArmaCamposParaConsulta through ByRef String parameters. For a Tabla
        ' with no case there, they stay Nothing when passed to ProcesarCatalogo.
        Dim lParamCampos As Object = Nothing
        Dim lParamCondiciones As Object = Nothing
        Dim lParamOrdenadoPor As Object = Nothing

        If IsNumeric(tbPagina.Text) Then
            ' The trimmed text converts implicitly to Integer; for example, " 3 " gives 3.
            lPaginaPosicionarse = tbPagina.Text.Trim
        Else
            lPaginaPosicionarse = 1
        End If

        ' All five loading methods show and enable GroupBox1 before their query.
        GroupBox1.Visible = True
        GroupBox1.Enabled = True

        ArmaCamposParaConsulta(lParamCampos, lParamCondiciones, lParamOrdenadoPor)

        ' This is the same call with the same arguments as in the other four loading methods; only
        ' the page number they compute differs.
        oAccBDD.ProcesarCatalogo(pSRV, pBDD, pTabla, lParamCampos, lParamCondiciones, lParamOrdenadoPor, dgvRegistros,
                    lPaginaPosicionarse, lTamañoDePagina, lTotalDePaginas)

        ' tbPaginas shows the page count that ProcesarCatalogo leaves in lTotalDePaginas. The
        ' paging code treats that value as the last page number.
        Me.tbPagina.Text = lPaginaPosicionarse
        Me.tbPaginas.Text = lTotalDePaginas

        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Loads page 1 whatever tbPagina holds. Load and BuscarInformacion use it so that a new search
    ''' always starts at the first page.
    ''' </summary>
    Private Sub AccionTeclaInicio()
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Dim lPaginaPosicionarse As Integer = 1
        Dim lTotalDePaginas As Integer = 0

        Dim lParamCampos As Object = Nothing
        Dim lParamCondiciones As Object = Nothing
        Dim lParamOrdenadoPor As Object = Nothing

        GroupBox1.Visible = True
        GroupBox1.Enabled = True

        ArmaCamposParaConsulta(lParamCampos, lParamCondiciones, lParamOrdenadoPor)

        oAccBDD.ProcesarCatalogo(pSRV, pBDD, pTabla, lParamCampos, lParamCondiciones, lParamOrdenadoPor, dgvRegistros,
                    lPaginaPosicionarse, lTamañoDePagina, lTotalDePaginas)

        Me.tbPagina.Text = lPaginaPosicionarse
        Me.tbPaginas.Text = lTotalDePaginas

        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Loads the page whose number is in tbPaginas, which the previous load filled with the page
    ''' count. It therefore goes to the last page known before this query runs.
    ''' </summary>
    Private Sub AccionTeclaFin()
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Dim lPaginaPosicionarse As Integer = 0
        Dim lTotalDePaginas As Integer = 0

        Dim lParamCampos As Object = Nothing
        Dim lParamCondiciones As Object = Nothing
        Dim lParamOrdenadoPor As Object = Nothing


        ' When tbPaginas is not numeric, the page stays 0 until the comparison below.
        If IsNumeric(tbPaginas.Text) Then
            Integer.TryParse(tbPaginas.Text, lPaginaPosicionarse)
        End If

        If lPaginaPosicionarse > Integer.Parse(tbPaginas.Text.Trim) Then
            lPaginaPosicionarse = Integer.Parse(tbPaginas.Text.Trim)
        End If

        GroupBox1.Visible = True
        GroupBox1.Enabled = True

        ArmaCamposParaConsulta(lParamCampos, lParamCondiciones, lParamOrdenadoPor)

        oAccBDD.ProcesarCatalogo(pSRV, pBDD, pTabla, lParamCampos, lParamCondiciones, lParamOrdenadoPor, dgvRegistros,
                    lPaginaPosicionarse, lTamañoDePagina, lTotalDePaginas)

        Me.tbPagina.Text = lPaginaPosicionarse
        Me.tbPaginas.Text = lTotalDePaginas

        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Moves one page back from tbPagina, never below 1. Page 3 loads 2, and page 1 loads 1 again.
    ''' Non-numeric text is read as 0, becomes -1 and is raised to 1.
    ''' </summary>
    Private Sub AccionFlechaIzquierda()
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Dim lPaginaPosicionarse As Integer = 0
        Dim lTotalDePaginas As Integer = 0

        Dim lParamCampos As Object = Nothing
        Dim lParamCondiciones As Object = Nothing
        Dim lParamOrdenadoPor As Object = Nothing

        If IsNumeric(tbPagina.Text) Then
            Integer.TryParse(tbPagina.Text, lPaginaPosicionarse)
        End If

        ' The decrement runs before the floor check, so the floor also catches the 0 left by
        ' unreadable text.
        lPaginaPosicionarse -= 1
        If lPaginaPosicionarse < 1 Then
            lPaginaPosicionarse = 1
        End If

        GroupBox1.Visible = True
        GroupBox1.Enabled = True

        ArmaCamposParaConsulta(lParamCampos, lParamCondiciones, lParamOrdenadoPor)

        oAccBDD.ProcesarCatalogo(pSRV, pBDD, pTabla, lParamCampos, lParamCondiciones, lParamOrdenadoPor, dgvRegistros,
                    lPaginaPosicionarse, lTamañoDePagina, lTotalDePaginas)

        Me.tbPagina.Text = lPaginaPosicionarse
        Me.tbPaginas.Text = lTotalDePaginas

        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Moves one page forward, capped at the count in tbPaginas. With 4 pages, page 2 loads 3, and
    ''' page 4 loads 4 again.
    ''' </summary>
    Private Sub AccionFlechaDerecha()
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Dim lPaginaPosicionarse As Integer = 0
        Dim lTotalDePaginas As Integer = 0

        Dim lParamCampos As Object = Nothing
        Dim lParamCondiciones As Object = Nothing
        Dim lParamOrdenadoPor As Object = Nothing

        If IsNumeric(tbPagina.Text) Then
            Integer.TryParse(tbPagina.Text, lPaginaPosicionarse)
        End If

        lPaginaPosicionarse += 1

        ' The cap comes from the count shown by the previous load, not from this query, which has
        ' not run yet.
        If IsNumeric(tbPaginas.Text) Then
            Integer.TryParse(tbPaginas.Text, lTotalDePaginas)
        End If

        If lPaginaPosicionarse > lTotalDePaginas Then
            lPaginaPosicionarse = lTotalDePaginas
        End If

        GroupBox1.Visible = True
        GroupBox1.Enabled = True

        ArmaCamposParaConsulta(lParamCampos, lParamCondiciones, lParamOrdenadoPor)

        oAccBDD.ProcesarCatalogo(pSRV, pBDD, pTabla, lParamCampos, lParamCondiciones, lParamOrdenadoPor, dgvRegistros,
                    lPaginaPosicionarse, lTamañoDePagina, lTotalDePaginas)

        Me.tbPagina.Text = lPaginaPosicionarse
        Me.tbPaginas.Text = lTotalDePaginas

        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    Private Sub AccionTeclaIntro(ByVal Esconder As Boolean)
    End Sub

    Private Sub dgvRegistros_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles dgvRegistros.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.End, Keys.Enter, Keys.NumPad1, Keys.NumPad4, Keys.NumPad5, _
                    Keys.NumPad6, Keys.NumPad7, Keys.Next, Keys.Prior, _
                    Keys.Left, Keys.Right, Keys.Home, e.IsInputKey
        End Select
    End Sub

    ''' <summary>
    ''' The paging buttons reuse the keyboard paging actions, so both paths share the same clamping
    ''' rules.
    ''' </summary>
    Private Sub btnInicio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInicio.Click
        AccionTeclaInicio()
    End Sub

    Private Sub btnAtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtras.Click
        AccionFlechaIzquierda()
    End Sub

    Private Sub btnAdelante_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdelante.Click
        AccionFlechaDerecha()
    End Sub

    Private Sub btnFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinal.Click
        AccionTeclaFin()
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the server-side search. Other keys only change the text, and
    ''' that change triggers FiltrarGrid.
    ''' </summary>
    Private Sub tbBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbBuscar.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            BuscarInformacion()
        End If
    End Sub

    ''' <summary>
    ''' Resets tbPagina to "1" before AccionTeclaInicio loads the first page with the condition now
    ''' built from tbBuscar.
    ''' </summary>
    Private Sub BuscarInformacion()
        Me.tbPagina.Text = "1"
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        AccionTeclaInicio()
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        BuscarInformacion()
    End Sub

    ''' <summary>
    ''' Enter clamps the typed page to the range 1 to tbPaginas and loads it. For example, 9 typed
    ''' with 4 pages becomes 4, and 0 becomes 1.
    ''' </summary>
    Private Sub tbPagina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbPagina.KeyPress
        ' The clamp below writes tbPagina while the box has focus, so tbPagina_TextChanged does
        ' not reload. AccionPaginaEspecifica then loads the corrected page once.
        If e.KeyChar = ControlChars.Cr Then
            Dim miPagina As Integer = 0
            Dim miPaginas As Integer = 0
            If IsNumeric(Me.tbPagina.Text) Then
                ' Numeric text converts implicitly. A non-numeric box leaves 0 here, and the Else
                ' branch below turns that into page 1.
                miPagina = Me.tbPagina.Text
            End If
            If IsNumeric(Me.tbPaginas.Text) Then
                miPaginas = Me.tbPaginas.Text
            End If

            If miPagina > 0 Then
                If miPagina > miPaginas Then
                    Me.tbPagina.Text = miPaginas
                End If
            Else
                Me.tbPagina.Text = 1
            End If
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            AccionPaginaEspecifica()
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Else
            ' Other keys go to SoloNumeros as the code of their upper-case character. A returned 0
            ' marks the key as rejected, and setting Handled keeps it out of the box.
            Dim lTecla As Short = Asc(UCase(e.KeyChar))
            lTecla = oProcGenerales.SoloNumeros(lTecla, False)
            If lTecla = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' CellEnter and RowEnter both move gRenglon and gColumna to the cell the grid enters,
    ''' including keyboard moves, so the buttons act on the highlighted row.
    ''' </summary>
    Private Sub dgvRegistros_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRegistros.CellEnter
        gColumna = e.ColumnIndex
        gRenglon = e.RowIndex
    End Sub

    Private Sub dgvRegistros_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRegistros.RowEnter
        gColumna = e.ColumnIndex
        gRenglon = e.RowIndex
    End Sub

    ''' <summary>
    ''' The Nuevo, Borrar and Modificar buttons delegate to the ClickEnBoton methods, which
    ''' double-click also uses for Modificar.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        ClickEnBotonNuevo()
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        ClickEnBotonBorrar()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        ClickEnBotonModificar()
    End Sub

    ''' <summary>
    ''' Opens the maintenance screen for pTabla with Registro 0 and ProcesoDeOperacion
    ''' AgregandoRegistro; ClickEnBotonModificar uses ModificandoRegistro and ClickEnBotonBorrar
    ''' BorrandoRegistro. The dialog is modal, so the reload after it runs only once the screen is
    ''' closed.
    ''' </summary>
    Private Sub ClickEnBotonNuevo()
        ' The gRenglon check is the only guard here. Unlike Modificar and Borrar, it does not
        ' require rows in the grid, so an empty catalogue can still get its first record.
        If gRenglon >= 0 Then
            ' Only these seven tables open a screen. Any other Tabla, including AVI008FAM,
            ' SATClaveUnidad, SATBancos and SATMoneda, makes the button do nothing.
            Select Case pTabla
                Case "AVI007DEP"
                    Dim iForma As New frmMantDepartamentos
                    With iForma
                        ' In every case InicializarControl is called last, after the server,
                        ' database, user, record and operation are set.
                        With .UcDepartamentos1
                            .Servidor = pSRV
                            .BaseDeDatos = pBDD
                            .NombreDeUsuario = gUsuario
                            .Registro = 0
                            .ProcesoDeOperacion = AgregandoRegistro
                            .InicializarControl()
                        End With
                        .WindowState = FormWindowState.Normal
                        .Tag = Me.Tag
                        .ShowDialog(Me)
                    End With

                    ' Reloads the page number in tbPagina with the current search so the grid
                    ' reflects the table as it is after the dialog closes.
                    AccionPaginaEspecifica()
                Case "AVI009PRE"
                    Dim iForma As New frmMantPresentaciones
                    With iForma
                        With .UcPresentaciones1
                            .Servidor = pSRV
                            .BaseDeDatos = pBDD
                            .NombreDeUsuario = gUsuario
                            .Registro = 0
                            .ProcesoDeOperacion = AgregandoRegistro
                            .InicializarControl()
                        End With
                        .WindowState = FormWindowState.Normal
                        .Tag = Me.Tag
                        .ShowDialog(Me)
                    End With

                    AccionPaginaEspecifica()
                Case "AVI013MAR"
                    Dim iForma As New frmMantMarcas
                    With iForma
                        With .UcMarcas1
                            .Servidor = pSRV
                            .BaseDeDatos = pBDD
                            .NombreDeUsuario = gUsuario
                            .Registro = 0
                            .ProcesoDeOperacion = AgregandoRegistro
                            .InicializarControl()
                        End With
                        .WindowState = FormWindowState.Normal
                        .Tag = Me.Tag
                        .ShowDialog(Me)
                    End With

                    AccionPaginaEspecifica()
                Case "AVI039COL"
                    Dim iForma As New frmMantColores
                    With iForma
                        With .UcColores1
                            .Servidor = pSRV
                            .BaseDeDatos = pBDD
                            .NombreDeUsuario = gUsuario
                            .Registro = 0
                            .ProcesoDeOperacion = AgregandoRegistro
                            .InicializarControl()
                        End With
                        .WindowState = FormWindowState.Normal
                        .Tag = Me.Tag
                        .ShowDialog(Me)
                    End With

                    AccionPaginaEspecifica()
                Case "AVI046TAL"
                    Dim iForma As New frmMantTallas
                    With iForma
                        With .UcTallas1
                            .Servidor = pSRV
                            .BaseDeDatos = pBDD
                            .NombreDeUsuario = gUsuario
                            .Registro = 0
                            .ProcesoDeOperacion = AgregandoRegistro
                            .InicializarControl()
                        End With
                        .WindowState = FormWindowState.Normal
                        .Tag = Me.Tag
                        .ShowDialog(Me)
                    End With

                    AccionPaginaEspecifica()
                Case "vwProveedoresDatosCompletos"
                    Dim iForma As New frmMantProveedores
                    With iForma
                        With .UcMantProveedores1
                            .Servidor = pSRV
                            .BaseDeDatos = pBDD
                            .NombreDeUsuario = gUsuario
                            .Registro = 0
                            .ProcesoDeOperacion = AgregandoRegistro
                            .InicializarControl()
                        End With
                        .WindowState = FormWindowState.Normal
                        .Tag = Me.Tag
                        .ShowDialog(Me)
                    End With

                    AccionPaginaEspecifica()
                Case "vwClientesDatosCompletos"
                    Dim iForma As New frmClientes
                    With iForma
                        ' The clients form is the only one hidden before its control is set up,
                        ' and the only one that also receives Almacen.
                        .Visible = False
                        With .UcClientes1
                            .Almacen = Almacen
                            .Servidor = pSRV
                            .BaseDeDatos = pBDD
                            .NombreDeUsuario = gUsuario
                            .Registro = 0
                            .ProcesoDeOperacion = AgregandoRegistro
                            .InicializarControl()
                        End With
                        .WindowState = FormWindowState.Normal
                        .Tag = Me.Tag
                        .ShowDialog(Me)
                    End With

                    AccionPaginaEspecifica()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Requires at least one grid row and a non-negative gRenglon. The key in column dgv_Id of that
    ''' row becomes Registro, and the matching screen opens in ModificandoRegistro mode, followed by
    ''' a reload of the current page.
    ''' </summary>
    Private Sub ClickEnBotonModificar()
        Dim lRegistro As Integer = 0

        If dgvRegistros.Rows.Count > 0 Then
            If gRenglon >= 0 Then
                Select Case pTabla
                    Case "AVI007DEP"
                        ' The cell value is converted to Integer, so these tables rely on a
                        ' numeric key in the first grid column.
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantDepartamentos
                        With iForma
                            With .UcDepartamentos1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = ModificandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "AVI009PRE"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantPresentaciones
                        With iForma
                            With .UcPresentaciones1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = ModificandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "AVI013MAR"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantMarcas
                        With iForma
                            With .UcMarcas1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = ModificandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "AVI039COL"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantColores
                        With iForma
                            With .UcColores1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = ModificandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "AVI046TAL"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantTallas
                        With iForma
                            With .UcTallas1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = ModificandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "vwProveedoresDatosCompletos"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantProveedores
                        With iForma
                            With .UcMantProveedores1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = ModificandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "vwClientesDatosCompletos"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmClientes
                        With iForma
                            .Visible = False
                            With .UcClientes1
                                .Almacen = Almacen
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = ModificandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()

                    ' SATMoneda keeps its key as a String and passes it as TdM to the currency
                    ' history screen, which runs on pSRVAdicional and pBDDAdicional rather than on
                    ' a maintenance control. The screen is shown with ShowDialog() and centred on
                    ' its parent.
                    Case "SATMoneda"
                        Dim iForma As New frmHistorialTiposDeMoneda
                        Dim Registro As String = dgvRegistros.Item(dgv_Id, gRenglon).Value

                        With iForma
                            .SRV = pSRVAdicional
                            .BDD = pBDDAdicional
                            .TdM = Registro
                            .InicializarControl()

                            .WindowState = FormWindowState.Normal
                            .StartPosition = FormStartPosition.CenterParent
                            .Tag = Me.Tag
                            .ShowDialog()
                        End With

                        AccionPaginaEspecifica()

                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rules as ClickEnBotonModificar but passes ProcesoDeOperacion
    ''' BorrandoRegistro. SATMoneda has no case here, matching its disabled Borrar button.
    ''' </summary>
    Private Sub ClickEnBotonBorrar()
        Dim lRegistro As Integer = 0

        ' These are the same guards as in Modificar: the grid must have rows and gRenglon must not
        ' be negative.
        If dgvRegistros.Rows.Count > 0 Then
            If gRenglon >= 0 Then
                Select Case pTabla
                    Case "AVI007DEP"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantDepartamentos
                        With iForma
                            With .UcDepartamentos1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = BorrandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "AVI009PRE"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantPresentaciones
                        With iForma
                            With .UcPresentaciones1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = BorrandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "AVI013MAR"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantMarcas
                        With iForma
                            With .UcMarcas1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = BorrandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "AVI039COL"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantColores
                        With iForma
                            With .UcColores1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = BorrandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "AVI046TAL"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantTallas
                        With iForma
                            With .UcTallas1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = BorrandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "vwProveedoresDatosCompletos"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmMantProveedores
                        With iForma
                            With .UcMantProveedores1
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = BorrandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()
                    Case "vwClientesDatosCompletos"
                        lRegistro = dgvRegistros.Item(dgv_Id, gRenglon).Value
                        Dim iForma As New frmClientes
                        With iForma
                            .Visible = False
                            With .UcClientes1
                                .Almacen = Almacen
                                .Servidor = pSRV
                                .BaseDeDatos = pBDD
                                .NombreDeUsuario = gUsuario
                                .Registro = lRegistro
                                .ProcesoDeOperacion = BorrandoRegistro
                                .InicializarControl()
                            End With
                            .WindowState = FormWindowState.Normal
                            .Tag = Me.Tag
                            .ShowDialog(Me)
                        End With

                        AccionPaginaEspecifica()

                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the field list, the condition and the sort for pTabla, which ProcesarCatalogo
    ''' receives. A numeric search tests the key column for equality; for example, "12" gives
    ''' "Departamento = 12". Any other text becomes a LIKE with % on both sides and single quotes
    ''' doubled; for example, O'Hara gives "Descripcion like '%O''Hara%'". An empty search is not
    ''' numeric, so it gives like '%%'.
    ''' </summary>
    Private Sub ArmaCamposParaConsulta(ByRef Campos As String, ByRef Condiciones As String, ByRef OrdenadoPor As String)
        ' A Tabla with no case leaves all three arguments as the callers passed them.
        Select Case pTabla

            Case "AVI007DEP"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[Departamento],[Descripcion],[Observaciones],[Usuario],[Fecha de actualizacion]"
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "Departamento = " & tbBuscar.Text.Trim
                Else
                    Condiciones = "Descripcion like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"
                End If
                OrdenadoPor = "[Departamento]"

            ' AVI008FAM tests Familia when the search is numeric but sorts by Departamento and
            ' then Familia.
            Case "AVI008FAM"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[Departamento],[Familia],[Descripcion],[Observaciones],[Usuario],[Fecha de actualizacion]"
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "Familia = " & tbBuscar.Text.Trim
                Else
                    Condiciones = "Descripcion like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"
                End If
                OrdenadoPor = "[Departamento],[Familia]"

            Case "AVI009PRE"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[Presentacion],[Descripcion],[Permite fracciones],[Permitir cambiar " & _
                    "cantidad de producto],[Permitir cambiar importe del producto],[Permitir " & _
                    "cambiar descripcion del producto],[Usuario],[Fecha de actualizacion]"
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "Presentacion = " & tbBuscar.Text.Trim
                Else
                    Condiciones = "Descripcion like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"
                End If
                OrdenadoPor = "[Presentacion]"

            Case "vwProveedoresDatosCompletos"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[Proveedor],[Empresa],[RFC],[Nombre],[Calle],[noExterior]," & _
                "[noInterior],[Pais],[NombrePais],[Estado],[NombreEstado],[Municipio]," & _
                "[NombreMunicipio],[Colonia],[Localidad],[CodigoPostal],[Referencia]," & _
                "[Pagina WEB],[eMail],[Telefono1],[Telefono2],[Fax],[Movil]," & _
                "[Condicion del credito],[Plazo del credito],[Periodo de tiempo]," & _
                "[DescripcionPDT],[Equivalencia en dias],[Ultima compra],[Banco]," & _
                "[NombreBanco],[Numero de cuenta],[Clabe bancaria],[Bitacora],[Activo],[Usuario],[Fecha de actualizacion]"
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "Proveedor = " & tbBuscar.Text.Trim
                Else
                    ' Proveedores matches the text in either Empresa or Nombre, with the OR
                    ' wrapped in parentheses as one condition, and sorts by Empresa.
                    Condiciones = "(Empresa like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%' or Nombre like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%')"
                End If
                OrdenadoPor = "[Empresa]"

            Case "vwClientesDatosCompletos"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[Cliente],[Nombre],[Calle],[noExterior],[noInterior],[RFC],[Pais]," & _
                "[NombrePais],[Estado],[NombreEstado],[Municipio],[NombreMunicipio],[NombreColonia]," & _
                "[NombreLocalidad],[CodigoPostal],[Referencia]," & _
                "[Telefono],[Extension],[Movil],[e-mail1],[e-mail2],[Limite de credito]," & _
                "[Lista de precios asignada],[Activo],[Enviar factura por correo],[Enviar xml por correo],[UsoCFDI],[ClaveRegimenFiscal],[RegimenFiscal],[Usuario],[Fecha de actualizacion]"
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "Cliente = " & tbBuscar.Text.Trim
                Else
                    ' Clientes tests Cliente when the search is numeric, and otherwise searches
                    ' and sorts by Nombre.
                    Condiciones = "Nombre like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"
                End If
                OrdenadoPor = "[Nombre]"

            Case "AVI013MAR"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[Marca],[Descripcion],[Usuario],[Fecha de actualizacion]"
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "Marca = " & tbBuscar.Text.Trim
                Else
                    Condiciones = "Descripcion like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"
                End If
                OrdenadoPor = "[Marca]"

            Case "SATClaveUnidad"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[ClaveUnidad],[Nombre],[Descripcion],[Nota],[InicioVigencia],[FinVigencia],[Simbolo],[Predeterminado]"
                ' SATClaveUnidad tests ClaveUnidad when the search is numeric, and otherwise
                ' searches Nombre rather than Descripcion.
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "ClaveUnidad = " & tbBuscar.Text.Trim
                Else
                    Condiciones = "Nombre like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"
                End If
                OrdenadoPor = "[ClaveUnidad]"

            Case "AVI039COL"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[Color],[Descripcion],[Color abreviado],[Usuario],[Fecha de actualizacion]"
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "Color = " & tbBuscar.Text.Trim
                Else
                    Condiciones = "Descripcion like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"
                End If
                OrdenadoPor = "[Color]"

            Case "AVI046TAL"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[Talla],[Descripcion],[Medida abreviada],[Usuario],[Fecha de actualizacion]"
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "Talla = " & tbBuscar.Text.Trim
                Else
                    Condiciones = "Descripcion like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"
                End If
                OrdenadoPor = "[Talla]"

            Case "SATBancos"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[Banco],[Descripcion],[RazonSocial]"
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "Banco = " & tbBuscar.Text.Trim
                Else
                    Condiciones = "Descripcion like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"
                End If
                ' SATBancos and SATMoneda sort by Descripcion rather than by their key.
                OrdenadoPor = "[Descripcion]"

            Case "SATMoneda"
                'Armar campos para grid, condiciones de búsqueda y orden.
                Campos = "[Moneda],[Descripcion]"
                If IsNumeric(tbBuscar.Text.Trim) Then
                    Condiciones = "Moneda = " & tbBuscar.Text.Trim
                Else
                    Condiciones = "Descripcion like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"
                End If
                OrdenadoPor = "[Descripcion]"

        End Select
    End Sub

    ''' <summary>
    ''' Setting tbActualizar to "A" requests a refresh of the current page. Clearing it afterwards
    ''' runs this handler again with empty text, which does nothing, and lets a later "A" start a
    ''' new refresh.
    ''' </summary>
    Private Sub tbActualizar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbActualizar.TextChanged
        If tbActualizar.Text.Trim = "A" Then
            AccionPaginaEspecifica()
            tbActualizar.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Every change to tbPagina's text made while the box does not have focus reloads the grid,
    ''' including changes made by code. Load, the navigation methods and BuscarInformacion write
    ''' tbPagina, so each of those writes can run a second query for the page just written. What
    ''' the user types in the box is loaded by the Enter handler.
    ''' </summary>
    Private Sub tbPagina_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPagina.TextChanged
        If Not tbPagina.Focused Then AccionPaginaEspecifica()
    End Sub
#End Region

End Class
