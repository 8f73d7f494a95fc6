Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantOpCaja

        Public Function ObtenerDomicilioDeEntrega(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT * FROM AVI033DOM WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Operacion] = @Operacion", "@Almacen", Almacen, "@Caja", Caja, "@Operacion", Operacion)
        End Function

        Public Function RegrabarDomicilioDeEntrega(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Domicilio As Object, ByVal EntreCalles As Object, ByVal Colonia As Object, ByVal Municipio As Object, ByVal Estado As Object, ByVal Referencia As Object, ByVal Recibe As Object, ByVal Observaciones As Object) As SqlDataReader
            ' El domicilio se graba de nuevo completo: se borra el anterior y se inserta. Resultado "OK" o "NOK".
            BorrarDomicilioDeEntrega(BaseDeDatos, Servidor, Almacen, Caja, Operacion).Close()
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT @Resultado AS Resultado", "@Resultado", If(clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO AVI033DOM ([Almacen], [Caja], [Operacion], [Domicilio], [EntreCalles], [Colonia], [Municipio], [Estado], [Referencia], [Recibe], [Observaciones], [Fecha de actualizacion]) VALUES (@Almacen, @Caja, @Operacion, @Domicilio, @EntreCalles, @Colonia, @Municipio, @Estado, @Referencia, @Recibe, @Observaciones, @Fecha)",
                "@Almacen", Almacen, "@Caja", Caja, "@Operacion", Operacion, "@Domicilio", Domicilio, "@EntreCalles", EntreCalles, "@Colonia", Colonia, "@Municipio", Municipio, "@Estado", Estado, "@Referencia", Referencia, "@Recibe", Recibe, "@Observaciones", Observaciones, "@Fecha", Now) = 1, "OK", "NOK"))
        End Function

        Public Function BorrarDomicilioDeEntrega(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
            ' Resultado "NOK" cuando la operacion no tenia domicilio que borrar.
            Return clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT @Resultado AS Resultado", "@Resultado", If(clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "DELETE FROM AVI033DOM WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Operacion] = @Operacion", "@Almacen", Almacen, "@Caja", Caja, "@Operacion", Operacion) > 0, "OK", "NOK"))
        End Function
    End Class
End Namespace
