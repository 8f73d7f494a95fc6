Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsConsUsuarios

        ''' <summary>
        ''' The user whose Clave equals Usuario, with its stored Password and Grupo; an unknown
        ''' Clave gives a reader with no rows.
        ''' </summary>
        Public Function ConsultaUsuario(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Usuario As String) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT [Clave], [Nombre], [Password], [Grupo] FROM AVI003USU WHERE [Clave] = @Usuario", "@Usuario", Usuario)
        End Function
    End Class
End Namespace
