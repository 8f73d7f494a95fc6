Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsConsDepartamentos

        ''' <summary>
        ''' Key and description of every department in AVI007DEP, sorted by description, through a
        ''' reader the caller must close.
        ''' </summary>
        Public Function ConsultaDepartamentosPorNombre(ByVal BaseDeDatos As String, ByVal Servidor As String) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT [Departamento], [Descripcion] FROM AVI007DEP ORDER BY [Descripcion]")
        End Function
    End Class
End Namespace
