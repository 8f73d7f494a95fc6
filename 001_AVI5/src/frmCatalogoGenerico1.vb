' ***********************************************************************
'
'	frmCatalogoGenerico1
'
' ***********************************************************************

Imports System.Data
Imports System.Data.SqlClient

Public Class frmCatalogoGenerico1
    '
    ' Propiedades
    '
    Public WriteOnly Property SRV() As String
        Set(value As String)
            pSRV = value
        End Set
    End Property

    Public WriteOnly Property BDD() As String
        Set(value As String)
            pBDD = value
        End Set
    End Property

    Public WriteOnly Property Nivel1() As String
        Set(value As String)
            pNivel1 = value
        End Set
    End Property

    Public WriteOnly Property TablaN1() As String
        Set(value As String)
            pTablaN1 = value
        End Set
    End Property

    Public WriteOnly Property Tabla() As String
        Set(value As String)
            pTabla = value
        End Set
    End Property

    ' 
    ' Eventos
    '
    Private Sub dgvRegistros_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRegistros.CellDoubleClick
        ' A double click on the column header arrives with RowIndex -1. It is ignored so that no
        ' record is opened from the header.
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        ' The clicked cell is stored in gRenglon and gColumna before calling
        ' ClickEnBotonModificar, which reads the record id from row gRenglon.
        gRenglon = e.RowIndex
        gColumna = e.ColumnIndex
        ClickEnBotonModificar()
    End Sub

    Private Sub dgvRegistros_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRegistros.CellEnter
        ' CellEnter and RowEnter keep gRenglon pointing at the current row. Modificar and Borrar
        ' act on that row, whether they are started by button or by double click.
        gColumna = e.ColumnIndex
        gRenglon = e.RowIndex
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        BuscarInformacion()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        ClickEnBotonNuevo()
    End Sub

    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        ClickEnBotonBorrar()
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        ClickEnBotonModificar()
    End Sub

    Private Sub btnInicio_Click(sender As Object, e As EventArgs) Handles btnInicio.Click
        AccionTeclaInicio()
    End Sub

    Private Sub btnAtras_Click(sender As Object, e As EventArgs) Handles btnAtras.Click
        AccionFlechaIzquierda()
    End Sub

    Private Sub btnAdelante_Click(sender As Object, e As EventArgs) Handles btnAdelante.Click
        AccionFlechaDerecha()
    End Sub

    Private Sub btnFinal_Click(sender As Object, e As EventArgs) Handles btnFinal.Click
        AccionTeclaFin()
    End Sub

    Private Sub dgvRegistros_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvRegistros.EditingControlShowing
        ' Only text editing cells are affected. Whatever the user types in them is shown in upper
        ' case.
        Dim tbCelda As TextBox = TryCast(e.Control, TextBox)

        If tbCelda IsNot Nothing Then
            tbCelda.CharacterCasing = CharacterCasing.Upper
        End If
    End Sub

    Private Sub tbBuscar_GotFocus(sender As Object, e As EventArgs) Handles tbBuscar.GotFocus
        tbBuscar.BackColor = System.Drawing.Color.Yellow
    End Sub

    Private Sub frmCatalogoGenerico1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' PageDown, Left, NumPad4 and NumPad9 all load the previous page, while PageUp, Right,
        ' NumPad6 and NumPad3 load the next one. NumPad5, Up, NumPad2 and NumPad8 are matched but
        ' do nothing.
        Select Case e.KeyCode
            ' End and NumPad1 go to the last page, Home and NumPad7 to the first page.
            Case Keys.End, Keys.NumPad1
                AccionTeclaFin()

            Case Keys.Home, Keys.NumPad7
                AccionTeclaInicio()

            Case Keys.PageDown, Keys.Left, Keys.NumPad4, Keys.NumPad9
                AccionFlechaIzquierda()

            Case Keys.PageUp, Keys.Right, Keys.NumPad6, Keys.NumPad3
                AccionFlechaDerecha()

            Case Keys.Enter
                AccionTeclaIntro(True)

            Case Keys.NumPad5

            Case Keys.Up

            Case Keys.NumPad2

            Case Keys.NumPad8

        End Select
    End Sub

    Private Sub tbPagina_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbPagina.KeyPress
        Dim LaTecla As Short

        ' Enter clamps the typed page into the range 1 to the page count and then loads it. For
        ' example, 9 with 4 pages becomes 4, and 0 or empty text becomes 1. With a page count of
        ' 0, any positive page is set to 0.
        If e.KeyChar = ControlChars.Cr Then
            Dim lPagina As Integer = 0
            Dim lPaginas As Integer = 0

            If IsNumeric(tbPagina.Text) Then
                lPagina = CInt(tbPagina.Text)
            End If
            If IsNumeric(tbPaginas.Text) Then
                lPaginas = CInt(tbPaginas.Text)
            End If

            If lPagina > 0 Then
                If lPagina > lPaginas Then
                    tbPagina.Text = lPaginas
                End If
            Else
                tbPagina.Text = 1
            End If

            ' The wait cursor is set and DoEvents lets it paint before the blocking database call.
            ' The same pattern appears in every paging method.
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            AccionPaginaEspecifica()

            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        Else
            ' Any other key is passed through SoloNumeros. When it returns 0, the keystroke is
            ' marked handled, so that character never reaches the box.
            LaTecla = Asc(UCase(e.KeyChar))
            LaTecla = oProcGenerales.SoloNumeros(LaTecla, False)

            If LaTecla = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub tbBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbBuscar.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            BuscarInformacion()
        End If
    End Sub

    Private Sub frmCatalogoGenerico1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' AVI007DEP is the only Nivel1 value that gets a caption. For any other value the label
        ' keeps its designer text.
        Select Case pNivel1.Trim
            Case "AVI007DEP"
                lblNivel1.Text = "DEPARTAMENTO"
        End Select

        ' The department combo is filled before InicializarCombos picks an item, because
        ' ArmaCamposParaConsulta looks up the department id through ArrNivel1 by the selected
        ' index. If picking the first item changes the selection, cbNivel1_SelectedIndexChanged
        ' also loads page 1, since LlenandoCombos is already back to False.
        LlenarCombos()

        InicializarCombos()

        tbPagina.Text = "1"

        AccionTeclaInicio()

        dgvRegistros.AutoResizeColumns()
        dgvRegistros.RowsDefaultCellStyle.BackColor = Color.White
        dgvRegistros.AlternatingRowsDefaultCellStyle.BackColor = Color.SkyBlue

        dgvRegistros.Refresh()
    End Sub

    Private Sub tbBuscar_LostFocus(sender As Object, e As EventArgs) Handles tbBuscar.LostFocus
        tbBuscar.BackColor = System.Windows.Forms.Control.DefaultBackColor
    End Sub

    Private Sub dgvRegistros_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles dgvRegistros.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.Right, Keys.Left, Keys.Enter, Keys.NumPad1, Keys.NumPad4, Keys.NumPad5, Keys.NumPad6, Keys.NumPad7, e.IsInputKey

        End Select
    End Sub

    Private Sub dgvRegistros_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRegistros.RowEnter
        gColumna = e.ColumnIndex
        gRenglon = e.RowIndex
    End Sub

    Private Sub cbNivel1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbNivel1.SelectedIndexChanged
        ' LlenandoCombos suppresses reloads while ConsultarNivel1 is refilling the combo. Only a
        ' real change of department reloads the grid from page 1.
        If LlenandoCombos = False Then
            tbPagina.Text = "1"

            AccionTeclaInicio()

            dgvRegistros.AutoResizeColumns()
            dgvRegistros.RowsDefaultCellStyle.BackColor = Color.White
            dgvRegistros.AlternatingRowsDefaultCellStyle.BackColor = Color.SkyBlue

            dgvRegistros.Refresh()
        End If
    End Sub

    Private Sub tbBuscar_TextChanged(sender As Object, e As EventArgs) Handles tbBuscar.TextChanged
        ' Typing only filters rows already on the current page, on the client side. Enter or
        ' btnBuscar re-query the database with the search text through ArmaCamposParaConsulta.
        FiltrarGrid()
    End Sub

    '
    ' Métodos
    '

    ' Este método arma los campos para el query del DataSet.
    ' Arma también la condición, de acuerdo a la tabla.
    Private Sub ArmaCamposParaConsulta(ByRef Campos As String, ByRef Condiciones As String, ByRef OrdenadoPor As String)
        ' lNivel1 stays 0 when the combo shows no text, so the condition then reads Departamento =
        ' 0.
        Dim lNivel1 As Integer = 0
        Dim lFamilia As Long = 0

        If cbNivel1.Text.Trim > "" Then
            lNivel1 = ArrNivel1(cbNivel1.SelectedIndex)
        End If

        ' Only AVI008FAM is handled. For any other table the three ByRef strings are returned as
        ' they came in.
        Select Case pTabla
            Case "AVI008FAM"
                Campos = "[Familia],[Descripcion],[Observaciones],[Usuario],[Fecha de actualizacion]"

                Condiciones = "Departamento = " & lNivel1

                ' A search text that parses as a whole number filters by family code. Anything
                ' else filters by description. For department 3, the text "12" gives "Departamento
                ' = 3 and Familia = 12", and "caja" gives "Departamento = 3 and Descripcion like
                ' '%caja%'". An empty box gives like '%%'.
                If Long.TryParse(tbBuscar.Text.Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, lFamilia) Then

                    Condiciones &= " and "
                    Condiciones &= "Familia = " & lFamilia.ToString(System.Globalization.CultureInfo.InvariantCulture)

                Else


                    Condiciones &= " and "
                    ' Single quotes are doubled before being put inside the SQL literal, so O'NEIL
                    ' is sent as O''NEIL.
                    Condiciones &= "Descripcion like '%" & tbBuscar.Text.Trim.Replace("'", "''") & "%'"

                End If

                OrdenadoPor = "Descripcion"

        End Select
    End Sub

    Private Sub AccionTeclaInicio()
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' The first page is always requested, whatever tbPagina holds.
        Dim lPagina As Integer = 1
        Dim lPaginas As Integer = 0

        Dim lCampos
        Dim lCondiciones
        Dim lOrdenadoPor

        GroupBox1.Visible = True
        GroupBox1.Enabled = True

        ArmaCamposParaConsulta(lCampos, lCondiciones, lOrdenadoPor)

        ' Fields, condition and order are rebuilt on each call, so the current department and
        ' search text always apply. After the call, tbPagina and tbPaginas are set from lPagina
        ' and lPaginas as they stand.
        oAccBDD.ProcesarCatalogo(pSRV, pBDD, pTabla, lCampos, lCondiciones, lOrdenadoPor, dgvRegistros, lPagina, lTamañoDePagina, lPaginas)

        tbPagina.Text = CStr(lPagina)
        tbPaginas.Text = CStr(lPaginas)

        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub AccionTeclaFin()
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Dim lPagina As Integer = 0
        Dim lPaginas As Integer = 0

        Dim lCampos
        Dim lCondiciones
        Dim lOrdenadoPor

        ' The last page is requested by using the page count shown in tbPaginas as the page
        ' number.
        If IsNumeric(tbPaginas.Text) Then
            Integer.TryParse(tbPaginas.Text, lPagina)
        End If

        If lPagina > Integer.Parse(tbPaginas.Text.Trim) Then
            lPagina = Integer.Parse(tbPaginas.Text.Trim)
        End If

        GroupBox1.Visible = True
        GroupBox1.Enabled = True

        ArmaCamposParaConsulta(lCampos, lCondiciones, lOrdenadoPor)

        oAccBDD.ProcesarCatalogo(pSRV, pBDD, pTabla, lCampos, lCondiciones, lOrdenadoPor, dgvRegistros, lPagina, lTamañoDePagina, lPaginas)

        tbPagina.Text = CStr(lPagina)
        tbPaginas.Text = CStr(lPaginas)

        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub AccionFlechaIzquierda()
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Dim lPagina As Integer = 0
        Dim lPaginas As Integer = 0

        Dim lCampos
        Dim lCondiciones
        Dim lOrdenadoPor

        If IsNumeric(tbPagina.Text) Then
            Integer.TryParse(tbPagina.Text, lPagina)
        End If

        ' Page 1 minus 1 gives 0, which is clamped back to 1, so on the first page this reloads
        ' page 1.
        lPagina -= 1

        If lPagina < 1 Then
            lPagina = 1
        End If

        GroupBox1.Visible = True
        GroupBox1.Enabled = True

        ArmaCamposParaConsulta(lCampos, lCondiciones, lOrdenadoPor)

        oAccBDD.ProcesarCatalogo(pSRV, pBDD, pTabla, lCampos, lCondiciones, lOrdenadoPor, dgvRegistros, lPagina, lTamañoDePagina, lPaginas)

        tbPagina.Text = CStr(lPagina)
        tbPaginas.Text = CStr(lPaginas)

        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub AccionFlechaDerecha()
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Dim lPagina As Integer = 0
        Dim lPaginas As Integer = 0

        Dim lCampos
        Dim lCondiciones
        Dim lOrdenadoPor

        If IsNumeric(tbPagina.Text) Then
            Integer.TryParse(tbPagina.Text, lPagina)
        End If

        ' The next page is capped at the page count, so page 3 of 3 reloads page 3. When tbPaginas
        ' holds 0 or no number, the page sent is 0.
        lPagina += 1

        If IsNumeric(tbPaginas.Text) Then
            Integer.TryParse(tbPaginas.Text, lPaginas)
        End If

        If lPagina > lPaginas Then
            lPagina = lPaginas
        End If

        GroupBox1.Visible = True
        GroupBox1.Enabled = True

        ArmaCamposParaConsulta(lCampos, lCondiciones, lOrdenadoPor)

        oAccBDD.ProcesarCatalogo(pSRV, pBDD, pTabla, lCampos, lCondiciones, lOrdenadoPor, dgvRegistros, lPagina, lTamañoDePagina, lPaginas)

        tbPagina.Text = CStr(lPagina)
        tbPaginas.Text = CStr(lPaginas)

        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub AccionTeclaIntro(Esconder As Boolean)
    End Sub

    ''' <summary>
    ''' The page typed in tbPagina is reloaded as it stands, and non-numeric text sends page 0.
    ''' tbPagina's Enter handler clamps the value before calling this. The three maintenance buttons
    ''' call it after their dialog closes, to show the changes on the same page.
    ''' </summary>
    Private Sub AccionPaginaEspecifica()
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Dim lPagina As Integer = 0
        Dim lPaginas As Integer = 0

        Dim lCampos
        Dim lCondiciones
        Dim lOrdenadoPor

        If IsNumeric(tbPagina.Text) Then
            lPagina = CInt(tbPagina.Text.Trim)
        End If

        GroupBox1.Visible = True
        GroupBox1.Enabled = True

        ArmaCamposParaConsulta(lCampos, lCondiciones, lOrdenadoPor)

        oAccBDD.ProcesarCatalogo(pSRV, pBDD, pTabla, lCampos, lCondiciones, lOrdenadoPor, dgvRegistros, lPagina, lTamañoDePagina, lPaginas)

        tbPagina.Text = CStr(lPagina)
        tbPaginas.Text = CStr(lPaginas)

        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub BuscarInformacion()
        ' A new search starts from page 1, because the old page number may not exist under the new
        ' condition.
        tbPagina.Text = "1"
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        AccionTeclaInicio()

        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub ClickEnBotonNuevo()
        ' A family needs a department.
        If cbNivel1.SelectedIndex < 0 Then Exit Sub
        Select Case pTabla
            Case "AVI008FAM"
                ' The maintenance control receives the connection, user, department and operation
                ' before InicializarControl. Initialization has to come after these assignments,
                ' and the form is then shown modally.
                frmMantFamilias.UcFamilias1.Servidor = pSRV
                frmMantFamilias.UcFamilias1.BaseDeDatos = pBDD
                frmMantFamilias.UcFamilias1.NombreDeUsuario = gNombre
                frmMantFamilias.UcFamilias1.Nivel1 = ArrNivel1(cbNivel1.SelectedIndex)
                ' Nuevo sends Registro 0 with ProcesoDeOperacion AgregandoRegistro.
                frmMantFamilias.UcFamilias1.Registro = 0
                frmMantFamilias.UcFamilias1.ProcesoDeOperacion = AgregandoRegistro
                frmMantFamilias.UcFamilias1.InicializarControl()

                frmMantFamilias.ShowDialog()

                ' ShowDialog blocks until the maintenance form closes, so the reload here sees
                ' what the dialog saved.
                AccionPaginaEspecifica()
        End Select
    End Sub

    Private Sub ClickEnBotonModificar()
        ' gRenglon can be left from rows no longer shown, e.g. after a search with no rows.
        If gRenglon >= dgvRegistros.Rows.Count Then Exit Sub
        Select Case pTabla
            Case "AVI008FAM"
                frmMantFamilias.UcFamilias1.Servidor = pSRV
                frmMantFamilias.UcFamilias1.BaseDeDatos = pBDD
                frmMantFamilias.UcFamilias1.NombreDeUsuario = gNombre
                frmMantFamilias.UcFamilias1.Nivel1 = ArrNivel1(cbNivel1.SelectedIndex)
                ' Column dgv_Id (0) of the stored row holds the record key passed to the
                ' maintenance control. Modificar and Borrar differ only in ProcesoDeOperacion.
                frmMantFamilias.UcFamilias1.Registro = CInt(dgvRegistros.Item(dgv_Id, gRenglon).Value)
                frmMantFamilias.UcFamilias1.ProcesoDeOperacion = ModificandoRegistro
                frmMantFamilias.UcFamilias1.InicializarControl()

                frmMantFamilias.ShowDialog()

                AccionPaginaEspecifica()
        End Select
    End Sub

    Private Sub ClickEnBotonBorrar()
        If gRenglon >= dgvRegistros.Rows.Count Then Exit Sub
        Select Case pTabla
            Case "AVI008FAM"
                frmMantFamilias.UcFamilias1.Servidor = pSRV
                frmMantFamilias.UcFamilias1.BaseDeDatos = pBDD
                frmMantFamilias.UcFamilias1.NombreDeUsuario = gNombre
                frmMantFamilias.UcFamilias1.Nivel1 = ArrNivel1(cbNivel1.SelectedIndex)
                frmMantFamilias.UcFamilias1.Registro = CInt(dgvRegistros.Item(dgv_Id, gRenglon).Value)
                frmMantFamilias.UcFamilias1.ProcesoDeOperacion = BorrandoRegistro
                frmMantFamilias.UcFamilias1.InicializarControl()

                frmMantFamilias.ShowDialog()

                AccionPaginaEspecifica()
        End Select
    End Sub

    Private Sub ConsultarNivel1()
        Dim lReader As SqlClient.SqlDataReader = Nothing

        ' The reader returns departments, and LlenarCombo fills the combo items and ArrNivel1
        ' together. Item i of cbNivel1 then corresponds to department id ArrNivel1(i). When the
        ' reader has no rows, the combo keeps its previous items. The reader is closed in both
        ' cases.
        lReader = oConsDepartamentos.ConsultaDepartamentosPorNombre(pBDD, pSRV)

        If lReader.HasRows Then
            cbNivel1.Items.Clear()

            oProcGenerales.LlenarCombo(cbNivel1, ArrNivel1, lReader, "Departamento", "Descripcion", Nothing, Nothing)
        End If
        lReader.Close()
    End Sub

    Private Sub FiltrarGrid()
        If tbBuscar.Text.Trim > "" Then
            ' The grid is hidden while rows change visibility, so it is not redrawn once per row.
            dgvRegistros.Visible = False

            For Row = 0 To dgvRegistros.Rows.Count - 1
                Try
                    ' The comparison uses column dgv_Descripcion (1) and is case-sensitive. A row
                    ' whose value throws, such as an empty cell, is skipped and keeps its current
                    ' visibility.
                    If dgvRegistros.Item(dgv_Descripcion, Row).Value.Contains(tbBuscar.Text.Trim) Then
                        dgvRegistros.Rows(Row).Visible = True
                    Else
                        ' The current cell is cleared before hiding a row, because a DataGridView
                        ' refuses to hide the row that holds the current cell.
                        dgvRegistros.CurrentCell = Nothing
                        dgvRegistros.Rows(Row).Visible = False
                    End If
                Catch ex As Exception
                    Continue For
                End Try
            Next

            dgvRegistros.Visible = True
        Else
            ' An empty search box makes every row on the page visible again.
            For Row = 0 To dgvRegistros.Rows.Count - 1
                Try
                    dgvRegistros.Rows(Row).Visible = True
                Catch ex As Exception
                    Continue For
                End Try
            Next

        End If

    End Sub

    Private Sub InicializarCombos()
        ' With no departments the combo stays empty and the catalog opens with no rows.
        If cbNivel1.Items.Count > 0 Then cbNivel1.SelectedIndex = 0
    End Sub

    Private Sub LlenarCombos()
        ' The flag is raised for the whole fill, so selection events fired while the combo is
        ' rebuilt do not trigger queries.
        LlenandoCombos = True

        ConsultarNivel1()

        LlenandoCombos = False
    End Sub

    '
    ' Variables
    '
    Dim pSRV As String = ""
    Dim pBDD As String = ""

    Dim pNivel1 As String = ""
    Dim pTablaN1 As String = ""
    Dim pTabla As String = ""

    Dim pMostrarBotones As Boolean = False

    Dim gColumna As Integer = 0
    Dim gRenglon As Integer = 0

    ''' <summary>
    ''' This field is not used by the paging methods, because each of them declares its own local
    ''' lPagina.
    ''' </summary>
    Dim lPagina As Integer = 1
    ''' <summary>
    ''' Each call to ProcesarCatalogo asks for pages of 50 rows.
    ''' </summary>
    Dim lTamañoDePagina As Integer = 50

    Dim LlenandoCombos As Boolean = False
    ''' <summary>
    ''' ArrNivel1 is indexed in parallel with cbNivel1.Items and holds the department id for each
    ''' item.
    ''' </summary>
    Dim ArrNivel1() As Integer

    ''' <summary>
    ''' These are the grid column positions used by Modificar, Borrar and FiltrarGrid: the record id
    ''' is in column 0 and the description in column 1.
    ''' </summary>
    Private Const dgv_Id As Integer = 0
    Private Const dgv_Descripcion As Integer = 1
    Private Const dgv_Seleccionar As Integer = 2
    Private Const dgv_Columnas As Integer = 3

    Private oProcGenerales As New clsProcGenerales.clsProcGenerales
    Private oAccBDD As New clsAVI5.clsAccesarBdD
    Private oConsDepartamentos As New clsAVI5.clsConsDepartamentos
End Class
