' Sustituto (stand-in) de SQL Server: servidor TDS sobre SQLite para pruebas y ejecución local. Ver README.
' Las bases: un archivo SQLite por nombre en DIR (creado la primera vez con SCRIPTS/<nombre>.sql), la
' traducción de lo poco que SQLite escribe distinto, la ejecución sentencia por sentencia y los procedimientos.

' Lo que dejó una sentencia: filas (si devuelve columnas) o filas afectadas.
Class Resultado
    Public Nombres As New List(Of String)
    Public Tipos As New List(Of String)         ' tipo declarado (sin paréntesis) o la clase del valor
    Public Escalas As New List(Of Byte)         ' de decimal/numeric/money
    Public Filas As List(Of Object())           ' Nothing si la sentencia no devuelve columnas
    Public Cuenta As Long = -1                  ' filas leídas o afectadas; -1 sin cuenta
    Public Comando As Integer                   ' C1 SELECT, C3 INSERT, C4 DELETE, C5 UPDATE
End Class

' Error con número de SQL Server para el token ERROR.
Class ErrorSql
    Inherits Exception
    Public ReadOnly Numero As Integer
    Sub New(numero As Integer, texto As String)
        MyBase.New(texto)
        Me.Numero = numero
    End Sub
End Class

Class Base
    Public Shared Datos As String, Scripts As String
    Private Shared ReadOnly Candado As New Object
    Private Const Opc As RegexOptions = RegexOptions.IgnoreCase
    ' CREATE/ALTER PROCEDURE nombre @p tipo, ... AS cuerpo
    Private Shared ReadOnly ReProc As New Regex("^(?:CREATE(?:\s+OR\s+ALTER)?|ALTER)\s+PROC(?:EDURE)?\s+(?:\[?dbo\]?\.)?\[?(\w+)\]?([\s\S]*?)\bAS\b([\s\S]*)$", Opc)
    ' EXEC nombre [@p =] valor, ...
    Private Shared ReadOnly ReExec As New Regex("^EXEC(?:UTE)?\s+([\w.\[\]]+)\s*([\s\S]*)$", Opc)

    Private ReadOnly Nombre As String
    Private ReadOnly Cn As SqliteConnection
    Private ReadOnly Adjuntas As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private UsaOtra As Boolean

    Private Sub New(nombre As String, ruta As String)
        Me.Nombre = nombre
        Cn = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = ruta, .Pooling = False}.ToString())
        Cn.Open()
        Sql("PRAGMA journal_mode=WAL")
        Sql("PRAGMA foreign_keys=ON; PRAGMA busy_timeout=30000")
        Sql("CREATE TABLE IF NOT EXISTS __procedimientos (nombre TEXT PRIMARY KEY COLLATE NOCASE, parametros TEXT, cuerpo TEXT)")
        Sql("CREATE TABLE IF NOT EXISTS __vistas (nombre TEXT PRIMARY KEY COLLATE NOCASE, sentencia TEXT)")
    End Sub

    ' La base que pide un login, con sus vistas que leen otras bases (temporales, ver Sentencia).
    Shared Function Abrir(nombre As String) As Base
        Dim b As New Base(nombre, Archivo(nombre))
        Try
            For Each v In b.Sql("SELECT sentencia FROM __vistas ORDER BY rowid")
                b.Sentencia(v, Nothing, False)
            Next
        Catch
            b.Cerrar()
            Throw
        End Try
        Return b
    End Function

    Sub Cerrar()
        Cn.Dispose()
    End Sub

    ' Ruta del archivo de la base; la primera vez lo crea corriendo su script (lotes separados por GO).
    Private Shared Function Archivo(nombre As String) As String
        Dim ruta = Path.Combine(Datos, nombre & ".db"), script = Path.Combine(Scripts, nombre & ".sql")
        SyncLock Candado
            If File.Exists(ruta) Then Return ruta
            If Not File.Exists(script) Then Throw New ErrorSql(18456, $"Cannot open database ""{nombre}"" requested by the login. The login failed.")
            Dim b As New Base(nombre, ruta)
            Try
                For Each lote In Regex.Split(File.ReadAllText(script), "^\s*GO\s*$", RegexOptions.Multiline Or Opc)
                    b.Ejecutar(lote, Nothing, Nothing)
                Next
                b.Cerrar()
            Catch ex As Exception
                b.Cerrar()
                For Each f In {ruta, ruta & "-wal", ruta & "-shm"}
                    File.Delete(f)
                Next
                Throw New ErrorSql(50000, $"{Path.GetFileName(script)}: {ex.Message}")
            End Try
        End SyncLock
        Return ruta
    End Function

    ' Un lote: cada sentencia por separado, entregando su resultado a salida.
    Sub Ejecutar(sql As String, pars As Dictionary(Of String, Object), salida As Action(Of Resultado))
        For Each s In Partir(sql)
            Dim m = ReExec.Match(s)
            If m.Success Then
                Procedimiento(m.Groups(1).Value, pars, salida, m.Groups(2).Value)
            Else
                Dim r = Sentencia(s, pars, True)
                If salida IsNot Nothing Then salida(r)
            End If
        Next
    End Sub

    ' Corre el cuerpo guardado de un procedimiento; los parámetros que no vienen valen NULL. Con EXEC
    ' los argumentos (con nombre o por posición) son expresiones que SQLite evalúa con los pars del lote.
    Sub Procedimiento(proc As String, pars As Dictionary(Of String, Object), salida As Action(Of Resultado), Optional args As String = Nothing)
        proc = proc.Split("."c).Last().Trim("["c, "]"c)
        Dim cuerpo = Sql("SELECT parametros, cuerpo FROM __procedimientos WHERE nombre = @a", proc)
        If cuerpo.Count = 0 Then Throw New ErrorSql(2812, $"Could not find stored procedure '{proc}'.")
        If args IsNot Nothing Then
            Dim nombres = Regex.Matches(cuerpo(0), "@\w+").Select(Function(x) x.Value).ToList(), valores As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each a As Match In Regex.Matches(args, "\s*(?:(@\w+)\s*=\s*)?(N?'(?:[^']|'')*'|[^,]+)\s*(?:,|$)")
                Dim n = If(a.Groups(1).Success, a.Groups(1).Value, nombres.ElementAtOrDefault(valores.Count))
                If n IsNot Nothing Then valores(n) = Sentencia("SELECT " & a.Groups(2).Value, pars, False).Filas(0)(0)
            Next
            pars = valores
        End If
        Ejecutar(cuerpo(1), pars, salida)
    End Sub

    ' Quita comentarios y parte en sentencias por ';' fuera de literales y corchetes. El cuerpo de
    ' CREATE PROCEDURE sigue hasta la siguiente sentencia CREATE/ALTER/DROP o el fin del lote.
    Private Shared Function Partir(sql As String) As List(Of String)
        Dim partes As New List(Of String), sb As New StringBuilder, i = 0
        While i < sql.Length
            Dim c = sql(i), sig = If(i + 1 < sql.Length, sql(i + 1), " "c)
            If c = "'"c OrElse c = """"c OrElse c = "["c Then
                Dim fin = If(c = "["c, "]"c, c), j = i
                Do
                    j = sql.IndexOf(fin, j + 1)
                    If j < 0 Then j = sql.Length - 1 : Exit Do
                    If j + 1 < sql.Length AndAlso sql(j + 1) = fin Then j += 1 Else Exit Do
                Loop
                sb.Append(sql, i, j - i + 1)
                i = j + 1
            ElseIf c = "-"c AndAlso sig = "-"c Then
                i = sql.IndexOf(ControlChars.Lf, i)
                If i < 0 Then i = sql.Length
            ElseIf c = "/"c AndAlso sig = "*"c Then
                i = sql.IndexOf("*/", i + 2)
                i = If(i < 0, sql.Length, i + 2)
                sb.Append(" "c)
            ElseIf c = ";"c Then
                partes.Add(sb.ToString())
                sb.Clear()
                i += 1
            Else
                sb.Append(c)
                i += 1
            End If
        End While
        partes.Add(sb.ToString())
        Dim r As New List(Of String)
        For Each p In partes.Select(Function(x) x.Trim()).Where(Function(x) x <> "")
            If r.Count > 0 AndAlso ReProc.IsMatch(r.Last()) AndAlso Not Regex.IsMatch(p, "^(CREATE|ALTER|DROP)\b", Opc) Then
                r(r.Count - 1) &= "; " & p
            Else
                r.Add(p)
            End If
        Next
        Return r
    End Function

    ' Traduce fuera de los literales: DB.dbo.Tabla -> DB.Tabla (adjuntando DB), dbo.Tabla -> Tabla,
    ' N'texto' -> 'texto', (max) -> (-1), sin CLUSTERED. Junta los nombres de parámetros @x.
    Private Function Traducir(s As String, pars As HashSet(Of String)) As String
        Dim trozos = Regex.Split(s, "('(?:[^']|'')*')"), sb As New StringBuilder
        For k = 0 To trozos.Length - 1
            Dim t = trozos(k)
            If k Mod 2 = 0 Then
                t = Regex.Replace(t, "(?<![\w\].@])\[?(\w+)\]?\s*\.\s*\[?dbo\]?\s*\.\s*", Function(m) OtraBase(m.Groups(1).Value), Opc)
                t = Regex.Replace(t, "(?<![\w\].@])\[?dbo\]?\s*\.\s*", "", Opc)
                t = Regex.Replace(t, "\(\s*max\s*\)", "(-1)", Opc)
                t = Regex.Replace(t, "\b(NON)?CLUSTERED\b", "", Opc)
                If k + 1 < trozos.Length AndAlso Regex.IsMatch(t, "(?<![\w\]])N$", Opc) Then t = t.Remove(t.Length - 1)
                For Each m As Match In Regex.Matches(t, "@\w+")
                    pars.Add(m.Value)
                Next
            End If
            sb.Append(t)
        Next
        Return sb.ToString()
    End Function

    ' Prefijo para una tabla de otra base: la adjunta con su nombre (creándola si hace falta).
    Private Function OtraBase(bd As String) As String
        If bd.Equals(Nombre, StringComparison.OrdinalIgnoreCase) Then Return ""
        If Not Adjuntas.Contains(bd) Then
            Sql($"ATTACH DATABASE @a AS [{bd}]", Archivo(bd))
            Adjuntas.Add(bd)
        End If
        UsaOtra = True
        Return $"[{bd}]."
    End Function

    ' Una sentencia. CREATE PROCEDURE se guarda en __procedimientos; una vista que lee otra base se
    ' guarda en __vistas y se crea temporal en cada conexión (SQLite no deja que una vista de un
    ' archivo nombre otro). SET y USE no hacen nada. Lo demás va a SQLite con sus parámetros.
    Private Function Sentencia(s As String, pars As Dictionary(Of String, Object), guardar As Boolean) As Resultado
        Dim r As New Resultado, m = ReProc.Match(s)
        If m.Success Then
            Dim cuerpo = Regex.Replace(m.Groups(3).Value, "^\s*BEGIN\b([\s\S]*)\bEND\s*$", "$1", Opc)
            Sql("INSERT OR REPLACE INTO __procedimientos VALUES (@a, @b, @c)", m.Groups(1).Value, m.Groups(2).Value.Trim(), cuerpo.Trim())
            Return r
        End If
        m = Regex.Match(s, "^DROP\s+PROC(?:EDURE)?\s+(?:IF\s+EXISTS\s+)?(?:\[?dbo\]?\.)?\[?(\w+)\]?\s*$", Opc)
        If m.Success Then
            Sql("DELETE FROM __procedimientos WHERE nombre = @a", m.Groups(1).Value)
            Return r
        End If
        ' SqlClient agrega SET FMTONLY/NO_BROWSETABLE (FillSchema, KeyInfo) sin ';' antes.
        s = Regex.Replace(s, "\s*\bSET\s+(FMTONLY|NO_BROWSETABLE)\s+O(N|FF)$", "", Opc)
        If s = "" OrElse Regex.IsMatch(s, "^(SET|USE)\s", Opc) Then Return r
        Dim nombres As New HashSet(Of String)
        UsaOtra = False
        Dim t = Traducir(s, nombres)
        m = Regex.Match(t, "^CREATE\s+VIEW\s+(\[[^\]]+\]|\S+)", Opc)
        If m.Success AndAlso UsaOtra Then
            If guardar Then Sql("INSERT OR REPLACE INTO __vistas VALUES (@a, @b)", m.Groups(1).Value.Trim("["c, "]"c), s)
            t = "CREATE TEMP VIEW " & t.Substring(m.Groups(1).Index)
        End If
        ' Los textos comparan sin distinguir mayúsculas, como la collation CI_AS de SQL Server.
        If Regex.IsMatch(t, "^CREATE\s+TABLE\b", Opc) Then
            t = Regex.Replace(t, "\b(n?(?:var)?char|n?text)\b(?![^\[]*\])(\s*\(\s*-?\d+\s*\))?", "$0 COLLATE NOCASE", Opc)
        End If
        Using cmd As New SqliteCommand(t, Cn)
            For Each n In nombres
                Dim v As Object = Nothing
                cmd.Parameters.AddWithValue(n, If(pars IsNot Nothing AndAlso pars.TryGetValue(n, v), v, DBNull.Value))
            Next
            Using lr = cmd.ExecuteReader()
                If lr.FieldCount = 0 Then
                    m = Regex.Match(t, "^(INSERT|DELETE|UPDATE)\b", Opc)
                    If m.Success Then
                        r.Cuenta = lr.RecordsAffected
                        r.Comando = Array.IndexOf({"INSERT", "DELETE", "UPDATE"}, m.Value.ToUpperInvariant()) + &HC3
                    End If
                    Return r
                End If
                For i = 0 To lr.FieldCount - 1
                    r.Nombres.Add(lr.GetName(i))
                    r.Tipos.Add(lr.GetDataTypeName(i))
                    r.Escalas.Add(Escala(lr, i))
                Next
                r.Filas = New List(Of Object())
                While lr.Read()
                    Dim f(lr.FieldCount - 1) As Object
                    lr.GetValues(f)
                    r.Filas.Add(f)
                End While
                r.Cuenta = r.Filas.Count
                r.Comando = &HC1
            End Using
        End Using
        Return r
    End Function

    ' Escala de una columna decimal/numeric: la del tipo declarado completo en su tabla (money: 4).
    Private Function Escala(lr As SqliteDataReader, i As Integer) As Byte
        Select Case lr.GetDataTypeName(i).ToLowerInvariant()
            Case "money", "smallmoney" : Return 4
            Case "decimal", "numeric"
                Dim c = lr.GetSchemaTable().Rows(i)
                Dim tipo = Sql("SELECT type FROM pragma_table_info(@a, @b) WHERE name = @c", c("BaseTableName"), c("BaseCatalogName"), c("BaseColumnName"))
                Dim m = Regex.Match(If(tipo.FirstOrDefault(), ""), ",\s*(\d+)")
                If m.Success Then Return CByte(m.Groups(1).Value)
        End Select
        Return 0
    End Function

    ' Sentencia interna con parámetros @a, @b, ...; devuelve los valores (fila por fila) como texto.
    Private Function Sql(texto As String, ParamArray v As Object()) As List(Of String)
        Dim l As New List(Of String)
        Using cmd As New SqliteCommand(texto, Cn)
            For k = 0 To v.Length - 1
                cmd.Parameters.AddWithValue("@" & ChrW(97 + k), v(k))
            Next
            Using lr = cmd.ExecuteReader()
                While lr.Read()
                    For c = 0 To lr.FieldCount - 1
                        l.Add(Convert.ToString(lr.GetValue(c)))
                    Next
                End While
            End Using
        End Using
        Return l
    End Function

End Class
