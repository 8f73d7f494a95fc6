Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantAlmacenes

        Public Function ConsultaDatosAlmacen(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Almacen As Integer) As SqlDataReader
            ' Pendiente: lo llena el issue 4 (Login y arranque).
            Return Nothing
        End Function
    End Class
End Namespace
