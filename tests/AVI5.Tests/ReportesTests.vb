Imports AVI5
Imports CrystalDecisions.Windows.Forms
Imports Xunit

''' <summary>
''' Los reportes por clasificacion (frmRptGeneralPorClasificacion) por nombre y por numero.
''' </summary>
Public Class ReportesTests

    ''' <summary>
    ''' Store 71 is the one whose products the product report shows; the product seeded in store 72
    ''' must not appear.
    ''' </summary>
    Public Sub New()
        DetrasDeLaLicencia()
        gNombre = "Administrador"
        Almacen = 71
    End Sub

    <Fact>
    Public Sub CadaReporteMuestraSusRenglonesPorNombreYPorNumero()
        ' Dos renglones cuyo orden por nombre es el contrario del orden por numero.
        Dim Semillas = {("", "AVI002ALM", "[Almacen], [Nombre]", "1, 'ZETA'", "2, 'ALFA'"),
                        ("", "AVI007DEP", "[Departamento], [Descripcion]", "1, 'ZETA'", "2, 'ALFA'"),
                        ("", "AVI008FAM", "[Departamento], [Familia], [Descripcion]", "1, 1, 'ZETA'", "1, 2, 'ALFA'"),
                        ("", "AVI013MAR", "[Marca], [Descripcion]", "1, 'ZETA'", "2, 'ALFA'"),
                        ("", "AVI009PRE", "[Presentacion], [Descripcion]", "1, 'ZETA'", "2, 'ALFA'"),
                        ("SAT", "SATClaveUnidad", "[ClaveUnidad], [Nombre]", "'A01', 'ZETA'", "'B02', 'ALFA'"),
                        ("", "AVI039COL", "[Color], [Descripcion]", "1, 'ZETA'", "2, 'ALFA'"),
                        ("", "AVI046TAL", "[Talla], [Descripcion]", "1, 'ZETA'", "2, 'ALFA'"),
                        ("", "AVI022CAJ", "[Almacen], [Caja], [Descripcion]", "1, 1, 'ZETA'", "1, 2, 'ALFA'"),
                        ("", "AVI020MEM", "[Membrete], [Descripcion]", "1, 'ZETA'", "2, 'ALFA'"),
                        ("", "AVI015PRO", "[Almacen], [Producto], [Descripcion]", "71, 1, 'ZETA'", "71, 2, 'ALFA'"),
                        ("SAT", "SATBancos", "[Banco], [Descripcion]", "1, 'ZETA'", "2, 'ALFA'"),
                        ("SAT", "SATMoneda", "[Moneda], [Descripcion]", "'AAA', 'ZETA'", "'BBB', 'ALFA'")}
        ' Each seed is (database, table, columns, first row, second row), and an empty database
        ' name means BaseDeDatos. ZETA gets the lower key, so ordering by name and ordering by
        ' number give opposite lists.
        For Each s In Semillas
            Dim Bdd = If(s.Item1 = "", BaseDeDatos, s.Item1)
            Ejecuta(Bdd, "DELETE FROM " & s.Item2)
            Ejecuta(Bdd, "INSERT INTO " & s.Item2 & " (" & s.Item3 & ") VALUES (" & s.Item4 & "), (" & s.Item5 & ")")
        Next
        ' A third product in another store; the product report must still show just two names.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI015PRO ([Almacen], [Producto], [Descripcion]) VALUES (72, 3, 'DE OTRO ALMACEN')")
        ' The legends table is left empty to check a report with no rows.
        Ejecuta(BaseDeDatos, "DELETE FROM AVI021LEY")

        Dim Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
        ' Any dialog titled REPORTE is answered so the test does not block, and it is recorded;
        ' the list must be empty at the end.
        Dim Errores = Responder(Paso("REPORTE"))
        ' The options follow the same order as the seeds, one report for each seeded table.
        For Each Opcion In {Ventana.AlmRepAlmacenes, Ventana.AlmRepDepartamentos, Ventana.AlmRepFamilias, Ventana.AlmRepMarcas, Ventana.AlmRepPresentaciones,
                            Ventana.AlmRepUDMedida, Ventana.AlmRepColores, Ventana.AlmRepTallas, Ventana.AlmRepCajas, Ventana.AlmRepMembretes,
                            Ventana.ProdRepProductos, Ventana.TerBanReporteDeBancos, Ventana.TerBanReporteDeTdM}
            Dim f = Abre(Opcion)
            Dim Visor = Controles(Of CrystalReportViewer)(f).Single
            ' Reports call their text column either Nombre or Descripcion; whichever one the grid
            ' has is read.
            Dim Nombres = Function() Visor.Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(If(Visor.Grid.Columns.Contains("Nombre"), "Nombre", "Descripcion")).Value)).ToArray
            ' Each report opens sorted by name, so ALFA comes before ZETA.
            Assert.Equal({"ALFA", "ZETA"}, Nombres())
            Assert.EndsWith("por nombre", Visor.TitleLabel.Text)
            ' The second radio button switches to number order, which reverses the rows and
            ' changes the title's ending.
            Controles(Of RadioButton)(f)(1).Checked = True
            Assert.Equal({"ZETA", "ALFA"}, Nombres())
            Assert.EndsWith("por número", Visor.TitleLabel.Text)
            f.Close()
        Next

        Dim Vacio = Abre(Ventana.AlmRepLeyendas)
        ' With no rows the report still opens and keeps its by-name title.
        Assert.Equal(0, Controles(Of CrystalReportViewer)(Vacio).Single.Grid.Rows.Count)
        Assert.Equal("Reporte de Leyendas por nombre", Controles(Of CrystalReportViewer)(Vacio).Single.TitleLabel.Text)
        Vacio.Close()
        Assert.Empty(Errores)
    End Sub
End Class
