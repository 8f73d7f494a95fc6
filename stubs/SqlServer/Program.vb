' Sustituto (stand-in) de SQL Server: servidor TDS sobre SQLite para pruebas y ejecución local. Ver README.
' Arranque: SqlServer --port P --data DIR --scripts DIR. Escucha en 127.0.0.1 y atiende cada conexión en su hilo.
Module Program

    Sub Main(args As String())
        Dim puerto = 1433, datos = "datos", scripts = "db"
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : puerto = CInt(args(i + 1))
                Case "--data" : datos = args(i + 1)
                Case "--scripts" : scripts = args(i + 1)
            End Select
        Next
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Directory.CreateDirectory(datos)
        Base.Datos = Path.GetFullPath(datos)
        Base.Scripts = Path.GetFullPath(scripts)
        Dim oyente As New TcpListener(IPAddress.Loopback, puerto)
        oyente.Start()
        Console.WriteLine($"SqlServer stand-in listening on 127.0.0.1:{puerto}")
        Do
            Dim cliente = oyente.AcceptTcpClient()
            Dim hilo As New Thread(AddressOf New Sesion(cliente).Atender) With {.IsBackground = True}
            hilo.Start()
        Loop
    End Sub

End Module
