Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports AVI5
Imports CrystalDecisions.Windows.Forms
Imports Xunit

''' <summary>
''' Productos: el catalogo con su clasificacion, claves del SAT, impuesto, costo y precios, los
''' archivos que sube a la pagina web, la publicacion de la pagina, el ajuste de una lista de
''' precios, la actualizacion desde Excel y los reportes de listas de precios y existencias.
''' </summary>
Public Class ProductosTests

    ''' <summary>
    ''' The main window; every test opens its forms by clicking options on it through Abre.
    ''' </summary>
    Private ReadOnly Ventana As mdiAVI5

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test and each one
    ''' starts with the same catalogs and empty product and price tables.
    ''' </summary>
    Public Sub New()
        DetrasDeLaLicencia()
        gNombre = "Administrador"
        gUsuario = "admin"
        ' Store 71 matches the Almacen value that CreaProducto writes directly, so the products it
        ' creates belong to the current store.
        Almacen = 71
        ' The web service stays off unless a test turns it on; the image and web-page tests set it
        ' and its FTP settings themselves.
        gServicioPaginaWeb = False
        Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
        ' Emptying each table first lets tests assert on whole tables, such as a SELECT with no
        ' WHERE that must return exactly one row.
        For Each Catalogo In {"AVI007DEP", "AVI008FAM", "AVI013MAR", "AVI009PRE", "AVI039COL", "AVI046TAL", "AVI025IMP", "AVI024PGE", "AVI015PRO", "AVI042PLP"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Catalogo)
        Next
        Ejecuta(BaseDeDatos, "INSERT INTO AVI007DEP (Departamento, Descripcion) VALUES (1, 'ABARROTES'), (2, 'LIMPIEZA')")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI008FAM (Departamento, Familia, Descripcion) VALUES (1, 1, 'GALLETAS'), (2, 1, 'JABONES')")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI013MAR (Marca, Descripcion) VALUES (1, 'GAMESA')")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI009PRE (Presentacion, Descripcion) VALUES (1, 'PAQUETE')")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI039COL (Color, Descripcion) VALUES (1, 'CAFE')")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI046TAL (Talla, Descripcion) VALUES (1, 'CHICA')")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI025IMP (Impuesto, Descripcion, Tasa) VALUES (1, 'IVA 16%', 0.16)")
        ' These percentages give the expected prices. With cost 100, list 1 (30) gives 100 × 1.30
        ' = 130 and list 2 (10) gives 100 × 1.10 = 110.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI024PGE ([Lista de precios], Descripcion, Porcentaje) VALUES (1, 'MENUDEO', 30), (2, 'MAYOREO', 10)")
        ' The unit key lives in the SAT database. Deleting before inserting keeps a single H87 row
        ' however many times the constructor runs.
        Ejecuta("SAT", "DELETE FROM SATClaveUnidad WHERE ClaveUnidad = 'H87'")
        Ejecuta("SAT", "INSERT INTO SATClaveUnidad (ClaveUnidad, Nombre) VALUES ('H87', 'Pieza')")
    End Sub

    ' Un producto del almacen 71 con su departamento, costo, existencia y sus precios en las listas 1 y 2.
    Private Sub CreaProducto(Producto As Integer, Descripcion As String, Departamento As Integer, Costo As Decimal, Existencia As Decimal, Menudeo As Decimal, Mayoreo As Decimal, Optional Web As Boolean = False)
        ' The store is fixed at 71 here rather than read from Almacen. The Web flag feeds the
        ' web-page test, where only marked products are published.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI015PRO (Almacen, Producto, Descripcion, Departamento, Costo, Existencia, [Pagina web]) VALUES (71, @p, @d, @dep, @c, @e, @w)", "@p", Producto, "@d", Descripcion, "@dep", Departamento, "@c", Costo, "@e", Existencia, "@w", Web)
        ' Both price rows go in together, list 1 with Menudeo and list 2 with Mayoreo; the reports
        ' and the web page show them in that order.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI042PLP (Almacen, Producto, [Lista de precios], Precio) VALUES (71, @p, 1, @m), (71, @p, 2, @y)", "@p", Producto, "@m", Menudeo, "@y", Mayoreo)
    End Sub

    Private Function Datos(Sql As String) As Object()
        ' A one-column row yields its raw value, so decimals compare directly with 130D. Wider
        ' rows are joined with | through each value's ToString, which keeps the stored scale, e.g.
        ' 100.00 and 0.000.
        Return clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, Sql).Rows.Cast(Of DataRow).Select(Function(r) If(r.ItemArray.Length = 1, r(0), String.Join("|", r.ItemArray))).ToArray
    End Function

    Private Sub Elige(f As Control, Etiqueta As String, Texto As String)
        Dim Combo = CType(Campo(f, Etiqueta), ComboBox)
        ' IndexOf gives -1 for text not in the list, which clears the selection instead of
        ' throwing. A misspelt option therefore shows up later as a failed assertion.
        Combo.SelectedIndex = Combo.Items.IndexOf(Texto)
    End Sub

    Private Sub Guarda(f As Control, Descripcion As String)
        ' The description is set just before clicking Guardar, so an empty-description save and a
        ' normal save go through the same button.
        Campo(f, "Descripcion").Text = Descripcion
        Clic(f, "Guardar")
    End Sub

    Private Sub EligeRenglon(g As DataGridView, Renglon As Integer)
        ' OnCellClick is protected, so it is invoked by reflection with column 0 and the given
        ' row. This raises CellClick as a user's click on that row would.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(0, Renglon)})
    End Sub

    Private Function Precios(g As DataGridView) As Decimal()
        ' Reads the bound DataTable rather than the cells, so it also sees values changed in the
        ' table but not yet saved.
        Return CType(g.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CDec(r("Precio"))).ToArray
    End Function

    <Fact>
    Public Sub ElCatalogoDaDeAltaCambiaYBorraUnProductoConSuClasificacionYSusPrecios()
        ' Productos is the first grid found and Listas the second, in the order Controles walks
        ' the form.
        Dim f = Abre(Ventana.ProdProdCatalogo)
        Dim Productos = Controles(Of DataGridView)(f)(0), Listas = Controles(Of DataGridView)(f)(1)
        Elige(f, "Departamento", "ABARROTES")
        ' Only the families of department 1 are offered, after an empty first item; JABONES
        ' belongs to department 2.
        Assert.Equal({"", "GALLETAS"}, CType(Campo(f, "Familia"), ComboBox).Items.Cast(Of String))
        For Each Par In {("Familia", "GALLETAS"), ("Marca", "GAMESA"), ("Presentacion", "PAQUETE"), ("Color", "CAFE"), ("Talla", "CHICA"), ("ClaveUnidad", "Pieza"), ("Impuesto", "IVA 16%")}
            Elige(f, Par.Item1, Par.Item2)
        Next
        Campo(f, "ClaveProdServ").Text = "50181900"
        CType(Campo(f, "Costo"), NumericUpDown).Value = 100
        ' Setting the cost fills each list price from its percentage: 100 + 30% = 130 and 100 +
        ' 10% = 110.
        Assert.Equal({130D, 110D}, Precios(Listas))
        ' The price edited here is saved as 115 instead of the computed 110.
        CType(Listas.DataSource, DataTable).Rows(1)("Precio") = 115D

        ' Responder has to start before the click because the message box is modal. Guarda returns
        ' only once the timer has answered it.
        Dim Vistas = Responder(Paso("DATOS INCOMPLETOS"))
        Guarda(f, "")
        ' An empty description is rejected with this message and nothing is stored, so the next
        ' save makes the only row in the table.
        Assert.Equal({"DATOS INCOMPLETOS: Especifique Descripcion."}, Vistas)
        Guarda(f, "GALLETAS MARIA")
        ' The new product gets number 1 in store 71. The unit combo shows Pieza but the stored key
        ' is H87, and existence starts at 0.
        Assert.Equal({"71|1|GALLETAS MARIA|1|1|1|1|1|1|50181900|H87|1|100.00|0.000"}, Datos("SELECT Almacen, Producto, Descripcion, Departamento, Familia, Marca, Presentacion, Color, Talla, ClaveProdServ, ClaveUnidad, Impuesto, Costo, Existencia FROM AVI015PRO"))
        Assert.Equal({130D, 115D}, Datos("SELECT Precio FROM AVI042PLP WHERE Almacen = 71 AND Producto = 1 ORDER BY [Lista de precios]"))
        Assert.Equal(0D, CDec(Productos.Rows(0).Cells("Existencia").Value))

        ' Picking the row loads the product back into the fields and its prices into the list
        ' grid, including the edited 115.
        EligeRenglon(Productos, 0)
        Assert.Equal("GALLETAS", Campo(f, "Familia").Text)
        Assert.Equal({130D, 115D}, Precios(Listas))
        ' Raising the cost to 200 recomputes both prices to 260 and 220, replacing the
        ' hand-entered 115.
        CType(Campo(f, "Costo"), NumericUpDown).Value = 200
        Guarda(f, "GALLETAS DE ANIMALITOS")
        Assert.Equal({"GALLETAS DE ANIMALITOS"}, Datos("SELECT Descripcion FROM AVI015PRO"))
        Assert.Equal({260D, 220D}, Datos("SELECT Precio FROM AVI042PLP ORDER BY [Lista de precios]"))

        EligeRenglon(Productos, 0)
        ' The confirmation is answered with Yes. Deleting the product also removes its rows from
        ' AVI042PLP.
        Responder(Paso("BORRAR REGISTRO", Sub(d) Clic(d, "Yes")))
        Clic(f, "Borrar")
        Assert.Equal(0, Productos.Rows.Count)
        Assert.Empty(Datos("SELECT Precio FROM AVI042PLP"))
        f.Close()
    End Sub

    <Fact>
    Public Sub AlGrabarSubeLaImagenConElServicioWebYNoSubeNadaSuspendido()
        gServicioPaginaWeb = True
        ' Uploads use these FTP settings; the test then looks for the uploaded file under
        ' CarpetaFTP.
        gPuertoFTPWeb = PuertoFTP : gUsuarioFTPWeb = "avi5" : gPasswordFTPWeb = "avi5"
        gCarpetaImagenesWeb = "imagenes"
        ' Two passes, first with the service active and then suspended, each with a fresh form and
        ' a new product.
        For Each Suspendido In {False, True}
            gServicioWebSuspendido = Suspendido
            gMotivoSuspencionWeb = "FALTA DE PAGO"
            gFechaSuspencionWeb = #1/15/2026#
            ' Appending the flag gives each pass its own file name, so each pass checks its own
            ' upload.
            Dim Imagen = Path.Combine(Path.GetTempPath, "foto" & Suspendido & ".png")
            ' The last byte differs between passes, so the byte comparison cannot match the other
            ' pass's file.
            File.WriteAllBytes(Imagen, {137, 80, 78, 71, CByte(If(Suspendido, 1, 0))})
            ' A file left by an earlier run would let the active pass succeed without an upload
            ' and would break the suspended pass, so it is removed first.
            File.Delete(Path.Combine(CarpetaFTP, "imagenes", Path.GetFileName(Imagen)))
            Dim f = Abre(Ventana.ProdProdCatalogo)
            Campo(f, "Imagen").Text = Imagen
            ' Only the suspended pass expects a dialog; otherwise an empty list is used, and it
            ' must stay empty.
            Dim Vistas = If(Suspendido, Responder(Paso("SERVICIO WEB SUSPENDIDO")), New List(Of String))
            Guarda(f, "PRODUCTO CON FOTO")
            f.Close()
            Dim Subida = Path.Combine(CarpetaFTP, "imagenes", Path.GetFileName(Imagen))
            If Suspendido Then
                ' The suspension notice carries the reason set above, and no file reaches the FTP
                ' folder.
                Assert.Contains("FALTA DE PAGO", Vistas.Single)
                Assert.False(File.Exists(Subida))
            Else
                Assert.Empty(Vistas)
                Assert.Equal(File.ReadAllBytes(Imagen), File.ReadAllBytes(Subida))
            End If
        Next
        ' The product is saved in both passes; suspension skips only the upload.
        Assert.Equal(2, Datos("SELECT Producto FROM AVI015PRO").Length)
    End Sub

    <Fact>
    Public Sub LaPaginaWebPublicaLaListaDeLosProductosMarcadosConSusPrecios()
        ' Product 1 is already marked, 2 is not, and 3 gets marked in the form before publishing.
        CreaProducto(1, "MARCADO", 1, 10, 0, 13, 11, Web:=True)
        CreaProducto(2, "SIN MARCA", 1, 10, 0, 13, 11)
        CreaProducto(3, "NUEVO", 2, 20, 0, 26, 22)
        gServicioPaginaWeb = True : gServicioWebSuspendido = False
        gPuertoFTPWeb = PuertoFTP : gUsuarioFTPWeb = "avi5" : gPasswordFTPWeb = "avi5"
        File.Delete(Path.Combine(CarpetaFTP, "productos.txt"))
        Dim f = Abre(Ventana.ProdProdPaginaWeb)
        ' Row 2 is the third product. Ticking it in the bound table is saved when publishing, as
        ' the last query shows.
        CType(Controles(Of DataGridView)(f)(0).DataSource, DataTable).Rows(2)("Pagina web") = True
        Dim Vistas = Responder(Paso("PAGINA WEB"))
        Clic(f, "Publicar")
        Assert.Equal({"PAGINA WEB: Se publicaron 2 productos en la página web."}, Vistas)
        ' The file starts with a header that uses the list descriptions as column names, then has
        ' one tab-separated line per published product; the unmarked product 2 is left out.
        Assert.Equal({"Producto" & vbTab & "Descripcion" & vbTab & "MENUDEO" & vbTab & "MAYOREO", "1" & vbTab & "MARCADO" & vbTab & "13.00" & vbTab & "11.00", "3" & vbTab & "NUEVO" & vbTab & "26.00" & vbTab & "22.00"},
                     File.ReadAllLines(Path.Combine(CarpetaFTP, "productos.txt")))
        Assert.Equal({True}, Datos("SELECT [Pagina web] FROM AVI015PRO WHERE Producto = 3"))
        Clic(f, "Cerrar")
        ' Cerrar disposes the form rather than just hiding it.
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub UnAumentoDeDiezPorCientoEnUnaListaYUnDepartamentoCambiaSoloEsosPrecios()
        ' Products 1 and 2 are in department 1 and product 3 in department 2, each with prices in
        ' both lists.
        CreaProducto(1, "GALLETAS", 1, 80, 0, 100, 90)
        CreaProducto(2, "CAFE", 1, 40, 0, 50, 45)
        CreaProducto(3, "JABON", 2, 40, 0, 50, 45)
        Dim f = Abre(Ventana.ProdAjuLDP)
        Elige(f, "Lista de precios", "MENUDEO")
        Elige(f, "Departamento", "ABARROTES")
        ' A non-numeric percentage must be refused before any preview.
        Campo(f, "Porcentaje").Text = "diez"
        ' Steps are matched in order: the error on the first preview, then the summary after
        ' Aplicar.
        Dim Vistas = Responder(Paso("DATOS INCORRECTOS"), Paso("LISTA DE PRECIOS"))
        Clic(f, "Vista previa")
        Campo(f, "Porcentaje").Text = "10"
        Clic(f, "Vista previa")
        ' The preview lists only the department's products with their old and new list-1 prices:
        ' 100 × 1.10 = 110 and 50 × 1.10 = 55.
        Assert.Equal({"1|GALLETAS|100.00|110.00", "2|CAFE|50.00|55.00"}, CType(Controles(Of DataGridView)(f)(0).DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
        ' Vista previa writes nothing; all six prices are still the originals.
        Assert.Equal({"1|1|100.00", "1|2|90.00", "2|1|50.00", "2|2|45.00", "3|1|50.00", "3|2|45.00"}, Datos("SELECT Producto, [Lista de precios], Precio FROM AVI042PLP ORDER BY Producto, [Lista de precios]"))
        Clic(f, "Aplicar")
        Assert.Equal({"DATOS INCORRECTOS: El porcentaje debe ser un número.", "LISTA DE PRECIOS: Se cambiaron 2 precios de la lista MENUDEO."}, Vistas)
        ' Only list 1 of products 1 and 2 changed. List 2, and product 3 in department 2, keep
        ' their prices.
        Assert.Equal({"1|1|110.00", "1|2|90.00", "2|1|55.00", "2|2|45.00", "3|1|50.00", "3|2|45.00"}, Datos("SELECT Producto, [Lista de precios], Precio FROM AVI042PLP ORDER BY Producto, [Lista de precios]"))
        f.Close()
    End Sub

    ' Un libro .xlsx minimo con una hoja; cada renglon es una lista de celdas (texto o numero).
    Private Function Libro(ParamArray Renglones()() As Object) As String
        ' A new GUID name for each call keeps the workbooks of one test apart.
        Dim Ruta = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".xlsx")
        ' Shared prefix of the relationship types. The workbook's r namespace is the same URI
        ' without the trailing slash.
        Dim Relaciones = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/"
        ' Five parts make the smallest package with one sheet: content types, package
        ' relationships, workbook, workbook relationships and the sheet. Cell letters come from
        ' ChrW(65 + j), so a row can have at most 26 columns. Strings become inline strings and
        ' anything else becomes a numeric value.
        Dim Partes As New Dictionary(Of String, String) From {
            {"[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"},
            {"_rels/.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""r1"" Type=""" & Relaciones & "officeDocument"" Target=""xl/workbook.xml""/></Relationships>"},
            {"xl/workbook.xml", "<workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""" & Relaciones.TrimEnd("/"c) & """><sheets><sheet name=""Hoja1"" sheetId=""1"" r:id=""r1""/></sheets></workbook>"},
            {"xl/_rels/workbook.xml.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""r1"" Type=""" & Relaciones & "worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"},
            {"xl/worksheets/sheet1.xml", "<worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>" &
                String.Concat(Renglones.Select(Function(r, i) "<row r=""" & (i + 1) & """>" & String.Concat(r.Select(Function(v, j) "<c r=""" & ChrW(65 + j) & (i + 1) & """" &
                    If(TypeOf v Is String, " t=""inlineStr""><is><t>" & v & "</t></is></c>", "><v>" & v & "</v></c>"))) & "</row>")) & "</sheetData></worksheet>"}}
        ' Disposing the archive writes its directory, so the file is complete only after this
        ' block ends.
        Using Zip As New ZipArchive(File.Create(Ruta), ZipArchiveMode.Create)
            For Each Parte In Partes
                ' Each entry's writer is closed before the next entry is created, since an archive
                ' in Create mode allows only one open entry at a time.
                Using w As New StreamWriter(Zip.CreateEntry(Parte.Key).Open())
                    w.Write(Parte.Value)
                End Using
            Next
        End Using
        Return Ruta
    End Function

    <Fact>
    Public Sub ExcelActualizaLosProductosQueExistenYListaLasClavesQueNo()
        CreaProducto(1, "UNO", 1, 10, 0, 13, 11)
        CreaProducto(2, "DOS", 1, 20, 0, 26, 22)
        Dim f = Abre(Ventana.ProdAjuIDExcel)
        ' Three messages are expected, one for each Actualizar click.
        Dim Vistas = Responder(Paso("ACTUALIZA DESDE EXCEL"), Paso("ACTUALIZA DESDE EXCEL"), Paso("ACTUALIZA DESDE EXCEL"))
        ' This sheet has no Producto column, so nothing is updated and the descriptions stay UNO
        ' and DOS.
        Campo(f, "Archivo").Text = Libro({"Clave", "Descripcion"}, {1, "SIN CLAVE"})
        Clic(f, "Actualizar")
        Assert.Equal({"UNO", "DOS"}, Datos("SELECT Descripcion FROM AVI015PRO ORDER BY Producto"))
        ' Columns are matched by header, and MENUDEO is list 1's description, so 16 becomes
        ' product 1's list-1 price. Product 999 does not exist and is reported, while products 1
        ' and 2 are updated.
        Campo(f, "Archivo").Text = Libro({"Producto", "Descripcion", "Costo", "MENUDEO"}, {1, "UNO NUEVO", 12.5, 16}, {999, "NO EXISTE", 1, 1}, {2, "DOS NUEVO", 21, 27})
        Clic(f, "Vista previa")
        ' The preview shows all three sheet rows, including the unknown product.
        Assert.Equal(3, Controles(Of DataGridView)(f)(0).Rows.Count)
        Clic(f, "Actualizar")
        ' Otro archivo sin Vista previa: Actualizar aplica el que se nombra.
        Campo(f, "Archivo").Text = Libro({"Producto", "MAYOREO"}, {2, 23})
        ' Only product 2's list-2 price changes, to 23; its other values keep what the previous
        ' file set.
        Clic(f, "Actualizar")
        Assert.Equal({"ACTUALIZA DESDE EXCEL: La hoja no tiene la columna Producto (la clave de los productos). No se actualiza nada.",
                      "ACTUALIZA DESDE EXCEL: Se actualizaron 2 productos. No existen los productos: 999.", "ACTUALIZA DESDE EXCEL: Se actualizaron 1 productos."}, Vistas)
        ' Product 1's list-2 price was never in a sheet and keeps 11.
        Assert.Equal({"1|UNO NUEVO|12.50|16.00|11.00", "2|DOS NUEVO|21.00|27.00|23.00"},
                     Datos("SELECT p.Producto, p.Descripcion, p.Costo, m.Precio, y.Precio FROM AVI015PRO p JOIN AVI042PLP m ON m.Producto = p.Producto AND m.[Lista de precios] = 1 JOIN AVI042PLP y ON y.Producto = p.Producto AND y.[Lista de precios] = 2 ORDER BY p.Producto"))
        f.Close()
    End Sub

    <Fact>
    Public Sub LosReportesMuestranLosPreciosDeCadaListaYLasExistenciasConSuValor()
        CreaProducto(1, "ALFA", 1, 10, 5, 13, 11)
        CreaProducto(2, "BETA", 2, 20, 0, 26, 22)
        ' Each report row becomes its cell values joined with |.
        Dim Renglones = Function(f As Form) Controles(Of CrystalReportViewer)(f).Single.Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray
        Dim Listas = Abre(Ventana.ProdRepLDPrecios)
        Assert.Equal("Reporte de Listas de Precios", Controles(Of CrystalReportViewer)(Listas).Single.TitleLabel.Text)
        ' One row per product with its price in each list, in list order.
        Assert.Equal({"1|ALFA|13.00|11.00", "2|BETA|26.00|22.00"}, Renglones(Listas))
        Listas.Close()
        Dim Existencias = Abre(Ventana.ProdRepExistencias)
        ' Only ALFA appears, with existence 5 and cost 10 giving a value of 50. BETA, with
        ' existence 0, is not listed.
        Assert.Equal({"1|ALFA|5.000|10.00|50"}, Renglones(Existencias))
        Existencias.Close()
    End Sub
End Class
