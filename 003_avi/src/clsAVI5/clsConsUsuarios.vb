Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsConsUsuarios

        Public Function ConsultaUsuario(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Usuario As String) As SqlDataReader
            ' Pendiente: lo llena el issue 4 (Login y arranque).
            Return Nothing
        End Function
    End Class
End Namespace
