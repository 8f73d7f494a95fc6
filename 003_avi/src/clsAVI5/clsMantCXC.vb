Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantCXC

        Public Function ConsultaCobranzaRHF(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Fecha As String) As DataSet
            Return clsMantCXP.ResumenPorVencimiento(Servidor, BaseDeDatos, "AVI011CXC", Fecha, "Resumen")
        End Function

        Public Function SaldoEnCreditosPorCliente(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Cliente As Integer) As SqlDataReader
            ' Pendiente: lo llena el trabajo «Reimprimir ventas» (sin issue).
            Return Nothing
        End Function
    End Class
End Namespace
