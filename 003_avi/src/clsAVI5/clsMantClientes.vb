Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantClientes

        ' Los datos completos del cliente y sus puntos. Los clientes no tienen empresa: Empresa y
        ' NombreEmpresa van nulos.
        Public Function ConsultaDatosClientes(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Cliente As Integer) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT v.*, c.[Puntos acumulados], NULL AS [Empresa], NULL AS [NombreEmpresa] FROM vwClientesDatosCompletos v " &
                                          "INNER JOIN AVI017CLI c ON c.[Cliente] = v.[Cliente] WHERE v.[Cliente] = @Cliente", "@Cliente", Cliente)
        End Function
    End Class
End Namespace
