Namespace clsAVI5

    ' Inventarios fisicos del almacen (AVI040INV) y lo contado de cada producto (AVI041DIN).
    Public Class clsMantInventarios

        ' Los inventarios del almacen abiertos (Aplicado = False) o aplicados, el mas reciente primero.
        Friend Shared Function Inventarios(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Aplicado As Boolean) As DataTable
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Inventario], [Descripcion] FROM AVI040INV WHERE [Almacen] = @a AND [Aplicado] = @ap ORDER BY [Inventario] DESC", "@a", Almacen, "@ap", Aplicado)
        End Function

        ' Un inventario nuevo empieza sin conteos (quedan los de uno con ese numero que se borro).
        Friend Shared Sub BorraConteo(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Inventario As Integer)
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "DELETE FROM AVI041DIN WHERE [Almacen] = @a AND [Inventario] = @i", "@a", Almacen, "@i", Inventario)
        End Sub

        ' Suma la cantidad a lo contado del producto; False si el producto no existe en el almacen.
        Friend Shared Function AgregaConteo(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Inventario As Integer, ByVal Producto As Integer, ByVal Cantidad As Decimal, ByVal Usuario As String) As Boolean
            If clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Producto] FROM AVI015PRO WHERE [Almacen] = @a AND [Producto] = @p", "@a", Almacen, "@p", Producto).Rows.Count = 0 Then Return False
            Dim Parametros() As Object = {"@a", Almacen, "@i", Inventario, "@p", Producto, "@c", Cantidad, "@u", Usuario, "@f", Now}
            If clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI041DIN SET [Cantidad contada] = [Cantidad contada] + @c, [Usuario] = @u, [Fecha de actualizacion] = @f WHERE [Almacen] = @a AND [Inventario] = @i AND [Producto] = @p", Parametros) = 0 Then
                clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO AVI041DIN ([Almacen], [Inventario], [Producto], [Cantidad contada], [Usuario], [Fecha de actualizacion]) VALUES (@a, @i, @p, @c, @u, @f)", Parametros)
            End If
            Return True
        End Function

        ' Los productos contados del inventario con su descripcion; con Aplicado tambien la existencia
        ' y el costo de antes de aplicarlo, si no la existencia y el costo de hoy; la diferencia con lo
        ' contado y su valor al costo. Sin Diferencias solo lo contado.
        Friend Shared Function Conteo(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Inventario As Integer, Optional ByVal Diferencias As Boolean = False, Optional ByVal Aplicado As Boolean = False) As DataTable
            Dim Antes As String = If(Aplicado, "d.[Existencia anterior]", "p.[Existencia]"), Costo As String = If(Aplicado, "d.[Costo]", "p.[Costo]")
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT d.[Producto], p.[Descripcion]" &
                If(Diferencias, ", " & Antes & " AS [" & If(Aplicado, "Existencia anterior", "Existencia") & "]", "") & ", d.[Cantidad contada]" &
                If(Diferencias, ", d.[Cantidad contada] - " & Antes & " AS [Diferencia], " & Costo & " AS [Costo], (d.[Cantidad contada] - " & Antes & ") * " & Costo & " AS [Valor de la diferencia]", "") &
                " FROM AVI041DIN d JOIN AVI015PRO p ON p.[Almacen] = d.[Almacen] AND p.[Producto] = d.[Producto] WHERE d.[Almacen] = @a AND d.[Inventario] = @i ORDER BY d.[Producto]", "@a", Almacen, "@i", Inventario)
        End Function

        ' Cierra el inventario y deja la existencia de cada producto contado en lo contado, guardando
        ' la existencia y el costo de antes y la de despues. False si ya estaba aplicado.
        Friend Shared Function Aplica(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Inventario As Integer, ByVal Usuario As String) As Boolean
            Dim Ahora As Date = Now
            If clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI040INV SET [Aplicado] = 1, [Fecha de aplicacion] = @f, [Usuario] = @u, [Fecha de actualizacion] = @f WHERE [Almacen] = @a AND [Inventario] = @i AND [Aplicado] = 0", "@f", Ahora, "@u", Usuario, "@a", Almacen, "@i", Inventario) = 0 Then Return False
            For Each Renglon As DataRow In Conteo(Servidor, BaseDeDatos, Almacen, Inventario, True).Rows
                Dim Parametros() As Object = {"@a", Almacen, "@i", Inventario, "@p", Renglon("Producto"), "@e", Renglon("Existencia"), "@c", Renglon("Costo"), "@n", Renglon("Cantidad contada"), "@u", Usuario, "@f", Ahora}
                clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI041DIN SET [Existencia anterior] = @e, [Costo] = @c, [Existencia posterior] = @n, [Usuario] = @u, [Fecha de actualizacion] = @f WHERE [Almacen] = @a AND [Inventario] = @i AND [Producto] = @p", Parametros)
                clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI015PRO SET [Existencia] = @n, [Usuario] = @u, [Fecha de actualizacion] = @f WHERE [Almacen] = @a AND [Producto] = @p", Parametros)
            Next
            Return True
        End Function
    End Class
End Namespace
