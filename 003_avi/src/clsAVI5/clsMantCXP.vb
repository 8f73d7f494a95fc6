Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantCXP

        Public Function ConsultaAdeudosRHF(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Fecha As String) As DataSet
            ' Pendiente: lo llena el issue 4 (Login y arranque).
            Return Nothing
        End Function
    End Class
End Namespace
