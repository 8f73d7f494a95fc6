Imports System.Reflection
Imports AVI5
Imports Xunit

''' <summary>
''' Las ventanas de mantenimiento que abre la cinta: renglones de su tabla, alta, cambio y baja, y
''' los campos requeridos.
''' </summary>
Public Class MantenimientoTests

    ''' <summary>
    ''' It is assigned in the constructor, which runs before each test.
    ''' </summary>
    Private ReadOnly Ventana As mdiAVI5

    Public Sub New()
        DetrasDeLaLicencia()
        SinSaldos()
        gUsuario = "admin"
        gNombre = "Administrador"
        Almacen = 71
        Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
    End Sub

    ' Como el clic del usuario en un renglon.
    Private Sub EligeRenglon(g As DataGridView, Renglon As Integer)
        ' OnCellClick is protected, so reflection calls it on the grid to raise CellClick for
        ' column 0 of the given row, as a user's click would.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(0, Renglon)})
    End Sub

    ''' <summary>
    ''' Types the text into the named field and saves. The same call adds a new row or, after
    ''' EligeRenglon, changes the selected one.
    ''' </summary>
    Private Sub Guarda(f As Control, Columna As String, Texto As String)
        Campo(f, Columna).Text = Texto
        Clic(f, "Guardar")
    End Sub

    <Fact>
    Public Sub CadaVentanaDaDeAltaCambiaYBorra()
        ' Opcion de la cinta, tabla, columnas y valores de la clave del renglon inicial, campo de texto, si es requerido.
        Dim Ventanas = {
            ({Ventana.AlmConfConfigurarAlmacen}, "AVI002ALM", "[Almacen]", "1", "Nombre", True),
            ({Ventana.AlmConfTDMovimiento}, "AVI019TMV", "[Tipo de movimiento]", "1", "Descripcion", True),
            ({Ventana.AlmConfTDDocumento}, "AVI023TDO", "[Tipo de documento]", "1", "Descripcion", True),
            ({Ventana.AlmConfParamGenerales}, "AVI001GEN", "[Registro]", "1", "PuertoTiendaWeb", False),
            ({Ventana.AlmCajCajas}, "AVI022CAJ", "[Almacen], [Caja]", "71, 1", "Descripcion", True),
            ({Ventana.AlmCajMembretes}, "AVI020MEM", "[Membrete]", "1", "Descripcion", True),
            ({Ventana.AlmCajLeyendas}, "AVI021LEY", "[Leyenda]", "1", "Descripcion", True),
            ({Ventana.ProdPGListasDePrecios}, "AVI024PGE", "[Lista de precios]", "1", "Descripcion", True),
            ({Ventana.ProdPGImpuestos}, "AVI025IMP", "[Impuesto]", "1", "Descripcion", True),
            ({Ventana.PnalEmpCatalogo}, "AVI026VEN", "[Almacen], [Vendedor]", "71, 1", "Nombre", True)}
        For Each v In Ventanas
            Dim Tabla = v.Item2, Texto = v.Item5
            ' Every table is emptied and given one row keyed by Item4 with the text PRIMERO, so
            ' each grid starts with exactly one row.
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla)
            Ejecuta(BaseDeDatos, "INSERT INTO " & Tabla & " (" & v.Item3 & ", [" & Texto & "]) VALUES (" & v.Item4 & ", 'PRIMERO')")
            ' Opening the cash registers window shows an ADVERTENCIA. dialog, which is answered
            ' here beforehand.
            If Tabla = "AVI022CAJ" Then Responder(Paso("ADVERTENCIA."))
            Dim f = Abre(v.Item1(0))
            Dim g = Controles(Of DataGridView)(f)(0)
            Assert.Equal({"PRIMERO"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(Texto).Value)))

            ' Only required fields are tried empty. The message names the field, and no row is
            ' added.
            If v.Item6 Then
                Dim Vistas = Responder(Paso("DATOS INCOMPLETOS"))
                Guarda(f, Texto, "")
                Assert.Equal("DATOS INCOMPLETOS: Especifique " & Texto & ".", Vistas.Single)
                Assert.Equal(1, g.Rows.Count)
            End If
            ' The stores window needs these two fields filled before it saves.
            If Tabla = "AVI002ALM" Then
                Campo(f, "Cotizaciones en hoja o ticket").Text = "T"
                Campo(f, "VersionFactura").Text = "4.0"
            End If
            Guarda(f, Texto, "SEGUNDO")
            Assert.Equal("SEGUNDO", CStr(g.Rows(1).Cells(Texto).Value))
            ' The last key column, for example Caja from "[Almacen], [Caja]", gets 2 for the new
            ' row, one above the first row's 1.
            Assert.Equal(2, CInt(g.Rows(1).Cells(v.Item3.Split(","c).Last.Trim("["c, "]"c, " "c)).Value))
            EligeRenglon(g, 1)
            Guarda(f, Texto, "CAMBIADO")
            Assert.Equal("CAMBIADO", CStr(g.Rows(1).Cells(Texto).Value))
            ' A change stamps Fecha de actualizacion with a Date.
            Assert.IsType(Of Date)(g.Rows(1).Cells("Fecha de actualizacion").Value)
            EligeRenglon(g, 1)
            ' The delete confirmation is answered Yes, which leaves the grid at one row.
            Responder(Paso("BORRAR REGISTRO", Sub(d) Clic(d, "Yes")))
            Clic(f, "Borrar")
            Assert.Equal(1, g.Rows.Count)
            f.Close()
        Next
    End Sub

    <Fact>
    Public Sub UnAlmacenNuevoSeEligeEnElEntornoYSaleEnElTitulo()
        Dim f = Abre(Ventana.AlmConfConfigurarAlmacen)
        Campo(f, "Cotizaciones en hoja o ticket").Text = "H"
        Campo(f, "VersionFactura").Text = "4.0"
        Campo(f, "ClaveRegimenFiscal").Text = "601"
        ' The first text box already shows the new store's key before saving. It is read here to
        ' compare with what the environment dialog saves.
        Dim Clave = Controles(Of TextBox)(f)(0).Text
        Guarda(f, "Nombre", "SUCURSAL NORTE")
        f.Close()

        CreaUsuario("gerente", "g", 12, 1, "TabVentas", True)
        gUsuario = "gerente"
        With Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\BELTAVEL")
            .SetValue("SVR", "127.0.0.1") : .SetValue("INS", "") : .SetValue("PTO", Puerto) : .SetValue("BDD", BaseDeDatos)
        End With
        ' Clearing CNFG makes Main2 open Configurar Entorno, where the new store is chosen by its
        ' name.
        SaveSetting("AVI5", "CNFG", "NDA", "") : DeleteSetting("AVI5", "CNFG")
        Responder(Paso("Configurar Entorno", Sub(d)
                                                 Dim Almacenes = Controles(Of ComboBox)(d)(0)
                                                 Almacenes.SelectedIndex = Almacenes.Items.IndexOf("SUCURSAL NORTE")
                                                 Clic(d, "Aceptar")
                                             End Sub))
        Assert.Equal(0, Main2())
        Assert.Equal(Clave, GetSetting("AVI5", "CNFG", "NDA"))
        Assert.StartsWith("AVI5.net      SUCURSAL NORTE Versión: ", Ventana.Text)
    End Sub

    <Fact>
    Public Sub UnaOpcionNegadaEnControlDeIngresoDesapareceEnElSiguienteIngreso()
        CreaAlmacen(71, "Tienda Centro")
        SaveSetting("AVI5", "CNFG", "NDA", "71")
        SaveSetting("AVI5", "CNFG", "NDC", "1")
        ' cajero9 is removed so that the test can create it again on every run.
        Ejecuta(BaseDeDatos, "DELETE FROM AVI003USU WHERE Clave = 'cajero9'")
        Dim f = Abre(Ventana.PnalEmpCDIngreso)
        Dim Paginas = Controles(Of TabControl)(f)(0)
        Guarda(Paginas.TabPages(0), "Descripcion", "CAJEROS DE PRUEBA")
        ' The first text box is read after saving, and one is subtracted to get the group number
        ' given to the user and to the permissions.
        Dim Grupo = CInt(Controles(Of TextBox)(Paginas.TabPages(0))(0).Text) - 1
        Paginas.SelectedIndex = 1
        Controles(Of TextBox)(Paginas.TabPages(1))(0).Text = "cajero9"
        Campo(Paginas.TabPages(1), "Nombre").Text = "Cajero Nueve"
        CType(Campo(Paginas.TabPages(1), "Grupo"), NumericUpDown).Value = Grupo
        Guarda(Paginas.TabPages(1), "Password", "nueve")
        Paginas.SelectedIndex = 2
        Dim Grupos = Controles(Of ComboBox)(Paginas.TabPages(2))(0)
        Grupos.SelectedValue = Grupo
        Dim Menu = Controles(Of TreeView)(Paginas.TabPages(2))(0)
        ' A new group starts with AlmCatTallas checked, so unchecking it is a real change.
        Assert.True(Menu.Nodes.Find("AlmCatTallas", True).Single.Checked)
        Menu.Nodes.Find("AlmCatTallas", True).Single.Checked = False
        Menu.Nodes.Find("TabVentas", True).Single.Checked = False
        Dim Vistas = Responder(Paso("CONTROL DE INGRESO"))
        ' Saving the permissions shows a single CONTROL DE INGRESO message.
        Clic(f, "Grabar autorizaciones")
        Assert.Single(Vistas)
        f.Close()

        DetrasDeLaLicencia()
        Responder(Paso("Acceso al Sistema", Sub(d)
                                                Controles(Of TextBox)(d)(0).Text = "cajero9"
                                                Controles(Of TextBox)(d)(1).Text = "nueve"
                                                Clic(d, "Aceptar")
                                            End Sub))
        Call New frmLogin().ShowDialog()
        ' Logging in as cajero9 loads the saved name. Main2 then hides the two options unchecked
        ' for its group and keeps AlmCatColores.
        Assert.Equal("Cajero Nueve", gNombre)
        Assert.Equal(0, Main2())
        With Global.AVI5.My.MyProject.Forms.mdiAVI5
            Assert.False(.AlmCatTallas.Visible)
            Assert.False(.TabVentas.Visible)
            Assert.True(.AlmCatColores.Visible)
        End With
    End Sub

    <Fact>
    Public Sub ColoniasEnLaBaseEMCL()
        Ejecuta("EMCL", "DELETE FROM EMCLColonias")
        Dim f As New frmColonias
        ' Servidor is set before InicializarControl, and both come before the form is shown.
        f.UcColonias1.Servidor = Server
        f.UcColonias1.InicializarControl()
        f.Show()
        Campo(f, "Estado").Text = "JAL"
        Guarda(f, "Nombre", "CENTRO")
        ' These are the first four cells of the first row, with the third skipped: key 1, because
        ' the table was emptied, then the state and the name.
        Assert.Equal({"1", "JAL", "CENTRO"}, Controles(Of DataGridView)(f)(0).Rows(0).Cells.Cast(Of DataGridViewCell).Take(4).Where(Function(c, i) i <> 2).Select(Function(c) CStr(c.Value)))
        f.Close()
    End Sub
End Class
