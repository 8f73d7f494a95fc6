Namespace aviMantProductos33

    ' Catalogo de productos del almacen (AVI015PRO): clasificacion, claves del SAT, impuesto, costo,
    ' su precio en cada lista (AVI042PLP; se ofrece el costo mas el porcentaje de la lista y se
    ' puede cambiar) y los archivos de la pagina web, que al grabar se suben por FTP si el servicio
    ' esta contratado y no suspendido. La existencia se ve en la tabla: la cambian las ventas y los
    ' inventarios.
    Public Class ucMantProductos33
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Property Usuario As String
        Public Property Password As String
        Public Property WSLocal As Boolean
        Public Property ServicioPaginaWeb As Boolean
        Public Property FechaDeInicioWeb As Date
        Public Property PuertoTiendaWeb As String
        Public Property ServicioWebSuspendido As Boolean
        Public Property MotivoSuspencionWeb As String
        Public Property FechaSuspencionWeb As Date
        Public Property CarpetaImagenesWeb As String
        Public Property CarpetaInstructivosPDFWeb As String
        Public Property CarpetaInformacionTecnicaPDFWeb As String
        Public Property CarpetaDeVideoWeb As String
        Public Property PuertoFTPWeb As String
        Public Property UsuarioFTPWeb As String
        Public Property PasswordFTPWeb As String

        Private ReadOnly dgvPrecios As New DataGridView With {.Size = New Size(420, 110), .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}

        Public Sub New()
            MyBase.New("AVI015PRO", "Producto", "Descripcion*", "Departamento=AVI007DEP", "Familia=AVI008FAM/Departamento", "Marca=AVI013MAR", "Presentacion=AVI009PRE",
                       "Color=AVI039COL", "Talla=AVI046TAL", "ClaveProdServ", "ClaveUnidad=SAT.dbo.SATClaveUnidad", "Impuesto=AVI025IMP", "Costo$",
                       "Imagen", "Instructivo PDF", "Informacion tecnica PDF", "Video")
            LlaveFija = "Almacen"
        End Sub

        Public Overrides Sub InicializarControl()
            MyBase.InicializarControl()
            Controls.OfType(Of TableLayoutPanel).First.Controls.AddRange({New Label With {.Text = "Precios", .AutoSize = True}, dgvPrecios})
            AddHandler CType(Cajas("Costo"), NumericUpDown).ValueChanged, Sub() OfrecePrecios(False)
        End Sub

        ' Precio de cada lista sacado del costo y del porcentaje de la lista (solo en las que no tienen, si se pide).
        Private Sub OfrecePrecios(ByVal SoloSinPrecio As Boolean)
            If dgvPrecios.DataSource Is Nothing Then Exit Sub
            For Each Lista As DataRow In CType(dgvPrecios.DataSource, DataTable).Rows
                If Not SoloSinPrecio OrElse IsDBNull(Lista("Precio")) Then Lista("Precio") = Math.Round(CType(Cajas("Costo"), NumericUpDown).Value * (1 + CDec(Lista("Porcentaje")) / 100), 2)
            Next
        End Sub

        Protected Overrides Sub Mostrado()
            Dim Listas As DataTable = clsAVI5.clsMantProductos.Precios(Servidor, BaseDeDatos, Almacen, CInt(txtClave.Text))
            For Each Columna As DataColumn In Listas.Columns
                Columna.ReadOnly = Columna.ColumnName <> "Precio"
                Columna.AllowDBNull = True
            Next
            dgvPrecios.DataSource = Listas
            OfrecePrecios(True)
        End Sub

        ' Los precios de cada lista y, con el servicio de pagina web, los archivos del producto.
        Protected Overrides Sub Grabado()
            Dim Producto As Integer = CInt(txtClave.Text)
            If ProcesoDeOperacion = 4 Then
                clsAVI5.clsMantProductos.Precio(Servidor, BaseDeDatos, Almacen, Producto, Nothing, 0, NombreDeUsuario)
                Exit Sub
            End If
            dgvPrecios.EndEdit()
            For Each Lista As DataRow In CType(dgvPrecios.DataSource, DataTable).Rows
                clsAVI5.clsMantProductos.Precio(Servidor, BaseDeDatos, Almacen, Producto, Lista("Lista de precios"), CDec(Lista("Precio")), NombreDeUsuario)
            Next
            Dim Archivos = From Par In {("Imagen", CarpetaImagenesWeb), ("Instructivo PDF", CarpetaInstructivosPDFWeb), ("Informacion tecnica PDF", CarpetaInformacionTecnicaPDFWeb), ("Video", CarpetaDeVideoWeb)}
                           Where Cajas(Par.Item1).Text.Trim > "" Select Archivo = Cajas(Par.Item1).Text.Trim, Carpeta = Par.Item2
            If Not ServicioPaginaWeb OrElse Not Archivos.Any Then Exit Sub
            If ServicioWebSuspendido Then
                MsgBox("El servicio de página web está suspendido desde el " & FechaSuspencionWeb.ToShortDateString & ": " & MotivoSuspencionWeb & ". Los archivos del producto no se subieron.", MsgBoxStyle.Exclamation, "SERVICIO WEB SUSPENDIDO")
                Exit Sub
            End If
            For Each a In Archivos
                clsProcGenerales.clsFTP.Sube(Servidor, PuertoFTPWeb, UsuarioFTPWeb, PasswordFTPWeb, a.Carpeta, a.Archivo)
            Next
        End Sub
    End Class
End Namespace
