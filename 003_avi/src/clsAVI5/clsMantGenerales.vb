Imports System.Data.SqlClient

Namespace clsAVI5

    ''' <summary>
    ''' Returns a reader over every row and column of the general table AVI001GEN in the given
    ''' server and database.
    ''' </summary>
    Public Class clsMantGenerales

        Public Function ConsultaDatosGenerales(ByVal BaseDeDatos As String, ByVal Servidor As String) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT * FROM AVI001GEN")
        End Function
    End Class
End Namespace
