Imports System.Data.SqlClient

Namespace clsAVI5

    ' Acceso general a la base de datos. Cada metodo abre su propia conexion; los lectores que
    ' regresa cierran la conexion al cerrarse (CommandBehavior.CloseConnection).
    Public Class clsAccesarBdD

        ' Cadena de conexion con usuario de SQL, como las conexiones de licencia de mdlAVI5.
        Friend Shared Function Conexion(ByVal Servidor As String, ByVal BaseDeDatos As String) As SqlConnection
            Return New SqlConnection("Data Source=" & Servidor & ";Initial Catalog=" & BaseDeDatos & ";User Id=sa;Password=<PASSWORD>")
        End Function

        ' Arma el comando; Parametros va en pares nombre, valor ("@Almacen", 1, ...). Nothing se envia como NULL.
        Friend Shared Function Comando(ByVal Cnx As SqlConnection, ByVal Sql As String, ByVal Parametros() As Object) As SqlCommand
            Dim cmd As New SqlCommand(Sql, Cnx)
            For i As Integer = 0 To Parametros.Length - 2 Step 2
                cmd.Parameters.AddWithValue(Parametros(i), If(Parametros(i + 1), DBNull.Value))
            Next
            Return cmd
        End Function

        ' Ejecuta una consulta y regresa el lector abierto.
        Friend Shared Function Consulta(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Sql As String, ByVal ParamArray Parametros() As Object) As SqlDataReader
            Dim cnx As SqlConnection = Conexion(Servidor, BaseDeDatos)
            cnx.Open()
            Return Comando(cnx, Sql, Parametros).ExecuteReader(CommandBehavior.CloseConnection)
        End Function

        ' Ejecuta una consulta y regresa sus renglones en una tabla.
        Friend Shared Function Tabla(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Sql As String, ByVal ParamArray Parametros() As Object) As DataTable
            Dim dt As New DataTable
            Using rs As SqlDataReader = Consulta(Servidor, BaseDeDatos, Sql, Parametros)
                dt.Load(rs)
            End Using
            Return dt
        End Function

        ' Ejecuta INSERT, UPDATE o DELETE y regresa los renglones afectados.
        Friend Shared Function Ejecuta(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Sql As String, ByVal ParamArray Parametros() As Object) As Integer
            Using cnx As SqlConnection = Conexion(Servidor, BaseDeDatos)
                cnx.Open()
                Return Comando(cnx, Sql, Parametros).ExecuteNonQuery()
            End Using
        End Function

        ' "OK" cuando se abre la base de datos en el servidor y responde una consulta; "" si no.
        Public Function PruebaDeComunicacion(ByVal BaseDeDatos As String, ByVal Servidor As String) As String
            Try
                Using rs As SqlDataReader = Consulta(Servidor, BaseDeDatos, "SELECT 1")
                    If rs.Read() Then Return "OK"
                End Using
            Catch ex As Exception
            End Try
            Return ""
        End Function

        ' Muestra en el grid la pagina pedida de SELECT Campos FROM Tabla [WHERE ...] [ORDER BY ...].
        Public Function ProcesarCatalogo(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal Campos As Object, ByVal Condiciones As Object, ByVal OrdenadoPor As Object, ByVal Grid As DataGridView, ByRef Pagina As Integer, ByVal TamañoDePagina As Integer, ByRef Paginas As Integer) As Integer
            Dim Sql As String = "SELECT " & Campos & " FROM " & Tabla
            If Not String.IsNullOrEmpty(Condiciones) Then Sql &= " WHERE " & Condiciones
            If Not String.IsNullOrEmpty(OrdenadoPor) Then Sql &= " ORDER BY " & OrdenadoPor
            Dim Todos As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, Sql)
            ' Se pagina aqui: la pagina pedida queda entre 1 y el numero de paginas.
            Paginas = Math.Max(1, CInt(Math.Ceiling(Todos.Rows.Count / TamañoDePagina)))
            Pagina = Math.Min(Math.Max(Pagina, 1), Paginas)
            Dim Hoja As DataTable = Todos.Clone()
            For i As Integer = (Pagina - 1) * TamañoDePagina To Math.Min(Pagina * TamañoDePagina, Todos.Rows.Count) - 1
                Hoja.ImportRow(Todos.Rows(i))
            Next
            Grid.DataSource = Hoja
            Return Paginas
        End Function
    End Class
End Namespace
