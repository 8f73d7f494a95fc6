Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsConsAutorizaciones

        Public Function ConsultaAutorizacionesPorGrupo(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Grupo As Object) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT [Relationship], [Nombre en el menu], [Autorizado] FROM AVI005AUT WHERE [Grupo] = @Grupo ORDER BY [Relationship]", "@Grupo", Grupo)
        End Function
    End Class
End Namespace
