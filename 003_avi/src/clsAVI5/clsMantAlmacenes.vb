Imports System.Data.SqlClient

Namespace clsAVI5

    ''' <summary>
    ''' Warehouse queries over AVI002ALM; each returns an open SqlDataReader the caller must close.
    ''' </summary>
    Public Class clsMantAlmacenes

        ' Todos los almacenes por nombre (para elegir la tienda de este equipo).
        Public Function ConsultaAlmacenes(ByVal BaseDeDatos As String, ByVal Servidor As String) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT [Almacen], [Nombre] FROM AVI002ALM ORDER BY [Nombre]")
        End Function

        ''' <summary>
        ''' Every column of the warehouse with that key; an unknown Almacen yields a reader with no
        ''' rows.
        ''' </summary>
        Public Function ConsultaDatosAlmacen(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Almacen As Integer) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT * FROM AVI002ALM WHERE [Almacen] = @Almacen", "@Almacen", Almacen)
        End Function
    End Class
End Namespace
