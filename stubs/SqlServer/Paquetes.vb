' Sustituto (stand-in) de SQL Server: servidor TDS sobre SQLite para pruebas y ejecución local. Ver README.
' Paquetes TDS: lectura de los mensajes del cliente y envío de las respuestas.

' Un mensaje del cliente (uno o varios paquetes) y la lectura de sus datos.
Class Mensaje
    Public Tipo As Byte
    Public Reiniciar As Boolean     ' bit de "reset connection" de las conexiones del pool
    Public Datos As Byte()
    Public Pos As Integer

    ' Lee los paquetes hasta el de fin de mensaje; Nothing si el cliente cerró la conexión.
    Shared Function Leer(red As Stream) As Mensaje
        Dim m As New Mensaje, datos As New MemoryStream, cab(7) As Byte, primero = True
        Do
            If Not Llenar(red, cab, 8) Then Return Nothing
            Dim buf(cab(2) * 256 + cab(3) - 9) As Byte
            If Not Llenar(red, buf, buf.Length) Then Return Nothing
            If primero Then m.Tipo = cab(0) : m.Reiniciar = (cab(1) And &H18) <> 0 : primero = False
            datos.Write(buf, 0, buf.Length)
            If (cab(1) And 1) <> 0 Then Exit Do
        Loop
        m.Datos = datos.ToArray()
        Return m
    End Function

    Private Shared Function Llenar(red As Stream, buf As Byte(), n As Integer) As Boolean
        Dim i = 0
        While i < n
            Dim k = red.Read(buf, i, n - i)
            If k <= 0 Then Return False
            i += k
        End While
        Return True
    End Function

    Function Queda() As Boolean
        Return Pos < Datos.Length
    End Function

    Function U8() As Integer
        Pos += 1
        Return Datos(Pos - 1)
    End Function

    Function U16() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(Datos, Pos - 2)
    End Function

    Function I32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(Datos, Pos - 4)
    End Function

    Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(Datos, Pos, b, 0, n)
        Pos += n
        Return b
    End Function

    ' n caracteres UCS-2.
    Function Texto(n As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(2 * n))
    End Function

    ' Valor PLP (varchar(max), varbinary(max)): largo total y trozos hasta uno de largo 0.
    Function Plp() As Byte()
        Dim total = BitConverter.ToInt64(Bytes(8), 0)
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(Datos, Pos, n)
            Pos += n
        Loop
        Return ms.ToArray()
    End Function
End Class

' La respuesta que se va escribiendo (tokens) y se envía en paquetes de tipo 4.
Partial Class Salida
    Public ReadOnly Ms As New MemoryStream
    Public ReadOnly W As New BinaryWriter(Ms)

    ' Texto con largo de un byte (B_VARCHAR).
    Sub BVar(s As String)
        W.Write(CByte(s.Length))
        W.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ' Texto con largo de dos bytes (US_VARCHAR).
    Sub USVar(s As String)
        W.Write(CUShort(s.Length))
        W.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ' Paquetes de a lo más 4096 bytes (el tamaño que se anuncia en el login); el último lleva el bit de fin.
    Sub Enviar(red As Stream)
        Dim d = Ms.ToArray(), i = 0, n = 1
        Do
            Dim k = Math.Min(4088, d.Length - i)
            Dim p(k + 7) As Byte
            p(0) = 4
            p(1) = If(i + k >= d.Length, 1, 0)
            p(2) = (k + 8) >> 8
            p(3) = (k + 8) And 255
            p(6) = n And 255
            Array.Copy(d, i, p, 8, k)
            red.Write(p, 0, p.Length)
            i += k
            n += 1
        Loop While i < d.Length
        red.Flush()
    End Sub
End Class
