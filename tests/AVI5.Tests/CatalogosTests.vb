Imports AVI5
Imports Xunit

''' <summary>
''' Los catalogos que abre la cinta (frmCatalogoGenerico y frmCatalogoGenerico1) y sus editores
''' de registro.
''' </summary>
Public Class CatalogosTests

    ''' <summary>
    ''' The main window whose ribbon buttons open the catalogs.
    ''' </summary>
    Private ReadOnly Ventana As mdiAVI5

    ''' <summary>
    ''' Runs before each test and logs in as admin; the catalogs record this user on the rows it
    ''' changes.
    ''' </summary>
    Public Sub New()
        DetrasDeLaLicencia()
        gUsuario = "admin"
        gNombre = "Administrador"
        Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
    End Sub

    Private Function Grid(f As Form) As DataGridView
        ' The first grid of the form, the one listing the catalog rows.
        Return Controles(Of DataGridView)(f)(0)
    End Function

    ' Selecciona el renglon de esa clave y da clic en el boton.
    Private Sub EnRenglon(f As Form, Clave As String, Boton As String)
        Dim g = Grid(f)
        ' Finds the row by its key in column 0. A missing key gives index −1, and Rows(−1) throws.
        g.CurrentCell = g.Rows(Array.IndexOf(Columna(g, 0), Clave)).Cells(0)
        Clic(f, Boton)
    End Sub

    ' Paso del editor: escribe la descripcion y acepta.
    Private Function Escribe(Titulo As String, Etiqueta As String, Texto As String) As KeyValuePair(Of String, Action(Of Form))
        ' Step for a record editor: writes the field with that label and accepts.
        Return Paso(Titulo, Sub(d)
                                Campo(d, Etiqueta).Text = Texto
                                Clic(d, "Aceptar")
                            End Sub)
    End Function

    <Fact>
    Public Sub DepartamentosAltaCambioBajaYBusqueda()
        ' Starts from a single department with key 1.
        Ejecuta(BaseDeDatos, "DELETE FROM AVI007DEP")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI007DEP (Departamento, Descripcion) VALUES (1, 'ABARROTES')")
        Dim f = Abre(Ventana.AlmCatDepartamentos)
        Assert.Equal({"ABARROTES"}, Columna(Grid(f), 1))

        Const Editor = "Catálogo de Departamentos"
        ' The first Nuevo is answered with an empty description and gets DATOS INCOMPLETOS. The
        ' editor then reopens and receives BEBIDAS. Vistas(0) is the editor itself and Vistas(1)
        ' is the message.
        Dim Vistas = Responder(Escribe(Editor, "Descripcion", ""), Paso("DATOS INCOMPLETOS"), Escribe(Editor, "Descripcion", "BEBIDAS"))
        Clic(f, "btnNuevo")
        Assert.Equal("DATOS INCOMPLETOS: Especifique Descripcion.", Vistas(1))
        For Each Nuevo In {"LACTEOS", "LIMPIEZA"}
            Responder(Escribe(Editor, "Descripcion", Nuevo))
            Clic(f, "btnNuevo")
        Next
        ' New keys follow the largest one: 2, 3 and 4.
        Assert.Equal({"1", "2", "3", "4"}, Columna(Grid(f), 0))
        Assert.Equal({"ABARROTES", "BEBIDAS", "LACTEOS", "LIMPIEZA"}, Columna(Grid(f), 1))

        Responder(Escribe(Editor, "Descripcion", "REFRESCOS"))
        ' Key 2 (BEBIDAS) becomes REFRESCOS.
        EnRenglon(f, "2", "btnModificar")
        ' The delete runs from the editor's Borrar plus a confirmation, and removes key 3
        ' (LACTEOS).
        Responder(Paso(Editor, Sub(d) Clic(d, "Borrar")), Paso("BORRAR REGISTRO", Sub(d) Clic(d, "Yes")))
        EnRenglon(f, "3", "btnBorrar")
        Assert.Equal({"ABARROTES", "REFRESCOS", "LIMPIEZA"}, Columna(Grid(f), 1))
        ' Column 3 of the modified row holds the user set in the constructor.
        Assert.Equal("admin", CStr(Grid(f).Rows(1).Cells(3).Value))

        ' The search matches text in the description or the key: "REFRE" finds key 2, and "4"
        ' finds LIMPIEZA.
        f.Controls.Find("tbBuscar", True)(0).Text = "REFRE"
        Clic(f, "btnBuscar")
        Assert.Equal({"2"}, Columna(Grid(f), 0))
        f.Controls.Find("tbBuscar", True)(0).Text = "4"
        Clic(f, "btnBuscar")
        Assert.Equal({"LIMPIEZA"}, Columna(Grid(f), 1))
        f.Close()
    End Sub

    <Fact>
    Public Sub MasDeCincuentaRenglonesSePaginan()
        Ejecuta(BaseDeDatos, "DELETE FROM AVI013MAR")
        ' 60 rows at 50 per page make 2 pages.
        For i As Integer = 1 To 60
            Ejecuta(BaseDeDatos, "INSERT INTO AVI013MAR (Marca, Descripcion) VALUES (@m, @d)", "@m", i, "@d", "MARCA " & i)
        Next
        Dim f = Abre(Ventana.AlmCatMarcas)
        Dim Pagina = f.Controls.Find("tbPagina", True)(0)
        Assert.Equal("2", f.Controls.Find("tbPaginas", True)(0).Text)
        Assert.Equal(50, Grid(f).Rows.Count)
        ' Page 2 shows rows 51 to 60. A second Adelante on the last page stays there.
        Clic(f, "btnAdelante")
        Assert.Equal("2", Pagina.Text)
        Assert.Equal("51", Columna(Grid(f), 0).First)
        Assert.Equal(10, Grid(f).Rows.Count)
        Clic(f, "btnAdelante")
        Assert.Equal("2", Pagina.Text)
        ' Writing a page number in the box moves to that page without a button.
        Pagina.Text = "1"
        Assert.Equal("1", Columna(Grid(f), 0).First)

        ' Con 160 marcas son 4 paginas: se borra la pagina de la caja, se escribe 3 y Enter la muestra.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI013MAR (Marca, Descripcion) VALUES " & String.Join(", ", Enumerable.Range(61, 100).Select(Function(i) "(" & i & ", 'MARCA " & i & "')")))
        ' Inicio goes back to page 1. The caret is placed after the only digit, so Backspace
        ' clears it, then 3 and Return show page 3, which starts at (3 − 1) × 50 + 1 = 101.
        Clic(f, "btnInicio")
        f.Activate() : Pagina.Focus() : CType(Pagina, TextBox).SelectionStart = 1
        Teclea("BackSpace 3 Return")
        Assert.Equal("3", Pagina.Text)
        Assert.Equal("101", Columna(Grid(f), 0).First)
        f.Close()
    End Sub

    <Fact>
    Public Sub FamiliasDelDepartamentoElegido()
        Ejecuta(BaseDeDatos, "DELETE FROM AVI007DEP")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI008FAM")
        ' Sin departamentos el catalogo abre vacio y sus botones no hacen nada.
        Dim f = Abre(Ventana.AlmCatFamilias)
        ' With no departments the grid is empty, and clicking each button must not throw.
        Assert.Empty(Columna(Grid(f), 1))
        For Each Boton In {"btnNuevo", "btnModificar", "btnBorrar"}
            Clic(f, Boton)
        Next
        f.Close()
        Ejecuta(BaseDeDatos, "INSERT INTO AVI007DEP (Departamento, Descripcion) VALUES (1, 'ABARROTES'), (2, 'BEBIDAS'), (3, 'CARNES')")
        ' Department 1 has one family, department 2 has two and department 3 has none.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI008FAM (Departamento, Familia, Descripcion) VALUES (1, 1, 'ACEITES'), (2, 1, 'AGUAS'), (2, 2, 'JUGOS')")
        f = Abre(Ventana.AlmCatFamilias)
        Dim Departamentos = Controles(Of ComboBox)(f)(0)
        ' The first department is selected on opening, so only ACEITES shows.
        Assert.Equal({"ACEITES"}, Columna(Grid(f), 1))
        Departamentos.SelectedIndex = 1
        Assert.Equal({"AGUAS", "JUGOS"}, Columna(Grid(f), 1))
        Responder(Escribe("Catálogo de Familias", "Descripcion", "REFRESCOS"))
        Clic(f, "btnNuevo")
        ' The new family gets key 3, numbered within department 2 after its 1 and 2.
        Assert.Equal({"AGUAS", "JUGOS", "REFRESCOS"}, Columna(Grid(f), 1))
        Assert.Equal({"1", "2", "3"}, Columna(Grid(f), 0))
        ' Un departamento sin familias: Modificar y Borrar no hacen nada.
        Departamentos.SelectedIndex = 2
        Assert.Empty(Columna(Grid(f), 1))
        Clic(f, "btnModificar")
        Clic(f, "btnBorrar")
        f.Close()
    End Sub

    <Fact>
    Public Sub CadaOpcionAbreSuCatalogo()
        ' Units, banks, currencies and countries are read from the SAT database; the other
        ' catalogs use the program database.
        Ejecuta("SAT", "DELETE FROM SATClaveUnidad")
        Ejecuta("SAT", "INSERT INTO SATClaveUnidad (ClaveUnidad, Nombre) VALUES ('H87', 'PIEZA')")
        Ejecuta("SAT", "DELETE FROM SATBancos")
        Ejecuta("SAT", "INSERT INTO SATBancos (Banco, Descripcion) VALUES (2, 'BANAMEX')")
        Ejecuta("SAT", "DELETE FROM SATMoneda")
        Ejecuta("SAT", "INSERT INTO SATMoneda (Moneda, Descripcion) VALUES ('USD', 'DOLAR AMERICANO')")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI007DEP")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI007DEP (Departamento, Descripcion) VALUES (1, 'ABARROTES')")
        For Each Tabla In {"AVI009PRE", "AVI013MAR", "AVI039COL", "AVI046TAL"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla)
            ' The INSERT has no column list. Each table gets key 7 and 'DE ' plus the table name,
            ' then its own middle columns, then two NULLs. The middle columns are four zeros for
            ' AVI009PRE, none for AVI013MAR and 'X' for the others; for example (7, 'DE
            ' AVI013MAR', NULL, NULL).
            Ejecuta(BaseDeDatos, "INSERT INTO " & Tabla & " VALUES (7, 'DE " & Tabla & "'" & If(Tabla = "AVI009PRE", ", 0, 0, 0, 0", If(Tabla = "AVI013MAR", "", ", 'X'")) & ", NULL, NULL)")
        Next
        Ejecuta(BaseDeDatos, "DELETE FROM AVI008FAM")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI008FAM (Departamento, Familia, Descripcion) VALUES (1, 5, 'ACEITES')")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI016PRV")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI016PRV (Proveedor, Empresa, Banco) VALUES (3, 'DISTRIBUIDORA NORTE', 2)")
        Ejecuta("SAT", "DELETE FROM SATPais")
        Ejecuta("SAT", "INSERT INTO SATPais (Pais, Descripcion) VALUES ('MEX', 'México')")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI017CLI")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI017CLI (Cliente, Nombre, Pais) VALUES (9, 'JUAN PEREZ', 'MEX')")

        ' Each ribbon button maps to the only description its catalog must list.
        Dim Esperado As New Dictionary(Of C1.Win.C1Ribbon.RibbonButton, String) From {
            {Ventana.AlmCatDepartamentos, "ABARROTES"}, {Ventana.AlmCatFamilias, "ACEITES"}, {Ventana.AlmCatMarcas, "DE AVI013MAR"},
            {Ventana.AlmCatPresentaciones, "DE AVI009PRE"}, {Ventana.AlmCatUDMedida, "PIEZA"}, {Ventana.AlmCatColores, "DE AVI039COL"},
            {Ventana.AlmCatTallas, "DE AVI046TAL"}, {Ventana.TerProvCatalogo, "DISTRIBUIDORA NORTE"}, {Ventana.TerCliCatalogo, "JUAN PEREZ"},
            {Ventana.TerBanCatalogo, "BANAMEX"}, {Ventana.TerBanTDMoneda, "DOLAR AMERICANO"}}
        For Each Opcion In Esperado
            Dim f = Abre(Opcion.Key)
            Assert.Equal({Opcion.Value}, Columna(Grid(f), 1))
            ' Units of measure and banks open read-only, with btnModificar disabled.
            Dim SoloLectura = Opcion.Key Is Ventana.AlmCatUDMedida OrElse Opcion.Key Is Ventana.TerBanCatalogo
            Assert.Equal(Not SoloLectura, f.Controls.Find("btnModificar", True)(0).Enabled)
            ' The supplier's bank name comes from SATBancos code 2, and the customer's country
            ' name from SATPais code MEX.
            If Opcion.Key Is Ventana.TerProvCatalogo Then Assert.Equal("BANAMEX", Grid(f).Rows(0).Cells("NombreBanco").Value)
            If Opcion.Key Is Ventana.TerCliCatalogo Then Assert.Equal("México", Grid(f).Rows(0).Cells("NombrePais").Value)
            ' The currency catalog is not closed here, because EnHistorial uses it and closes it
            ' itself.
            If Opcion.Key IsNot Ventana.TerBanTDMoneda Then f.Close() Else EnHistorial(f)
        Next
    End Sub

    <Fact>
    Public Sub ClientesAltaDesdeSuCatalogo()
        Ejecuta(BaseDeDatos, "DELETE FROM AVI017CLI")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI017CLI (Cliente, Nombre) VALUES (4, 'ANA RUIZ')")
        Dim f = Abre(Ventana.TerCliCatalogo)
        Responder(Paso("Clientes", Sub(d)
                                       Campo(d, "Nombre").Text = "MARIA LOPEZ"
                                       CType(Campo(d, "Limite de credito"), NumericUpDown).Value = 1500.5D
                                       Clic(d, "Aceptar")
                                   End Sub))
        ' The new customer gets key 5, after the existing 4, and keeps the credit limit of
        ' 1500.50.
        Clic(f, "btnNuevo")
        Assert.Equal({"ANA RUIZ", "MARIA LOPEZ"}, Columna(Grid(f), 1))
        Assert.Equal({"4", "5"}, Columna(Grid(f), 0))
        Assert.Equal(1500.5D, CDec(Grid(f).Rows(1).Cells("Limite de credito").Value))
        f.Close()
    End Sub

    ' Tipos de Moneda abre el historial de la moneda elegida, donde se agrega el tipo de cambio de una fecha.
    Private Sub EnHistorial(f As Form)
        ' Starts with no USD history, so the row count below can only come from this test.
        Ejecuta(BaseDeDatos, "DELETE FROM AVI006TDM WHERE Moneda = 'USD'")
        ' Stays at −1 unless the message step runs, so a step that never happens fails the
        ' assertion.
        Dim Filas As Integer = -1
        ' The same values are added twice. The second Agregar raises the TIPO DE CAMBIO message
        ' handled by the next step.
        Dim Vistas = Responder(Paso("Historial del tipo de cambio USD", Sub(d)
                                                                            CType(Campo(d, "Valor a la compra"), NumericUpDown).Value = 17.5D
                                                                            CType(Campo(d, "Valor a la venta"), NumericUpDown).Value = 18.25D
                                                                            Clic(d, "Agregar")
                                                                            Clic(d, "Agregar")
                                                                        End Sub),
                               Paso("TIPO DE CAMBIO", Sub(d)
                                                          Clic(d, "OK")
                                                          ' The rows are counted after OK, while the history
                                                          ' window is still open.
                                                          Filas = Controles(Of DataGridView)(Application.OpenForms.Cast(Of Form).First(Function(x) TypeOf x Is frmHistorialTiposDeMoneda)).Single.Rows.Count
                                                      End Sub),
                               Paso("Historial del tipo de cambio USD", Sub(d) Clic(d, "Cerrar")))
        EnRenglon(f, "USD", "btnModificar")
        ' One row only: the repeated Agregar added nothing.
        Assert.Equal(1, Filas)
        ' The stored sale value is read back from the database, independent of the window.
        Assert.Equal(18.25D, CDec(New clsAVI5.clsMantTpoDeMoneda().ConsultaHistorial(BaseDeDatos, Servidor, "USD").Rows(0)("Valor a la venta")))
        f.Close()
    End Sub
End Class
