Namespace clsAVI5

    ' Productos del almacen (AVI015PRO) y su precio en cada lista de precios (AVI042PLP). El
    ' programa solo crea este objeto; los controles de productos usan sus metodos compartidos.
    Public Class clsMantProductos

        ' Las listas de precios con su porcentaje y el precio del producto en cada una (DBNull si no tiene).
        Friend Shared Function Precios(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Producto As Integer) As DataTable
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT g.[Lista de precios], g.[Descripcion], g.[Porcentaje], p.[Precio] FROM AVI024PGE g LEFT JOIN AVI042PLP p ON p.[Lista de precios] = g.[Lista de precios] AND p.[Almacen] = @Almacen AND p.[Producto] = @Producto ORDER BY g.[Lista de precios]", "@Almacen", Almacen, "@Producto", Producto)
        End Function

        ' Pone el precio del producto en la lista; sin Lista borra todos sus precios.
        Friend Shared Sub Precio(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Producto As Integer, ByVal Lista As Object, ByVal Precio As Decimal, ByVal Usuario As String)
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "DELETE FROM AVI042PLP WHERE [Almacen] = @Almacen AND [Producto] = @Producto" & If(Lista Is Nothing, "", " AND [Lista de precios] = @Lista"), "@Almacen", Almacen, "@Producto", Producto, "@Lista", Lista)
            If Lista Is Nothing Then Exit Sub
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO AVI042PLP ([Almacen], [Producto], [Lista de precios], [Precio], [Usuario], [Fecha de actualizacion]) VALUES (@Almacen, @Producto, @Lista, @Precio, @Usuario, @Fecha)",
                                  "@Almacen", Almacen, "@Producto", Producto, "@Lista", Lista, "@Precio", Precio, "@Usuario", Usuario, "@Fecha", Now)
        End Sub

        ' Los productos del almacen (solo los marcados para la pagina web si se pide) con una
        ' columna por lista de precios, con la descripcion de la lista y el precio del producto.
        Friend Shared Function ConPrecios(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal SoloPaginaWeb As Boolean) As DataTable
            Dim Productos As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Producto], [Descripcion] FROM AVI015PRO WHERE [Almacen] = @Almacen" & If(SoloPaginaWeb, " AND [Pagina web] = 1", "") & " ORDER BY [Producto]", "@Almacen", Almacen)
            Productos.PrimaryKey = {Productos.Columns("Producto")}
            For Each Lista As DataRow In clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Descripcion] FROM AVI024PGE ORDER BY [Lista de precios]").Rows
                Productos.Columns.Add(Lista(0).ToString.Trim, GetType(Decimal))
            Next
            For Each p As DataRow In clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT l.[Producto], g.[Descripcion], l.[Precio] FROM AVI042PLP l JOIN AVI024PGE g ON g.[Lista de precios] = l.[Lista de precios] WHERE l.[Almacen] = @Almacen", "@Almacen", Almacen).Rows
                Dim Renglon As DataRow = Productos.Rows.Find(p("Producto"))
                If Renglon IsNot Nothing Then Renglon(p("Descripcion").ToString.Trim) = p("Precio")
            Next
            Return Productos
        End Function
    End Class
End Namespace
