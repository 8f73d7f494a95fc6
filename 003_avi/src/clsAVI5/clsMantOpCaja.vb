Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantOpCaja

        Public Function ObtenerDomicilioDeEntrega(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
            ' Pendiente: lo llena el trabajo «Reimprimir ventas» (sin issue).
            Return Nothing
        End Function

        Public Function RegrabarDomicilioDeEntrega(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Domicilio As Object, ByVal EntreCalles As Object, ByVal Colonia As Object, ByVal Municipio As Object, ByVal Estado As Object, ByVal Referencia As Object, ByVal Recibe As Object, ByVal Observaciones As Object) As SqlDataReader
            ' Pendiente: lo llena el trabajo «Reimprimir ventas» (sin issue).
            Return Nothing
        End Function

        Public Function BorrarDomicilioDeEntrega(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
            ' Pendiente: lo llena el trabajo «Reimprimir ventas» (sin issue).
            Return Nothing
        End Function
    End Class
End Namespace
