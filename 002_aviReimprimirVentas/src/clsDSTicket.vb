' Arma los datos de la nota de venta para el reporte, con SRV y BDD de mdlDefinicionesGlobales.
Public Class clsDSTicket

    ' Tabla "Nota": un renglon por producto vendido con los datos de la venta, del cliente y del
    ' domicilio de entrega.
    Public Function DSNota(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As DataSet
        Dim Nota As DataTable = clsAVI5.clsAccesarBdD.Tabla(SRV, BDD, "SELECT v.[Almacen], v.[Caja], v.[Operacion], v.[Fecha], v.[Cliente], c.[Nombre], v.[Forma de pago], v.[Subtotal], v.[Impuesto], v.[Total], v.[Importe recibido], v.[Cambio], v.[Cancelada], " &
            "d.[Renglon], d.[Producto], d.[Descripcion], d.[Cantidad], d.[Precio], d.[Importe], e.[Domicilio], e.[EntreCalles], e.[Colonia], e.[Municipio], e.[Estado], e.[Referencia], e.[Recibe], e.[Observaciones] " &
            "FROM AVI028VTA v JOIN AVI029DVT d ON d.[Almacen] = v.[Almacen] AND d.[Caja] = v.[Caja] AND d.[Operacion] = v.[Operacion] LEFT JOIN AVI017CLI c ON c.[Cliente] = v.[Cliente] " &
            "LEFT JOIN AVI033DOM e ON e.[Almacen] = v.[Almacen] AND e.[Caja] = v.[Caja] AND e.[Operacion] = v.[Operacion] " &
            "WHERE v.[Almacen] = @Almacen AND v.[Caja] = @Caja AND v.[Operacion] = @Operacion ORDER BY d.[Renglon]", "@Almacen", Almacen, "@Caja", Caja, "@Operacion", Operacion)
        Nota.TableName = "Nota"
        DSNota = New DataSet
        DSNota.Tables.Add(Nota)
    End Function
End Class
