Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsConsCatSAT

        ''' <summary>
        ''' Every SAT country, sorted by Descripcion, each with its Predeterminado value as stored
        ''' in SATPais.
        ''' </summary>
        Public Function ObtenerPaises(ByVal BaseDeDatos As String, ByVal Servidor As String) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT [Pais], [Descripcion], [Predeterminado] FROM SATPais ORDER BY [Descripcion]")
        End Function
    End Class
End Namespace
