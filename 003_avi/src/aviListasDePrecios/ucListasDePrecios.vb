Namespace aviListasDePrecios

    ' Ajuste de una lista de precios: los productos del almacen con precio en la lista (de un
    ' departamento, familia o marca si se eligen) suben o bajan el porcentaje dado. Vista previa
    ' muestra el precio anterior y el nuevo; Aplicar los graba.
    Public Class ucListasDePrecios
        Inherits clsProcGenerales.ucBase

        ''' <summary>
        ''' Not ReadOnly: they are built in InicializarControl, when Servidor and BaseDeDatos are
        ''' known.
        ''' </summary>
        Private cboLista, cboDepartamento, cboFamilia, cboMarca As clsProcGenerales.cboCatalogo
        Private ReadOnly txtPorcentaje As New TextBox
        Private ReadOnly dgvPrecios As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Private WithEvents btnVistaPrevia As New Button With {.Text = "Vista previa", .AutoSize = True}
        Private WithEvents btnAplicar As New Button With {.Text = "Aplicar"}

        Public Overrides Sub InicializarControl()
            cboLista = New clsProcGenerales.cboCatalogo(Servidor, BaseDeDatos, "AVI024PGE", "Lista de precios")
            cboDepartamento = New clsProcGenerales.cboCatalogo(Servidor, BaseDeDatos, "AVI007DEP", "Departamento")
            ' cboFamilia gets cboDepartamento as its last argument.
            cboFamilia = New clsProcGenerales.cboCatalogo(Servidor, BaseDeDatos, "AVI008FAM", "Familia", cboDepartamento)
            cboMarca = New clsProcGenerales.cboCatalogo(Servidor, BaseDeDatos, "AVI013MAR", "Marca")
            Dim Campos As TableLayoutPanel = clsProcGenerales.clsProcGenerales.Renglones("Lista de precios", cboLista, "Departamento", cboDepartamento, "Familia", cboFamilia,
                                                                                          "Marca", cboMarca, "Porcentaje", txtPorcentaje, btnVistaPrevia, btnAplicar)
            Campos.Dock = DockStyle.Top
            Campos.Height = 220
            ' Clearing first means another call to InicializarControl replaces the controls
            ' instead of adding a second set.
            Controls.Clear()
            Controls.AddRange({dgvPrecios, Campos})
            dgvPrecios.DataSource = Nothing
        End Sub

        ' Los precios que cambian, con el anterior y el nuevo; Nothing si falta la lista o el porcentaje no es un numero.
        Private Function Precios() As DataTable
            ' A DBNull Valor means no list was chosen.
            If IsDBNull(cboLista.Valor) Then
                MsgBox("Elija la lista de precios.", MsgBoxStyle.Exclamation, "DATOS INCOMPLETOS")
                Return Nothing
            End If
            If Not IsNumeric(txtPorcentaje.Text) Then
                MsgBox("El porcentaje debe ser un número.", MsgBoxStyle.Exclamation, "DATOS INCORRECTOS")
                txtPorcentaje.Focus()
                Return Nothing
            End If
            ' The inner join keeps only products that already have a price in this list; products
            ' without one are not touched.
            Dim Sql As String = "SELECT p.[Producto], p.[Descripcion], l.[Precio] AS [Precio anterior] FROM AVI015PRO p JOIN AVI042PLP l ON l.[Almacen] = p.[Almacen] AND l.[Producto] = p.[Producto] WHERE p.[Almacen] = @Almacen AND l.[Lista de precios] = @Lista"
            For Each Filtro In {cboDepartamento, cboFamilia, cboMarca}
                ' Each chosen filter adds a condition on the column named by its Clave; the
                ' parameters passed next are named @Departamento, @Familia and @Marca, so they
                ' match only when Clave is one of those names. All three are passed whether used
                ' or not.
                If Not IsDBNull(Filtro.Valor) Then Sql &= " AND p.[" & Filtro.Clave & "] = @" & Filtro.Clave
            Next
            Dim Tabla As DataTable = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, Sql & " ORDER BY p.[Producto]", "@Almacen", Almacen, "@Lista", cboLista.Valor,
                                                                 "@Departamento", cboDepartamento.Valor, "@Familia", cboFamilia.Valor, "@Marca", cboMarca.Valor)
            Tabla.Columns.Add("Precio nuevo", GetType(Decimal))
            For Each Renglon As DataRow In Tabla.Rows
                ' Example: 120.00 at 10 gives 132.00; at -15 gives 102.00. Math.Round uses
                ' banker's rounding, so 2.50 at 5 (2.625) becomes 2.62.
                Renglon("Precio nuevo") = Math.Round(CDec(Renglon("Precio anterior")) * (1 + CDec(txtPorcentaje.Text) / 100), 2)
            Next
            ' Both buttons show the result, so what is saved is also what appears in the grid.
            dgvPrecios.DataSource = Tabla
            Return Tabla
        End Function

        Private Sub btnVistaPrevia_Click(sender As Object, e As EventArgs) Handles btnVistaPrevia.Click
            ' The table is only shown; nothing is saved.
            Precios()
        End Sub

        Private Sub btnAplicar_Click(sender As Object, e As EventArgs) Handles btnAplicar.Click
            ' Prices are recomputed from the stored ones, not taken from the preview; applying
            ' twice compounds, 100 at 10 becomes 110, then 121.
            Dim Tabla As DataTable = Precios()
            If Tabla Is Nothing Then Exit Sub
            For Each Renglon As DataRow In Tabla.Rows
                ' Saves each new price for this list, one call per product.
                clsAVI5.clsMantProductos.Precio(Servidor, BaseDeDatos, Almacen, Renglon("Producto"), cboLista.Valor, Renglon("Precio nuevo"), NombreDeUsuario)
            Next
            ' The count is every row read, including any whose price came out the same.
            MsgBox("Se cambiaron " & Tabla.Rows.Count & " precios de la lista " & cboLista.Text & ".", MsgBoxStyle.Information, "LISTA DE PRECIOS")
        End Sub
    End Class
End Namespace
