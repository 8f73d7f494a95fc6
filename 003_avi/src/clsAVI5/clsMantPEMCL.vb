Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantPEMCL

        Public Function ObtenerEstadosPorPais(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Pais As String) As SqlDataReader
            ' Pendiente: lo llena el issue 4 (Login y arranque).
            Return Nothing
        End Function

        Public Function ObtenerMunicipios(ByVal BaseDeDatos As String, ByVal Servidor As String) As SqlDataReader
            ' Pendiente: lo llena el issue 4 (Login y arranque).
            Return Nothing
        End Function
    End Class
End Namespace
