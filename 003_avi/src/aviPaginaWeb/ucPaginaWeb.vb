Namespace aviPaginaWeb

    ' Productos del almacen para la pagina web: se marcan los que se publican y Publicar graba las
    ' marcas y sube por FTP la lista de los marcados con su precio en cada lista (productos.txt,
    ' separado por tabuladores). Se carga solo al mostrarse; Cerrar avisa con CerrarElControl.
    Public Class ucPaginaWeb
        Inherits clsProcGenerales.ucBase

        ''' <summary>
        ''' This is raised only by btnCerrar. The control never removes itself, so the host must
        ''' handle this event to close it.
        ''' </summary>
        Public Event CerrarElControl(sender As Object, e As EventArgs)
        Public Property Usuario As String
        Public Property ServicioPaginaWeb As Boolean
        Public Property ServicioWebSuspendido As Boolean
        ''' <summary>
        ''' The port and credentials go to clsFTP.Sube together with Servidor, so files upload to
        ''' the same server name used for the database.
        ''' </summary>
        Public Property PuertoFTPWeb As String
        Public Property UsuarioFTPWeb As String
        Public Property PasswordFTPWeb As String

        ''' <summary>
        ''' Rows cannot be added or deleted, so the table only ever holds Unchanged or Modified
        ''' rows, which are the only kinds btnPublicar_Click looks at.
        ''' </summary>
        Private ReadOnly dgvProductos As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
        Private WithEvents btnPublicar As New Button With {.Text = "Publicar"}
        Private WithEvents btnCerrar As New Button With {.Text = "Cerrar"}

        Public Sub New()
            ' The order of adding matters. The grid added first is docked last, so Fill takes the
            ' space the top panel leaves. The panel, added second, is Controls(1).
            Controls.Add(dgvProductos)
            Controls.Add(New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34})
            Controls(1).Controls.AddRange({btnPublicar, btnCerrar})
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            ' This runs on each load, not in New, so Servidor, BaseDeDatos and Almacen must be set
            ' before the control is shown.
            Dim Productos As DataTable = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Producto], [Descripcion], [Pagina web] FROM AVI015PRO WHERE [Almacen] = @Almacen ORDER BY [Producto]", "@Almacen", Almacen)
            For Each Columna As DataColumn In Productos.Columns
                ' Only "Pagina web" stays editable, so a Modified row can only mean a change to
                ' that mark.
                Columna.ReadOnly = Columna.ColumnName <> "Pagina web"
            Next
            dgvProductos.DataSource = Productos
        End Sub

        Private Sub btnPublicar_Click(sender As Object, e As EventArgs) Handles btnPublicar.Click
            ' This commits the cell being edited before the row states are read.
            dgvProductos.EndEdit()
            For Each Producto As DataRow In CType(dgvProductos.DataSource, DataTable).Rows
                ' Each changed row is written on its own connection and stamped with Usuario and
                ' the current time. A mark switched and switched back still counts as Modified and
                ' is rewritten.
                If Producto.RowState = DataRowState.Modified Then clsAVI5.clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI015PRO SET [Pagina web] = @Web, [Usuario] = @Usuario, [Fecha de actualizacion] = @Fecha WHERE [Almacen] = @Almacen AND [Producto] = @Producto",
                                                                                              "@Web", Producto("Pagina web"), "@Usuario", Usuario, "@Fecha", Now, "@Almacen", Almacen, "@Producto", Producto("Producto"))
            Next
            ' Accepting the changes stops the next Publicar from sending the same rows again. If
            ' an UPDATE throws first, this line is never reached.
            CType(dgvProductos.DataSource, DataTable).AcceptChanges()
            ' The uploaded list comes from ConPrecios with True (ucRptProductos passes False), not
            ' from the grid.
            Dim Lista As DataTable = clsAVI5.clsMantProductos.ConPrecios(Servidor, BaseDeDatos, Almacen, True)
            Dim Archivo As String = IO.Path.Combine(IO.Path.GetTempPath, "productos.txt")
            ' The first line holds the column names, then one tab-joined line per row. For
            ' example, 12 rows give 13 lines.
            IO.File.WriteAllLines(Archivo, {String.Join(vbTab, From c As DataColumn In Lista.Columns Select c.ColumnName)}.Concat(
                                  From r As DataRow In Lista.Rows Select String.Join(vbTab, r.ItemArray)))
            If clsProcGenerales.clsFTP.Sube(Servidor, PuertoFTPWeb, UsuarioFTPWeb, PasswordFTPWeb, "", Archivo) Then
                ' The count is the number of rows in the uploaded list, not the number of marks
                ' changed. Nothing is shown if Sube returns False.
                MsgBox("Se publicaron " & Lista.Rows.Count & " productos en la página web.", MsgBoxStyle.Information, "PAGINA WEB")
            End If
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            RaiseEvent CerrarElControl(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
