Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsConsAutorizaciones

        Public Function ConsultaAutorizacionesPorGrupo(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Grupo As Object) As SqlDataReader
            ' Pendiente: lo llena el issue 4 (Login y arranque).
            Return Nothing
        End Function
    End Class
End Namespace
