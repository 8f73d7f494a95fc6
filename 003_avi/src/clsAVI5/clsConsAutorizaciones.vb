Imports System.Data.SqlClient

Namespace clsAVI5

    ''' <summary>
    ''' Reads and rewrites a group's menu authorizations in AVI005AUT, one row per Relationship.
    ''' </summary>
    Public Class clsConsAutorizaciones

        ' Reemplaza las autorizaciones del grupo por los renglones dados (Relationship, Nombre en el
        ' menu, Autorizado).
        Public Sub GrabaAutorizaciones(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Grupo As Integer, ByVal Autorizaciones As DataTable, ByVal Usuario As String)
            ' Every row of the group is deleted before the inserts, so an empty Autorizaciones
            ' table leaves the group with no authorizations at all.
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "DELETE FROM AVI005AUT WHERE [Grupo] = @Grupo", "@Grupo", Grupo)
            For Each Renglon As DataRow In Autorizaciones.Rows
                ' Each row gets the same Usuario. Now is read again on each insert, so rows of one
                ' save can differ slightly in Fecha de actualizacion.
                clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO AVI005AUT ([Grupo], [Relationship], [Nombre en el menu], [Autorizado], [Usuario], [Fecha de actualizacion]) VALUES (@Grupo, @Relationship, @Nombre, @Autorizado, @Usuario, @Fecha)",
                                      "@Grupo", Grupo, "@Relationship", Renglon("Relationship"), "@Nombre", Renglon("Nombre en el menu"), "@Autorizado", Renglon("Autorizado"), "@Usuario", Usuario, "@Fecha", Now)
            Next
        End Sub

        ''' <summary>
        ''' Returns the same three columns GrabaAutorizaciones writes, in Relationship order; the
        ''' caller reads and closes the reader.
        ''' </summary>
        Public Function ConsultaAutorizacionesPorGrupo(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Grupo As Object) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT [Relationship], [Nombre en el menu], [Autorizado] FROM AVI005AUT WHERE [Grupo] = @Grupo ORDER BY [Relationship]", "@Grupo", Grupo)
        End Function
    End Class
End Namespace
