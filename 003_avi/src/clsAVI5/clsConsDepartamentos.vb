Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsConsDepartamentos

        Public Function ConsultaDepartamentosPorNombre(ByVal BaseDeDatos As String, ByVal Servidor As String) As SqlDataReader
            ' Pendiente: lo llena el issue 5 (Catalogos).
            Return Nothing
        End Function
    End Class
End Namespace
