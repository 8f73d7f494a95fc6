Imports AVI5
Imports CrystalDecisions.Windows.Forms
Imports Xunit

''' <summary>
''' Inventarios fisicos: nuevo, captura, verificacion, aplicacion y reporte del inventario aplicado.
''' </summary>
Public Class InventariosTests

    ''' <summary>
    ''' It is assigned in the constructor, which xUnit runs on a new instance before each test.
    ''' </summary>
    Private ReadOnly Ventana As mdiAVI5

    Public Sub New()
        DetrasDeLaLicencia()
        gNombre = "Administrador"
        Almacen = 76
        Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
        ' Only store 76's rows are removed, so each test starts with no inventories or counts and
        ' exactly the four products inserted below.
        For Each Tabla In {"AVI040INV", "AVI041DIN", "AVI015PRO"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla & " WHERE Almacen = 76")
        Next
        ' Producto, descripcion, costo, existencia; el 4 no se cuenta.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI015PRO (Almacen, Producto, Descripcion, Costo, Existencia) VALUES (76, 1, 'UNO', 5, 10), (76, 2, 'DOS', 2.5, 4), (76, 3, 'TRES', 100, 0), (76, 4, 'CUATRO', 1, 7)")
    End Sub

    ''' <summary>
    ''' Fecha is a DateTimePicker with a check box. Leaving it unchecked gets DATOS INCOMPLETOS, as
    ''' the second test shows. The function returns the inventories grid so callers can read its
    ''' rows.
    ''' </summary>
    Private Function Nuevo(f As Form, Descripcion As String) As DataGridView
        CType(Campo(f, "Fecha"), DateTimePicker).Checked = True
        Campo(f, "Descripcion").Text = Descripcion
        Clic(f, "Guardar")
        Return Controles(Of DataGridView)(f)(0)
    End Function

    ''' <summary>
    ''' Fills the product and the counted quantity, then adds them. Counting the same product again
    ''' adds to its row instead of making a new one.
    ''' </summary>
    Private Sub Cuenta(f As Form, Producto As String, Cantidad As String)
        Campo(f, "Producto").Text = Producto
        Campo(f, "Cantidad contada").Text = Cantidad
        Clic(f, "Agregar")
    End Sub

    ' Los encabezados y cada renglon del grid, con los numeros sin ceros de mas.
    Private Function Renglones(g As DataGridView) As String()
        ' Strings are kept as they are. Numbers lose trailing zeros under the invariant culture,
        ' so 2.50 becomes "2.5" and 8.00 becomes "8". The first element is the column names joined
        ' with "|".
        Dim Texto = Function(v As Object) If(TypeOf v Is String, CStr(v), CDec(v).ToString("0.##", Globalization.CultureInfo.InvariantCulture))
        Return {String.Join("|", g.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name))}.Concat(
            g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Texto(c.Value))))).ToArray
    End Function

    ''' <summary>
    ''' Returns the stock of the four products in product order, joined by spaces, for example "99 4
    ''' 0 7".
    ''' </summary>
    Private Function Existencias() As String
        Return String.Join(" ", clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT Existencia FROM AVI015PRO WHERE Almacen = 76 ORDER BY Producto").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0)).ToString("0.##")))
    End Function

    <Fact>
    Public Sub UnInventarioSeAbreSeCuentaSeVerificaSeAplicaYSeReporta()
        Dim f = Abre(Ventana.ProdInvNuevo)
        Assert.Equal("INVENTARIO ANUAL", CStr(Nuevo(f, "INVENTARIO ANUAL").Rows(0).Cells("Descripcion").Value))
        f.Close()

        f = Abre(Ventana.ProdInvCaptura)
        ' Product 1 is counted twice, 6 and then 2, and shows once as 8.
        Cuenta(f, "1", "6") : Cuenta(f, "2", "3") : Cuenta(f, "1", "2") : Cuenta(f, "3", "5")
        Assert.Equal({"Producto|Descripcion|Cantidad contada", "1|UNO|8", "2|DOS|3", "3|TRES|5"}, Renglones(Controles(Of DataGridView)(f)(0)))
        f.Close()

        f = Abre(Ventana.ProdInvVerificacion)
        Dim Visor = Controles(Of CrystalReportViewer)(f).Single
        Assert.Equal("Verificación de inventario físico", Visor.TitleLabel.Text)
        ' Difference is counted minus stock, and its value is difference times cost. Product 1
        ' gives 8 − 10 = −2 and −2 × 5 = −10; product 3 gives 5 × 100 = 500. Product 4, never
        ' counted, is absent.
        Assert.Equal({"Producto|Descripcion|Existencia|Cantidad contada|Diferencia|Costo|Valor de la diferencia",
                      "1|UNO|10|8|-2|5|-10", "2|DOS|4|3|-1|2.5|-2.5", "3|TRES|0|5|5|100|500"}, Renglones(Visor.Grid))
        f.Close()

        f = Abre(Ventana.ProdInvAplicacion)
        Dim Vistas = Responder(Paso("APLICAR INVENTARIO", Sub(d) Clic(d, "Yes")), Paso("INVENTARIO APLICADO"))
        Clic(f, "Aplicar")
        Assert.Equal(2, Vistas.Count)
        f.Close()
        f = Abre(Ventana.ProdProdCatalogo)
        ' Counted products take the counted quantity, while product 4, not counted, keeps its 7.
        Assert.Equal({"8", "3", "5", "7"}, Controles(Of DataGridView)(f)(0).Rows.Cast(Of DataGridViewRow).Select(Function(r) CDec(r.Cells("Existencia").Value).ToString("0.##")))
        f.Close()

        f = Abre(Ventana.ProdInvReporte)
        Visor = Controles(Of CrystalReportViewer)(f).Single
        Assert.Equal("Reporte de inventario aplicado", Visor.TitleLabel.Text)
        ' The same figures are expected, with the stock before applying labelled as the previous
        ' stock.
        Assert.Equal({"Producto|Descripcion|Existencia anterior|Cantidad contada|Diferencia|Costo|Valor de la diferencia",
                      "1|UNO|10|8|-2|5|-10", "2|DOS|4|3|-1|2.5|-2.5", "3|TRES|0|5|5|100|500"}, Renglones(Visor.Grid))
        f.Close()
    End Sub

    <Fact>
    Public Sub SeRechazanOtroInventarioAbiertoLoQueNoEsProductoOCantidadYOtraAplicacion()
        Dim Nuevos = Abre(Ventana.ProdInvNuevo)
        Dim Vistas = Responder(Paso("DATOS INCOMPLETOS"))
        Campo(Nuevos, "Descripcion").Text = "SIN FECHA"
        Clic(Nuevos, "Guardar")
        Assert.Equal({"DATOS INCOMPLETOS: Especifique Fecha."}, Vistas)
        Nuevo(Nuevos, "PRIMERO")
        Vistas = Responder(Paso("INVENTARIO ABIERTO"))
        ' While inventory 1 is open the second one is refused, and the grid keeps a single row.
        Assert.Equal(1, Nuevo(Nuevos, "SEGUNDO").Rows.Count)
        Assert.Equal({"INVENTARIO ABIERTO: El inventario 1 no se ha aplicado; aplíquelo antes de abrir otro."}, Vistas)

        Dim f = Abre(Ventana.ProdInvCaptura)
        Vistas = Responder(Paso("PRODUCTO NO EXISTE"), Paso("PRODUCTO NO EXISTE"), Paso("CANTIDAD NO VALIDA"))
        ' An unknown code and a text that is not a code both get PRODUCTO NO EXISTE, and a
        ' non-numeric quantity gets CANTIDAD NO VALIDA. None of the three adds a row.
        Cuenta(f, "99", "1") : Cuenta(f, "UNO", "1") : Cuenta(f, "1", "seis")
        Cuenta(f, "1", "6")
        Assert.Equal(3, Vistas.Count)
        Assert.Equal({"Producto|Descripcion|Cantidad contada", "1|UNO|6"}, Renglones(Controles(Of DataGridView)(f)(0)))
        f.Close()

        ' Dos ventanas de aplicacion con el mismo inventario: la segunda ya no lo aplica.
        Dim Antes = Abre(Ventana.ProdInvAplicacion)
        f = Abre(Ventana.ProdInvAplicacion)
        Responder(Paso("APLICAR INVENTARIO", Sub(d) Clic(d, "Yes")), Paso("INVENTARIO APLICADO"))
        Clic(f, "Aplicar")
        ' Product 1's stock is changed after applying, so the final check can tell whether the
        ' stale window applied again: a second application would put it back to 6.
        Ejecuta(BaseDeDatos, "UPDATE AVI015PRO SET Existencia = 99 WHERE Almacen = 76 AND Producto = 1")
        Vistas = Responder(Paso("APLICAR INVENTARIO", Sub(d) Clic(d, "Yes")), Paso("INVENTARIO APLICADO"), Paso("INVENTARIO"))
        ' The stale window still asks for confirmation, then reports that the inventory was
        ' already applied. After that, f finds no open inventory.
        Clic(Antes, "Aplicar")
        Clic(f, "Aplicar")
        Assert.Equal({"APLICAR INVENTARIO: ¿Desea aplicar el inventario 1? La existencia de cada producto contado quedará en lo contado.",
                      "INVENTARIO APLICADO: El inventario 1 ya había sido aplicado.", "INVENTARIO: No hay un inventario abierto en el almacén."}, Vistas)
        Assert.Equal("99 4 0 7", Existencias())

        ' Aplicado el anterior, ya se abre otro.
        Assert.Equal(2, Nuevo(Nuevos, "SEGUNDO").Rows.Count)
    End Sub
End Class
