' Sustituto (stand-in) de SQL Server: servidor TDS sobre SQLite para pruebas y ejecución local. Ver README.
' Una conexión de cliente: PRELOGIN, LOGIN7, lotes SQL (SQLBatch), llamadas RPC y atención (cancelar).
Class Sesion
    Private ReadOnly Cliente As TcpClient
    Private ReadOnly Red As NetworkStream
    Private Bd As Base

    Sub New(cliente As TcpClient)
        Me.Cliente = cliente
        Red = cliente.GetStream()
    End Sub

    Sub Atender()
        Try
            Do
                Dim m = Mensaje.Leer(Red)
                If m Is Nothing Then Exit Do
                Dim s As New Salida
                ' Con el bit de reinicio (conexión del pool) no hay estado de sesión que deshacer.
                Select Case m.Tipo
                    Case &H12 : s.Prelogin()
                    Case &H10
                        If Not Login(m, s) Then s.Enviar(Red) : Exit Do
                    Case &H1, &H3 : Peticion(m, s)
                    Case &H6 : s.Done(&HFD, &H20, 0, 0)
                    Case Else
                        s.ErrorTds(50000, $"Tipo de mensaje TDS no admitido: {m.Tipo}")
                        s.Done(&HFD, 2, 0, 0)
                End Select
                s.Enviar(Red)
            Loop
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is SocketException
        Catch ex As Exception
            Console.Error.WriteLine(ex)
        Finally
            Bd?.Cerrar()
            Cliente.Close()
        End Try
    End Sub

    ' LOGIN7: cualquier usuario; abre la base nombrada (ibDatabase/cchDatabase en 68/70).
    Private Function Login(m As Mensaje, s As Salida) As Boolean
        m.Pos = 68
        Dim ib = m.U16(), cch = m.U16()
        m.Pos = ib
        Dim nombre = m.Texto(cch)
        Try
            Bd = Base.Abrir(nombre)
        Catch ex As Exception
            s.ErrorTds(If(TypeOf ex Is ErrorSql, CType(ex, ErrorSql).Numero, 50000), ex.Message, 14)
            s.Done(&HFD, 2, 0, 0)
            Return False
        End Try
        s.LoginAceptado(nombre)
        Return True
    End Function

    ' SQLBatch (texto) o RPC (sp_executesql o un procedimiento por nombre), tras ALL_HEADERS.
    Private Sub Peticion(m As Mensaje, s As Salida)
        m.Pos = BitConverter.ToInt32(m.Datos, 0)
        Dim rpc = m.Tipo = 3, fin As Byte = If(rpc, &HFE, &HFD)
        Dim salida As Action(Of Resultado) =
            Sub(r)
                If r.Filas IsNot Nothing Then s.Conjunto(r)
                s.Done(If(rpc, &HFF, &HFD), 1 Or If(r.Cuenta >= 0, &H10, 0), r.Comando, Math.Max(r.Cuenta, 0))
            End Sub
        Try
            If Not rpc Then
                Bd.Ejecutar(m.Texto((m.Datos.Length - m.Pos) \ 2), Nothing, salida)
            Else
                Dim n = m.U16(), proc As String
                If n = &HFFFF Then
                    proc = If(m.U16() = 10, "sp_executesql", "?")
                Else
                    proc = m.Texto(n)
                End If
                m.U16()
                Dim lista = Parametros.Leer(m)
                Dim pars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                If proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                    ' @stmt, @params (las declaraciones) y luego los parámetros con nombre.
                    For Each p In lista.Skip(2) : pars(p.Key) = p.Value : Next
                    Bd.Ejecutar(lista(0).Value, pars, salida)
                Else
                    For Each p In lista : pars(p.Key) = p.Value : Next
                    Bd.Procedimiento(proc, pars, salida)
                End If
                s.EstadoDeRetorno(0)
            End If
            s.Done(fin, 0, 0, 0)
        Catch ex As Exception
            Dim numero = If(TypeOf ex Is ErrorSql, CType(ex, ErrorSql).Numero, 50000)
            If TypeOf ex Is SqliteException AndAlso CType(ex, SqliteException).SqliteErrorCode = 19 Then
                numero = If(ex.Message.Contains("FOREIGN KEY"), 547, If(ex.Message.Contains("UNIQUE"), 2627, 515))
            End If
            s.ErrorTds(numero, ex.Message)
            s.Done(fin, 2, 0, 0)
        End Try
    End Sub

End Class
