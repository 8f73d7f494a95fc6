Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantClientes

        Public Function ConsultaDatosClientes(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Cliente As Integer) As SqlDataReader
            ' Pendiente: lo llena el trabajo «Reimprimir ventas» (sin issue).
            Return Nothing
        End Function
    End Class
End Namespace
