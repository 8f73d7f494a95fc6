Imports ExcelDataReader

Namespace aviActualizaDsdExcel

    ' Actualiza los productos del almacen desde la primera hoja de un libro de Excel (.xlsx o
    ' .xls): su primer renglon nombra los campos, Producto (la clave) y las columnas de AVI015PRO
    ' o la descripcion de una lista de precios (su precio). Vista previa muestra la hoja;
    ' Actualizar cambia los productos que existen (las celdas vacias no cambian) y avisa las
    ' claves que no existen. Se arma solo: el programa no llama a InicializarControl.
    Public Class ucActualizaDsdExcel
        Inherits clsProcGenerales.ucBase

        Private Const Titulo As String = "ACTUALIZA DESDE EXCEL"
        Private ReadOnly txtArchivo As New TextBox With {.Width = 300}
        Private ReadOnly dgvHoja As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Private WithEvents btnExaminar As New Button With {.Text = "Examinar..."}
        Private WithEvents btnVistaPrevia As New Button With {.Text = "Vista previa", .AutoSize = True}
        Private WithEvents btnActualizar As New Button With {.Text = "Actualizar"}
        ''' <summary>
        ''' Holds the last sheet that was read and had a Producto column; it is Nothing otherwise,
        ''' and btnActualizar_Click stops on Nothing.
        ''' </summary>
        Private Hoja As DataTable

        Public Sub New()
            Dim Campos As TableLayoutPanel = clsProcGenerales.clsProcGenerales.Renglones("Archivo", txtArchivo, btnExaminar, btnVistaPrevia, btnActualizar)
            Campos.Dock = DockStyle.Top
            Campos.Height = 110
            Controls.AddRange({dgvHoja, Campos})
        End Sub

        Private Sub btnExaminar_Click(sender As Object, e As EventArgs) Handles btnExaminar.Click
            Using Dialogo As New OpenFileDialog With {.Filter = "Libros de Excel (*.xlsx;*.xls)|*.xlsx;*.xls"}
                If Dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
                txtArchivo.Text = Dialogo.FileName
            End Using
            ' Choosing a file previews it at once; cancelling the dialog leaves the path and the
            ' grid as they were.
            VistaPrevia()
        End Sub

        ' Lee la hoja; sin la columna Producto la rechaza.
        Private Sub VistaPrevia() Handles btnVistaPrevia.Click
            ' Cleared before reading, so a failed or rejected read leaves nothing for Actualizar
            ' to use.
            Hoja = Nothing
            dgvHoja.DataSource = Nothing
            Dim Leida As New DataTable
            Try
                ' The reader detects .xlsx or .xls from the stream, and because NextResult is
                ' never called only the first sheet is read.
                Using Flujo As IO.Stream = IO.File.OpenRead(txtArchivo.Text.Trim), Lector As IExcelDataReader = ExcelReaderFactory.CreateReader(Flujo)
                    Do While Lector.Read()
                        Dim Valores(Lector.FieldCount - 1) As Object
                        For i As Integer = 0 To Lector.FieldCount - 1
                            ' Empty cells come back as Nothing and are stored as DBNull, which the
                            ' empty-cell check in btnActualizar_Click skips.
                            Valores(i) = If(Lector.GetValue(i), DBNull.Value)
                        Next
                        If Leida.Columns.Count = 0 Then
                            ' The first row becomes the column names; a blank header gets a
                            ' default name such as Column1, and a repeated header throws, which
                            ' the Catch reports as an unreadable file.
                            Array.ForEach(Valores, Sub(v) Leida.Columns.Add(v.ToString.Trim))
                        Else
                            Leida.Rows.Add(Valores)
                        End If
                    Loop
                End Using
            Catch ex As Exception
                MsgBox("No se pudo leer el archivo. " & ex.Message, MsgBoxStyle.Critical, Titulo)
                Exit Sub
            End Try
            If Not Leida.Columns.Contains("Producto") Then
                MsgBox("La hoja no tiene la columna Producto (la clave de los productos). No se actualiza nada.", MsgBoxStyle.Exclamation, Titulo)
                Exit Sub
            End If
            Hoja = Leida
            dgvHoja.DataSource = Hoja
        End Sub

        Private Sub btnActualizar_Click(sender As Object, e As EventArgs) Handles btnActualizar.Click
            ' The file is read again, so the update uses the file as it is now rather than an
            ' older preview.
            VistaPrevia()
            If Hoja Is Nothing Then Exit Sub
            ' Loaded once; it serves both as the set of existing keys for this almacen and as the
            ' list of product columns a header may name.
            Dim Productos As DataTable = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT * FROM AVI015PRO WHERE [Almacen] = @Almacen", "@Almacen", Almacen)
            Dim Listas As DataTable = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Lista de precios], [Descripcion] FROM AVI024PGE")
            Dim Existen As New HashSet(Of Integer)(From p As DataRow In Productos.Rows Select CInt(p("Producto")))
            Dim NoExisten As New List(Of String)
            Dim Actualizados As Integer = 0
            Try
                For Each Renglon As DataRow In Hoja.Rows
                    Dim Clave As String = Renglon("Producto").ToString.Trim
                    ' Rows with a blank key are skipped and not reported.
                    If Clave = "" Then Continue For
                    ' A key such as "A12", or a number with no product in this almacen, is
                    ' collected and listed in the final message.
                    If Not IsNumeric(Clave) OrElse Not Existen.Contains(CInt(Clave)) Then
                        NoExisten.Add(Clave)
                        Continue For
                    End If
                    ' Usuario and the update time are always written, even when every other cell
                    ' of the row is empty.
                    Dim Valores As New Dictionary(Of String, Object) From {{"Usuario", NombreDeUsuario}, {"Fecha de actualizacion", Now}}
                    For Each Columna As DataColumn In Hoja.Columns
                        ' Empty cells are skipped, so the stored value of that field stays
                        ' unchanged.
                        If IsDBNull(Renglon(Columna)) OrElse Renglon(Columna).ToString.Trim = "" Then Continue For
                        ' A header matches a price list by its description, trimmed and ignoring
                        ' case: "menudeo" matches "Menudeo ".
                        Dim Lista As DataRow = Listas.Rows.Cast(Of DataRow).FirstOrDefault(Function(l) String.Equals(l("Descripcion").ToString.Trim, Columna.ColumnName, StringComparison.OrdinalIgnoreCase))
                        If Lista IsNot Nothing Then
                            ' Price lists take precedence over a product column of the same name,
                            ' and each price is saved right away, before the product row itself is
                            ' written.
                            clsAVI5.clsMantProductos.Precio(Servidor, BaseDeDatos, Almacen, CInt(Clave), Lista("Lista de precios"), CDec(Renglon(Columna)), NombreDeUsuario)
                        ElseIf Productos.Columns.Contains(Columna.ColumnName) AndAlso Not {"Almacen", "Producto", "Existencia", "Usuario", "Fecha de actualizacion"}.Contains(Productos.Columns(Columna.ColumnName).ColumnName) Then
                            Valores(Productos.Columns(Columna.ColumnName).ColumnName) = Renglon(Columna)
                        End If
                    Next
                    clsAVI5.clsAccesarBdD.GrabaRegistro(Servidor, BaseDeDatos, "AVI015PRO", "Producto", CInt(Clave), "Almacen", Almacen, Valores, 3)
                    Actualizados += 1
                Next
            Catch ex As Exception
                ' An error stops the loop; products already saved stay saved, and so can prices of
                ' the product that failed, since they are written before GrabaRegistro. If the
                ' fourth valid product fails, the message says 3.
                MsgBox("Se actualizaron " & Actualizados & " productos; el siguiente no se pudo actualizar. " & ex.Message, MsgBoxStyle.Critical, Titulo)
                Exit Sub
            End Try
            MsgBox("Se actualizaron " & Actualizados & " productos." & If(NoExisten.Count = 0, "", " No existen los productos: " & String.Join(", ", NoExisten) & "."), MsgBoxStyle.Information, Titulo)
        End Sub
    End Class
End Namespace
