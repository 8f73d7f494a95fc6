' Sustituto (stand-in) de SQL Server: servidor TDS sobre SQLite para pruebas y ejecución local. Ver README.
' Parámetros de las llamadas RPC: nombre, estado y valor según su TYPE_INFO, ya como valor para SQLite
' (enteros y bit como Long, decimal/money/float como Double, fechas como texto 'yyyy-MM-dd HH:mm:ss').
Module Parametros

    Function Leer(m As Mensaje) As List(Of KeyValuePair(Of String, Object))
        Dim lista As New List(Of KeyValuePair(Of String, Object))
        ' 80/FF separan varias llamadas en un mismo mensaje; solo se atiende la primera.
        While m.Queda() AndAlso m.Datos(m.Pos) <> &H80 AndAlso m.Datos(m.Pos) <> &HFF
            Dim nombre = m.Texto(m.U8())
            ' The status byte is discarded, so output parameters are read like inputs and never
            ' sent back, whereas SQL Server returns their values after the call.
            m.U8()
            If nombre <> "" AndAlso Not nombre.StartsWith("@") Then nombre = "@" & nombre
            lista.Add(New KeyValuePair(Of String, Object)(nombre, Valor(m)))
        End While
        Return lista
    End Function

    Private Function Valor(m As Mensaje) As Object
        Dim t = m.U8(), b As Byte(), n As Integer
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24     ' INTN, BITN, FLTN, MONEYN, DATETIMN, GUID
                m.U8()
                n = m.U8()
                If n = 0 Then Return DBNull.Value
                b = m.Bytes(n)
                Select Case t
                    Case &H26 : Return If(n = 1, CLng(b(0)), If(n = 2, CLng(BitConverter.ToInt16(b, 0)), If(n = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
                    Case &H68 : Return If(b(0) <> 0, 1L, 0L)
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case &H6E : Return If(n = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000.0
                    Case &H24 : Return New Guid(b).ToString()
                    Case Else
                        If n = 4 Then Return Fecha(New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2)))
                        Return Fecha(New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3)))
                End Select
            Case &H6A, &H6C                              ' DECIMALN, NUMERICN: signo y magnitud
                m.U8() : m.U8()
                Dim escala = m.U8()
                n = m.U8()
                If n = 0 Then Return DBNull.Value
                b = m.Bytes(n)
                ReDim Preserve b(16)
                ' Decimal and numeric values become Double, so digits beyond its precision are
                ' lost, unlike SQL Server, which keeps the exact value.
                Return CDbl(New Decimal(BitConverter.ToInt32(b, 1), BitConverter.ToInt32(b, 5), BitConverter.ToInt32(b, 9), b(0) = 0, escala))
            Case &H28                                    ' DATEN: días desde 0001-01-01
                n = m.U8()
                If n = 0 Then Return DBNull.Value
                b = m.Bytes(3)
                Return Fecha(New Date(1, 1, 1).AddDays(b(0) + b(1) * 256 + b(2) * 65536))
            Case &H29, &H2A, &H2B                        ' TIMEN, DATETIME2N, DATETIMEOFFSETN
                Dim escala = m.U8(), lt = If(escala <= 2, 3, If(escala <= 4, 4, 5))
                n = m.U8()
                If n = 0 Then Return DBNull.Value
                b = m.Bytes(n)
                Dim u As Long = 0
                For k = lt - 1 To 0 Step -1 : u = u * 256 + b(k) : Next
                Dim hora = TimeSpan.FromTicks(u * CLng(10 ^ (7 - escala)))
                If t = &H29 Then Return hora.ToString("hh\:mm\:ss")
                Dim f = New Date(1, 1, 1).AddDays(b(lt) + b(lt + 1) * 256 + b(lt + 2) * 65536) + hora
                If t = &H2B Then f = f.AddMinutes(BitConverter.ToInt16(b, lt + 3))
                Return Fecha(f)
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF      ' varbinary, varchar, binary, char, nvarchar, nchar
                Dim tam = m.U16()
                If t <> &HA5 AndAlso t <> &HAD Then m.Bytes(5)
                If tam = &HFFFF Then
                    b = m.Plp()
                Else
                    n = m.U16()
                    b = If(n = &HFFFF, Nothing, m.Bytes(n))
                End If
                Return Convertir(t, b)
            Case &H22, &H23, &H63                        ' image, text, ntext
                m.I32()
                If t <> &H22 Then m.Bytes(5)
                n = m.I32()
                Return Convertir(t, If(n = -1, Nothing, m.Bytes(n)))
        End Select
        Throw New ErrorSql(8016, $"Tipo de parámetro no admitido: 0x{t:X2}")
    End Function

    Private Function Convertir(t As Integer, b As Byte()) As Object
        If b Is Nothing Then Return DBNull.Value
        Select Case t
            Case &HA5, &HAD, &H22 : Return b
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(b)
            ' Varchar, char and text are always decoded as code page 1252, ignoring the collation
            ' sent with the parameter, which SQL Server would use.
            Case Else : Return Encoding.GetEncoding(1252).GetString(b)
        End Select
    End Function

    Function Fecha(f As Date) As String
        Return f.ToString(If(f.Millisecond = 0, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff"), CultureInfo.InvariantCulture)
    End Function

End Module
