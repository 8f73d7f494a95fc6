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
            Return Lector(Servidor, BaseDeDatos, Sql, CommandType.Text, Parametros)
        End Function

        ' Ejecuta una consulta y regresa sus renglones en una tabla.
        Friend Shared Function Tabla(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Sql As String, ByVal ParamArray Parametros() As Object) As DataTable
            Return Renglones(Lector(Servidor, BaseDeDatos, Sql, CommandType.Text, Parametros))
        End Function

        ' Ejecuta un procedimiento almacenado y regresa sus renglones.
        Friend Shared Function Procedimiento(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Nombre As String, ByVal ParamArray Parametros() As Object) As DataTable
            Return Renglones(Lector(Servidor, BaseDeDatos, Nombre, CommandType.StoredProcedure, Parametros))
        End Function

        Private Shared Function Lector(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Sql As String, ByVal Tipo As CommandType, ByVal Parametros() As Object) As SqlDataReader
            Dim cnx As SqlConnection = Conexion(Servidor, BaseDeDatos)
            cnx.Open()
            Dim cmd As SqlCommand = Comando(cnx, Sql, Parametros)
            cmd.CommandType = Tipo
            Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
        End Function

        Private Shared Function Renglones(ByVal rs As SqlDataReader) As DataTable
            Dim dt As New DataTable
            Using rs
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

        ' Mantenimiento de una tabla por su clave (Llave) y, si la tiene, la columna del nivel
        ' superior que tambien forma la clave (LlaveFija = ValorFijo; "" si no hay).
        Private Shared Function Donde(ByVal Llave As String, ByVal LlaveFija As String) As String
            Return " WHERE [" & Llave & "] = @Llave" & If(LlaveFija = "", "", " AND [" & LlaveFija & "] = @Fijo")
        End Function

        Friend Shared Function SiguienteClave(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal Llave As String, ByVal LlaveFija As String, ByVal ValorFijo As Object) As Integer
            Return CInt(clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT COALESCE(MAX([" & Llave & "]), 0) + 1 AS Siguiente FROM " & Tabla & If(LlaveFija = "", "", " WHERE [" & LlaveFija & "] = @Fijo"), "@Fijo", ValorFijo).Rows(0)(0))
        End Function

        Friend Shared Function ConsultaRegistro(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal Llave As String, ByVal Clave As Object, ByVal LlaveFija As String, ByVal ValorFijo As Object) As DataRow
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT * FROM " & Tabla & Donde(Llave, LlaveFija), "@Llave", Clave, "@Fijo", ValorFijo).Rows(0)
        End Function

        Friend Shared Function ConsultaRegistros(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal Llave As String, ByVal LlaveFija As String, ByVal ValorFijo As Object) As DataTable
            Return clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT * FROM " & Tabla & If(LlaveFija = "", "", " WHERE [" & LlaveFija & "] = @Fijo") & " ORDER BY [" & Llave & "]", "@Fijo", ValorFijo)
        End Function

        ' Da de alta (2), cambia (3) o borra (4) el registro con los valores por columna.
        Friend Shared Function GrabaRegistro(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal Llave As String, ByVal Clave As Object, ByVal LlaveFija As String, ByVal ValorFijo As Object, ByVal Valores As Dictionary(Of String, Object), ByVal Proceso As Integer) As Integer
            Dim Parametros As New List(Of Object)({"@Llave", Clave, "@Fijo", ValorFijo})
            Dim Columnas As New List(Of String)
            For Each Par In Valores
                Parametros.AddRange({"@p" & Columnas.Count, Par.Value})
                Columnas.Add("[" & Par.Key & "]")
            Next
            Dim Sql As String
            Select Case Proceso
                Case 2
                    Dim Nombres As New List(Of String)
                    For i As Integer = 0 To Columnas.Count - 1
                        Nombres.Add("@p" & i)
                    Next
                    Sql = "INSERT INTO " & Tabla & " ([" & Llave & "], " & If(LlaveFija = "", "", "[" & LlaveFija & "], ") & String.Join(", ", Columnas) & ") VALUES (@Llave, " & If(LlaveFija = "", "", "@Fijo, ") & String.Join(", ", Nombres) & ")"
                Case 4
                    Sql = "DELETE FROM " & Tabla & Donde(Llave, LlaveFija)
                Case Else
                    For i As Integer = 0 To Columnas.Count - 1
                        Columnas(i) &= " = @p" & i
                    Next
                    Sql = "UPDATE " & Tabla & " SET " & String.Join(", ", Columnas) & Donde(Llave, LlaveFija)
            End Select
            Return Ejecuta(Servidor, BaseDeDatos, Sql, Parametros.ToArray)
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
