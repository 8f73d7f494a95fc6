' Sustituto (stand-in) de SQL Server: servidor TDS sobre SQLite para pruebas y ejecución local. Ver README.
' Tokens de respuesta: login, DONE, ERROR, ENVCHANGE y los conjuntos de resultados (COLMETADATA y ROW).
Partial Class Salida
    ' SQL_Latin1_General_CP1_CI_AS (página de códigos 1252).
    Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    ' Respuesta al PRELOGIN: versión 12.0.2000, cifrado no soportado (sin TLS), instancia válida, sin MARS.
    Sub Prelogin()
        W.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                            12, 0, 7, &HD0, 0, 0, 2, 0, 0})
    End Sub

    ' Login aceptado: base de datos, collation, LOGINACK (TDS 7.4), tamaño de paquete y DONE.
    Sub LoginAceptado(base As String)
        CambioEntorno(1, base, "master")
        W.Write(CByte(&HE3)) : W.Write(CUShort(8)) : W.Write(CByte(7)) : W.Write(CByte(5)) : W.Write(Collation) : W.Write(CByte(0))
        Dim prog = "SQL Server (sustituto)"
        W.Write(CByte(&HAD)) : W.Write(CUShort(10 + 2 * prog.Length)) : W.Write(CByte(1))
        W.Write(New Byte() {&H74, 0, 0, 4}) : BVar(prog) : W.Write(New Byte() {12, 0, 7, &HD0})
        CambioEntorno(4, "4096", "4096")
        Done(&HFD, 0, 0, 0)
    End Sub

    Sub CambioEntorno(tipo As Byte, nuevo As String, viejo As String)
        W.Write(CByte(&HE3)) : W.Write(CUShort(3 + 2 * (nuevo.Length + viejo.Length))) : W.Write(tipo)
        BVar(nuevo) : BVar(viejo)
    End Sub

    ' DONE (FD), DONEPROC (FE) o DONEINPROC (FF). Estado: 1 = siguen más, 2 = error, 10 = lleva cuenta, 20 = atención.
    Sub Done(token As Byte, estado As Integer, comando As Integer, filas As Long)
        W.Write(token) : W.Write(CUShort(estado)) : W.Write(CUShort(comando)) : W.Write(filas)
    End Sub

    Sub EstadoDeRetorno(valor As Integer)
        W.Write(CByte(&H79)) : W.Write(valor)
    End Sub

    ' ERROR (AA) que el cliente convierte en SqlException.
    Sub ErrorTds(numero As Integer, texto As String, Optional clase As Byte = 16)
        texto = Left(texto, 2000)
        W.Write(CByte(&HAA)) : W.Write(CUShort(26 + 2 * texto.Length)) : W.Write(numero) : W.Write(CByte(1)) : W.Write(clase)
        USVar(texto) : BVar("SQLITE") : BVar("") : W.Write(1)
    End Sub

    ' COLMETADATA y ROW de un resultado; se escribe aparte y se agrega entero, así un valor que no
    ' se puede convertir no deja el flujo a medias.
    Sub Conjunto(r As Resultado)
        Dim o As New Salida, n = r.Nombres.Count, tipos(n - 1) As Byte, tam(n - 1) As Integer
        o.W.Write(CByte(&H81)) : o.W.Write(CUShort(n))
        For i = 0 To n - 1
            ElegirTipo(r, i, tipos(i), tam(i))
            o.W.Write(0) : o.W.Write(CUShort(1)) : o.W.Write(tipos(i))
            Select Case tipos(i)
                Case &H6A : o.W.Write(New Byte() {17, 38, r.Escalas(i)})
                Case &HE7 : o.W.Write(CUShort(tam(i))) : o.W.Write(Collation)
                Case &HA5 : o.W.Write(CUShort(tam(i)))
                Case Else : o.W.Write(CByte(tam(i)))
            End Select
            o.BVar(Left(r.Nombres(i), 128))
        Next
        For Each fila In r.Filas
            o.W.Write(CByte(&HD1))
            For i = 0 To n - 1
                o.Valor(tipos(i), tam(i), r.Escalas(i), fila(i))
            Next
        Next
        W.Write(o.Ms.ToArray())
    End Sub

    ' Tipo TDS de una columna: por su tipo declarado; sin él (expresiones) por los valores.
    ' INTN 26, BITN 68, DECIMALN 6A, FLTN 6D, DATETIMN 6F, NVARCHAR E7, VARBINARY A5 (FFFF = PLP, max).
    Private Shared Sub ElegirTipo(r As Resultado, i As Integer, ByRef tipo As Byte, ByRef tam As Integer)
        Dim d = r.Tipos(i), vals = r.Filas.Select(Function(f) f(i)).Where(Function(v) Not IsDBNull(v)).ToList()
        ' Sin tipo declarado SQLite da la clase del valor (en mayúsculas).
        If d = "INTEGER" OrElse d = "REAL" OrElse d = "TEXT" OrElse d = "BLOB" Then d = ""
        d = d.ToLowerInvariant()
        Select Case d
            Case "int", "integer" : tipo = &H26 : tam = 4
            Case "bigint" : tipo = &H26 : tam = 8
            Case "smallint" : tipo = &H26 : tam = 2
            Case "tinyint" : tipo = &H26 : tam = 1
            Case "bit" : tipo = &H68 : tam = 1
            Case "decimal", "numeric", "money", "smallmoney" : tipo = &H6A : tam = 17
            Case "float", "double" : tipo = &H6D : tam = 8
            Case "real" : tipo = &H6D : tam = 4
            Case "datetime", "date", "smalldatetime", "datetime2" : tipo = &H6F : tam = 8
            Case Else
                If d.Contains("char") OrElse d.Contains("text") Then
                    tipo = &HE7
                ElseIf d.Contains("binary") OrElse d = "image" OrElse d = "blob" Then
                    tipo = &HA5
                ElseIf vals.Count = 0 OrElse vals.Any(Function(v) TypeOf v Is String) Then
                    tipo = &HE7
                ElseIf vals.Any(Function(v) TypeOf v Is Byte()) Then
                    tipo = &HA5
                ElseIf vals.Any(Function(v) TypeOf v Is Double) Then
                    tipo = &H6D : tam = 8
                Else
                    tipo = &H26 : tam = If(vals.All(Function(v) v >= Integer.MinValue AndAlso v <= Integer.MaxValue), 4, 8)
                End If
        End Select
        ' Textos de más de 4000 caracteres y binarios de más de 8000 bytes van como (max), en PLP.
        If tipo = &HE7 Then tam = If(vals.Any(Function(v) Texto(v).Length > 4000), &HFFFF, 8000)
        If tipo = &HA5 Then tam = If(vals.Any(Function(v) Binario(v).Length > 8000), &HFFFF, 8000)
    End Sub

    Private Shared Function Texto(v As Object) As String
        Return If(TypeOf v Is Byte(), Encoding.UTF8.GetString(CType(v, Byte())), Convert.ToString(v, Inv))
    End Function

    Private Shared Function Binario(v As Object) As Byte()
        Return If(TypeOf v Is Byte(), v, Encoding.UTF8.GetBytes(Texto(v)))
    End Function

    Private Sub Valor(tipo As Byte, tam As Integer, escala As Byte, v As Object)
        If IsDBNull(v) Then
            If tipo = &HE7 OrElse tipo = &HA5 Then
                If tam = &HFFFF Then W.Write(-1L) Else W.Write(CUShort(&HFFFF))
            Else
                W.Write(CByte(0))
            End If
            Return
        End If
        Select Case tipo
            Case &H26
                Dim n = Convert.ToInt64(v, Inv)
                W.Write(CByte(tam))
                Select Case tam
                    Case 1 : W.Write(CByte(n))
                    Case 2 : W.Write(CShort(n))
                    Case 4 : W.Write(CInt(n))
                    Case Else : W.Write(n)
                End Select
            Case &H68
                W.Write(CByte(1)) : W.Write(CByte(If(TypeOf v Is String, If(v = "1" OrElse LCase(v) = "true", 1, 0), If(Convert.ToDouble(v, Inv) <> 0, 1, 0))))
            Case &H6D
                W.Write(CByte(tam))
                If tam = 4 Then W.Write(Convert.ToSingle(v, Inv)) Else W.Write(Convert.ToDouble(v, Inv))
            Case &H6A
                ' Signo (1 = positivo) y magnitud entera (valor * 10^escala) en 16 bytes.
                Dim d = Math.Round(Convert.ToDecimal(v, Inv), escala, MidpointRounding.AwayFromZero)
                Dim b = Decimal.GetBits(Decimal.Truncate(Math.Abs(d) * CDec(10 ^ escala)))
                W.Write(CByte(17)) : W.Write(CByte(If(d < 0, 0, 1))) : W.Write(b(0)) : W.Write(b(1)) : W.Write(b(2)) : W.Write(0)
            Case &H6F
                ' Días desde 1900-01-01 y trescientosavos de segundo.
                Dim f = Convert.ToDateTime(v, Inv)
                Dim dias = (f.Date - New Date(1900, 1, 1)).Days, t = CLng(Math.Round(f.TimeOfDay.TotalMilliseconds * 0.3))
                If t >= 25920000 Then dias += 1 : t = 0
                W.Write(CByte(8)) : W.Write(dias) : W.Write(CInt(t))
            Case &HE7 : Largo(Encoding.Unicode.GetBytes(Texto(v)), tam)
            Case &HA5 : Largo(Binario(v), tam)
        End Select
    End Sub

    Private Sub Largo(b As Byte(), tam As Integer)
        If tam = &HFFFF Then
            W.Write(CLng(b.Length))
            If b.Length > 0 Then W.Write(b.Length) : W.Write(b)
            W.Write(0)
        Else
            W.Write(CUShort(b.Length)) : W.Write(b)
        End If
    End Sub
End Class
