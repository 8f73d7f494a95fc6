' Sustituto (stand-in) del servicio de timbrado de CFDI (PAC), que es un servidor externo. Servicio
' HTTP en 127.0.0.1 con su propio par de llaves para el SelloSAT. Ver README.
'   POST /timbrar con el CFDI sellado: verifica su Sello con el Certificado que trae sobre la cadena
'     original (clsCFDI.CadenaOriginal, la regla del programa) y regresa el CFDI con su
'     TimbreFiscalDigital; si no verifica responde 400 con el motivo.
'   POST /cancelar con la solicitud sellada (Cancelacion con su Folio: UUID, Motivo y FolioSustitucion):
'     verifica su Sello igual y que su Certificado sea el del comprobante timbrado, y regresa el acuse;
'     un UUID que no timbro o una solicitud que no verifica se rechazan.
' Arranque: PAC --port P [--data DIR] (DIR guarda los UUID timbrados y la huella de su certificado).
Module Program

    ReadOnly Llave As RSA = RSA.Create(2048)
    ReadOnly NoCertificadoSAT As String = "00001000000" & Random.Shared.Next(100000000, 999999999)
    Const RfcProvCertif As String = "AAA010101AAA"
    ReadOnly Timbrados As New Dictionary(Of String, String)
    Dim Archivo As String

    Sub Main(args As String())
        Dim puerto = 14331
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : puerto = CInt(args(i + 1))
                Case "--data" : Directory.CreateDirectory(args(i + 1)) : Archivo = Path.Combine(args(i + 1), "timbrados.txt")
            End Select
        Next
        If Archivo IsNot Nothing AndAlso File.Exists(Archivo) Then
            For Each Renglon In File.ReadAllLines(Archivo)
                Timbrados(Renglon.Split(" "c)(0)) = Renglon.Split(" "c)(1)
            Next
        End If
        Dim Oyente As New HttpListener
        Oyente.Prefixes.Add($"http://127.0.0.1:{puerto}/")
        Oyente.Start()
        Console.WriteLine($"PAC stand-in listening on 127.0.0.1:{puerto}")
        Do
            Dim c = Oyente.GetContext()
            Dim Estado = 200, Respuesta As String
            Try
                Select Case c.Request.Url.AbsolutePath
                    Case "/timbrar" : Respuesta = Timbrar(Documento(c))
                    Case "/cancelar" : Respuesta = Cancelar(Documento(c))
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

    Function Documento(c As HttpListenerContext) As XmlDocument
        Documento = New XmlDocument
        Documento.LoadXml(New StreamReader(c.Request.InputStream, Encoding.UTF8).ReadToEnd())
    End Function

    ' El certificado del elemento sellado (comprobante o solicitud) si su Sello verifica.
    Function Verifica(C As XmlElement) As X509Certificate2
        Dim Sello = C.GetAttribute("Sello")
        If Sello = "" OrElse C.GetAttribute("Certificado") = "" Then Throw New ApplicationException("El comprobante no trae Sello ni Certificado.")
        Verifica = X509CertificateLoader.LoadCertificate(Convert.FromBase64String(C.GetAttribute("Certificado")))
        If Not Verifica.GetRSAPublicKey().VerifyData(Encoding.UTF8.GetBytes(clsAVI5.clsCFDI.CadenaOriginal(C)), Convert.FromBase64String(Sello), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1) Then
            Throw New ApplicationException("El sello del comprobante no corresponde a su cadena original y a su certificado.")
        End If
    End Function

    Function Timbrar(Doc As XmlDocument) As String
        Dim C = Doc.DocumentElement, Sello = C.GetAttribute("Sello")
        Dim Certificado = Verifica(C)
        Dim Complemento = Doc.CreateElement(C.Prefix, "Complemento", C.NamespaceURI)
        Dim Timbre = Doc.CreateElement("tfd", "TimbreFiscalDigital", "http://www.sat.gob.mx/TimbreFiscalDigital")
        Dim UUID = Guid.NewGuid().ToString().ToUpper()
        For Each Par In {("Version", "1.1"), ("UUID", UUID), ("FechaTimbrado", Now.ToString("s")), ("RfcProvCertif", RfcProvCertif), ("SelloCFD", Sello), ("NoCertificadoSAT", NoCertificadoSAT)}
            Timbre.SetAttribute(Par.Item1, Par.Item2)
        Next
        Timbre.SetAttribute("SelloSAT", Convert.ToBase64String(Llave.SignData(Encoding.UTF8.GetBytes(clsAVI5.clsCFDI.CadenaOriginal(Timbre)), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)))
        C.AppendChild(Complemento).AppendChild(Timbre)
        Timbrados(UUID) = Certificado.Thumbprint
        If Archivo IsNot Nothing Then File.AppendAllLines(Archivo, {UUID & " " & Certificado.Thumbprint})
        Return Doc.OuterXml
    End Function

    Function Cancelar(Doc As XmlDocument) As String
        Dim Folio = CType(Doc.DocumentElement.FirstChild, XmlElement), UUID = Folio.GetAttribute("UUID").ToUpper(), Huella As String = Nothing
        If Not Timbrados.TryGetValue(UUID, Huella) Then Throw New ApplicationException("El UUID " & UUID & " no fue timbrado por este servicio.")
        If Verifica(Doc.DocumentElement).Thumbprint <> Huella Then Throw New ApplicationException("La solicitud no está sellada con el certificado del emisor del comprobante.")
        Return (<Acuse Fecha=<%= Now.ToString("s") %> RfcProvCertif=<%= RfcProvCertif %>>
                    <Folios UUID=<%= UUID %> EstatusUUID="201" Motivo=<%= Folio.GetAttribute("Motivo") %> FolioSustitucion=<%= Folio.GetAttribute("FolioSustitucion") %>/>
                </Acuse>).ToString()
    End Function

End Module
