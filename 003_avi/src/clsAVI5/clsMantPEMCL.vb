Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantPEMCL

        ''' <summary>
        ''' Takes the database before the server but passes them to Consulta in the opposite order;
        ''' returns the country's states as a reader, sorted by name.
        ''' </summary>
        Public Function ObtenerEstadosPorPais(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Pais As String) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT [Estado], [Nombre] FROM EMCLEstados WHERE [Pais] = @Pais ORDER BY [Nombre]", "@Pais", Pais)
        End Function

        ''' <summary>
        ''' Returns the municipalities of every state, with no filter, sorted by state and then by
        ''' name.
        ''' </summary>
        Public Function ObtenerMunicipios(ByVal BaseDeDatos As String, ByVal Servidor As String) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT [Estado], [Municipio], [Nombre] FROM EMCLMunicipios ORDER BY [Estado], [Nombre]")
        End Function
    End Class
End Namespace
