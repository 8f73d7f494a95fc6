' Sustituto (stand-in) del servicio de timbrado de CFDI (PAC), que es un servidor externo. Servicio
' HTTP en 127.0.0.1 con su propio par de llaves para el SelloSAT. Ver README.
'   POST /timbrar con el CFDI sellado: verifica su Sello con el Certificado que trae sobre la cadena
'     original (clsCFDI.CadenaOriginal, la regla del programa) y regresa el CFDI con su
'     TimbreFiscalDigital; si no verifica responde 400 con el motivo.
'   POST /cancelar?uuid=U&motivo=M&folioSustitucion=F: regresa el acuse; un UUID que no timbro se rechaza.
' Arranque: PAC --port P [--data DIR] (DIR guarda los UUID timbrados para los siguientes arranques).
Module Program

    ReadOnly Llave As RSA = RSA.Create(2048)
    ReadOnly NoCertificadoSAT As String = "00001000000" & Random.Shared.Next(100000000, 999999999)
    Const RfcProvCertif As String = "AAA010101AAA"
    ReadOnly Timbrados As New HashSet(Of String)
    Dim Archivo As String

    Sub Main(args As String())
        Dim puerto = 14331
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : puerto = CInt(args(i + 1))
                Case "--data" : Directory.CreateDirectory(args(i + 1)) : Archivo = Path.Combine(args(i + 1), "timbrados.txt")
            End Select
        Next
        If Archivo IsNot Nothing AndAlso File.Exists(Archivo) Then Timbrados.UnionWith(File.ReadAllLines(Archivo))
        Dim Oyente As New HttpListener
        Oyente.Prefixes.Add($"http://127.0.0.1:{puerto}/")
        Oyente.Start()
        Console.WriteLine($"PAC stand-in listening on 127.0.0.1:{puerto}")
        Do
            Dim c = Oyente.GetContext()
            Dim Estado = 200, Respuesta As String
            Try
                Dim q = c.Request.QueryString
                Select Case c.Request.Url.AbsolutePath
                    Case "/timbrar" : Respuesta = Timbrar(New StreamReader(c.Request.InputStream, Encoding.UTF8).ReadToEnd())
                    Case "/cancelar" : Respuesta = Cancelar(q("uuid"), q("motivo"), q("folioSustitucion"))
                    Case Else : Throw New ApplicationException("Operación desconocida: " & c.Request.Url.AbsolutePath)
                End Select
            Catch ex As Exception
                Estado = 400
                Respuesta = ex.Message
            End Try
            Try
                c.Response.StatusCode = Estado
                c.Response.ContentType = If(Estado = 200, "text/xml", "text/plain") & "; charset=utf-8"
                c.Response.OutputStream.Write(Encoding.UTF8.GetBytes(Respuesta))
                c.Response.Close()
            Catch ex As Exception
                ' El cliente ya no espera la respuesta (o HttpListener ya contesto la peticion mal formada).
            End Try
        Loop
    End Sub

    Function Timbrar(Xml As String) As String
        Dim Doc As New XmlDocument
        Doc.LoadXml(Xml)
        Dim C = Doc.DocumentElement, Sello = C.GetAttribute("Sello")
        If Sello = "" OrElse C.GetAttribute("Certificado") = "" Then Throw New ApplicationException("El comprobante no trae Sello ni Certificado.")
        Dim Certificado = X509CertificateLoader.LoadCertificate(Convert.FromBase64String(C.GetAttribute("Certificado")))
        If Not Certificado.GetRSAPublicKey().VerifyData(Encoding.UTF8.GetBytes(clsAVI5.clsCFDI.CadenaOriginal(C)), Convert.FromBase64String(Sello), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1) Then
            Throw New ApplicationException("El sello del comprobante no corresponde a su cadena original y a su certificado.")
        End If
        Dim Complemento = Doc.CreateElement(C.Prefix, "Complemento", C.NamespaceURI)
        Dim Timbre = Doc.CreateElement("tfd", "TimbreFiscalDigital", "http://www.sat.gob.mx/TimbreFiscalDigital")
        Dim UUID = Guid.NewGuid().ToString().ToUpper()
        For Each Par In {("Version", "1.1"), ("UUID", UUID), ("FechaTimbrado", Now.ToString("s")), ("RfcProvCertif", RfcProvCertif), ("SelloCFD", Sello), ("NoCertificadoSAT", NoCertificadoSAT)}
            Timbre.SetAttribute(Par.Item1, Par.Item2)
        Next
        Timbre.SetAttribute("SelloSAT", Convert.ToBase64String(Llave.SignData(Encoding.UTF8.GetBytes(clsAVI5.clsCFDI.CadenaOriginal(Timbre)), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)))
        C.AppendChild(Complemento).AppendChild(Timbre)
        Timbrados.Add(UUID)
        If Archivo IsNot Nothing Then File.AppendAllLines(Archivo, {UUID})
        Return Doc.OuterXml
    End Function

    Function Cancelar(UUID As String, Motivo As String, FolioSustitucion As String) As String
        If Not Timbrados.Contains(If(UUID, "").ToUpper()) Then Throw New ApplicationException("El UUID " & UUID & " no fue timbrado por este servicio.")
        Return (<Acuse Fecha=<%= Now.ToString("s") %> RfcProvCertif=<%= RfcProvCertif %>>
                    <Folios UUID=<%= UUID %> EstatusUUID="201" Motivo=<%= Motivo %> FolioSustitucion=<%= FolioSustitucion %>/>
                </Acuse>).ToString()
    End Function

End Module
