Imports System.Globalization
Imports System.Net
Imports System.Xml
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

Namespace clsAVI5

    ' Comprobantes fiscales (CFDI 4.0) del almacen: la factura de una venta, la factura global y las
    ' notas de credito. Arma el comprobante con lo que pone quien lo emite, lo sella con el archivo
    ' pfx del almacen, lo timbra en el servicio de timbrado (PAC; su URL es la opcion
    ' ServicioDeTimbrado de AVI5.exe.config) y lo guarda en AVI036FAC junto con las ventas que ampara.
    Partial Public Class clsCFDI

        Private Const CFD As String = "http://www.sat.gob.mx/cfd/4"
        Private ReadOnly Servidor, BaseDeDatos As String
        Private ReadOnly Almacen As Integer
        Public ReadOnly Tienda As DataRow

        ' Lo que pone quien emite. Receptor: Rfc, Nombre, DomicilioFiscalReceptor, RegimenFiscalReceptor
        ' y UsoCFDI. InformacionGlobal, solo en la factura global: Periodicidad, Meses y Año.
        ' UUIDRelacionado: la factura que relaciona una nota de credito (TipoRelacion 01).
        Public TipoDeComprobante As String = "I"
        Public FormaPago, MetodoPago, UUIDRelacionado As String
        Public Cliente As Object
        Public Receptor(), InformacionGlobal() As String
        ' Un concepto por cada grupo de renglones seguidos con el mismo Concepto y un traslado de IVA
        ' por renglon. Columnas: Concepto, ClaveProdServ, NoIdentificacion, Cantidad, ClaveUnidad,
        ' Descripcion, ValorUnitario, Base, Tasa (fraccion) e Impuesto.
        Public Conceptos As DataTable
        ' Lo que deja Timbra.
        Public Serie, UUID, XML As String
        Public Folio As Integer

        Public Sub New(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer)
            Me.Servidor = Servidor
            Me.BaseDeDatos = BaseDeDatos
            Me.Almacen = Almacen
            Tienda = clsAccesarBdD.ConsultaRegistro(Servidor, BaseDeDatos, "AVI002ALM", "Almacen", Almacen, "", Nothing)
        End Sub

        ' El archivo pfx del almacen: junto al programa, con el nombre de su noCertificado.
        Public Shared Function ArchivoPFX(ByVal noCertificado As Object) As String
            Return IO.Path.Combine(Application.StartupPath, noCertificado.ToString.Trim & ".pfx")
        End Function

        ' Crea el pfx (PKCS#12) del almacen con su certificado (.cer) y su llave privada (.key, PKCS#8
        ' cifrada en DER, como la entrega el SAT), protegido con la contrasena de la llave, y guarda con
        ' el almacen su noCertificado y esa contrasena. Una contrasena equivocada o una llave de otro
        ' certificado lanzan la excepcion sin escribir nada.
        Public Shared Function CreaPFX(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal ArchivoCER As String, ByVal ArchivoKEY As String, ByVal Password As String) As String
            Dim Certificado = New X509CertificateParser().ReadCertificate(IO.File.ReadAllBytes(ArchivoCER))
            Dim Llave As RsaKeyParameters
            Try
                Llave = PrivateKeyFactory.DecryptKey(Password.ToCharArray, IO.File.ReadAllBytes(ArchivoKEY))
            Catch ex As Exception
                Throw New ApplicationException("La contraseña no abre la llave privada.")
            End Try
            If Not Llave.Modulus.Equals(CType(Certificado.GetPublicKey(), RsaKeyParameters).Modulus) Then Throw New ApplicationException("La llave privada no corresponde al certificado.")
            ' El numero de certificado del SAT son los caracteres de su numero de serie.
            Dim noCertificado = Text.Encoding.ASCII.GetString(Certificado.SerialNumber.ToByteArrayUnsigned())
            Dim pfx = New Pkcs12StoreBuilder().Build()
            pfx.SetKeyEntry(noCertificado, New AsymmetricKeyEntry(Llave), {New X509CertificateEntry(Certificado)})
            Dim Archivo = ArchivoPFX(noCertificado)
            Using Salida = IO.File.Create(Archivo)
                pfx.Save(Salida, Password.ToCharArray, New SecureRandom)
            End Using
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI002ALM SET [noCertificado] = @n, [Password del certificado] = @p WHERE [Almacen] = @a", "@n", noCertificado, "@p", Password, "@a", Almacen)
            Return Archivo
        End Function

        ' Arma, sella, timbra y guarda el comprobante de la version dada. Las Ventas (renglones con
        ' Caja y Operacion) quedan con su Serie, Folio y UUID, y en factura global si lleva InformacionGlobal.
        Public Sub Timbra(ByVal Version As String, ByVal Usuario As String, ByVal Ventas As IEnumerable(Of DataRow))
            If Version <> "4.0" Then Throw New ApplicationException("Solo se emiten comprobantes de la versión 4.0 (el almacén indica " & Version & ").")
            If Receptor.Any(Function(Dato) String.IsNullOrWhiteSpace(Dato)) Then Throw New ApplicationException("Al receptor le falta su RFC, nombre, código postal, régimen fiscal o uso del CFDI.")
            Serie = Tienda("Prefijo").ToString.Trim
            Folio = clsAccesarBdD.SiguienteClave(Servidor, BaseDeDatos, "AVI036FAC", "Folio", "Almacen", Almacen)
            Dim Doc As New XmlDocument
            Dim C = Nodo(Doc, "Comprobante", "Version", Version, "Serie", Serie, "Folio", Folio, "Fecha", Now.ToString("s"), "Sello", "", "FormaPago", FormaPago, "NoCertificado", Tienda("noCertificado"),
                         "Certificado", "", "SubTotal", "", "Moneda", "MXN", "Total", "",
                         "TipoDeComprobante", TipoDeComprobante, "Exportacion", "01", "MetodoPago", MetodoPago, "LugarExpedicion", Tienda("CodigoPostal"))
            If InformacionGlobal IsNot Nothing Then Nodo(C, "InformacionGlobal", "Periodicidad", InformacionGlobal(0), "Meses", InformacionGlobal(1), "Año", InformacionGlobal(2))
            If UUIDRelacionado IsNot Nothing Then Nodo(Nodo(C, "CfdiRelacionados", "TipoRelacion", "01"), "CfdiRelacionado", "UUID", UUIDRelacionado)
            Nodo(C, "Emisor", "Rfc", Tienda("RFC"), "Nombre", Tienda("Nombre"), "RegimenFiscal", Tienda("ClaveRegimenFiscal"))
            Nodo(C, "Receptor", "Rfc", Receptor(0), "Nombre", Receptor(1), "DomicilioFiscalReceptor", Receptor(2), "RegimenFiscalReceptor", Receptor(3), "UsoCFDI", Receptor(4))

            Dim Traslado = Sub(Padre As XmlElement, Base As Decimal, Tasa As Decimal, Monto As Decimal) Nodo(Padre, "Traslado", "Base", Importe(Base), "Impuesto", "002", "TipoFactor", "Tasa", "TasaOCuota", Tasa.ToString("0.000000", CultureInfo.InvariantCulture), "Importe", Importe(Monto))
            Dim Lista = Nodo(C, "Conceptos"), Concepto As XmlElement = Nothing, Traslados As XmlElement = Nothing, Anterior As Object = Nothing
            Dim SubTotal, Trasladado, ImporteConcepto As Decimal, Tasas As New SortedDictionary(Of Decimal, Decimal())
            For Each r As DataRow In Conceptos.Rows
                If r("ClaveProdServ").ToString.Trim = "" OrElse r("ClaveUnidad").ToString.Trim = "" Then Throw New ApplicationException("El concepto " & r("Descripcion").ToString.Trim & " no tiene sus claves del SAT de producto o servicio y de unidad.")
                Dim Base = Math.Round(CDec(r("Base")), 2), Tasa = CDec(r("Tasa")), Monto = Math.Round(CDec(r("Impuesto")), 2)
                If Not r("Concepto").Equals(Anterior) Then
                    Anterior = r("Concepto")
                    ImporteConcepto = 0
                    Concepto = Nodo(Lista, "Concepto", "ClaveProdServ", r("ClaveProdServ"), "NoIdentificacion", r("NoIdentificacion"), "Cantidad", CDec(r("Cantidad")).ToString("0.######", CultureInfo.InvariantCulture),
                                    "ClaveUnidad", r("ClaveUnidad"), "Descripcion", r("Descripcion"), "ValorUnitario", Importe(r("ValorUnitario")), "Importe", "", "ObjetoImp", "02")
                    Traslados = Nodo(Nodo(Concepto, "Impuestos"), "Traslados")
                End If
                ImporteConcepto += Base
                Concepto.SetAttribute("Importe", Importe(ImporteConcepto))
                Traslado(Traslados, Base, Tasa, Monto)
                If Not Tasas.ContainsKey(Tasa) Then Tasas(Tasa) = {0D, 0D}
                Tasas(Tasa)(0) += Base
                Tasas(Tasa)(1) += Monto
                SubTotal += Base
                Trasladado += Monto
            Next
            Dim Resumen = Nodo(Nodo(C, "Impuestos", "TotalImpuestosTrasladados", Importe(Trasladado)), "Traslados")
            For Each Par In Tasas
                Traslado(Resumen, Par.Value(0), Par.Key, Par.Value(1))
            Next
            C.SetAttribute("SubTotal", Importe(SubTotal))
            C.SetAttribute("Total", Importe(SubTotal + Trasladado))

            Sella(C)
            XML = Servicio("timbrar", Doc.OuterXml)
            Dim Timbrado As New XmlDocument
            Timbrado.LoadXml(XML)
            UUID = CType(Timbrado.GetElementsByTagName("tfd:TimbreFiscalDigital")(0), XmlElement).GetAttribute("UUID")

            Dim Datos As Object() = {"@a", Almacen, "@s", Serie, "@f", Folio, "@u", UUID, "@g", InformacionGlobal IsNot Nothing, "@us", Usuario, "@fa", Now}
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO AVI036FAC ([Almacen], [Serie], [Folio], [UUID], [Fecha], [Tipo de comprobante], [Global], [Cliente], [RFC], [Nombre], [Metodo de pago], [Total], [UUID relacionado], [XML], [Usuario], [Fecha de actualizacion]) " &
                                  "VALUES (@a, @s, @f, @u, @fa, @t, @g, @c, @r, @n, @m, @to, @ur, @x, @us, @fa)",
                                  Datos.Concat({"@t", TipoDeComprobante, "@c", Cliente, "@r", Receptor(0), "@n", Receptor(1), "@m", MetodoPago, "@to", SubTotal + Trasladado, "@ur", UUIDRelacionado, "@x", XML}).ToArray)
            For Each Venta In Ventas
                clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI028VTA SET [Serie] = @s, [Folio] = @f, [UUID] = @u, [Factura global] = @g, [Usuario] = @us, [Fecha de actualizacion] = @fa WHERE [Almacen] = @a AND [Caja] = @c AND [Operacion] = @o",
                                      Datos.Concat({"@c", Venta("Caja"), "@o", Venta("Operacion")}).ToArray)
            Next
        End Sub

        ' Sella el elemento (el comprobante o la solicitud de cancelacion) con el pfx del almacen: su
        ' Certificado y su Sello, SHA-256 con RSA sobre su cadena original.
        Private Sub Sella(ByVal Elemento As XmlElement)
            Dim Archivo = ArchivoPFX(Tienda("noCertificado"))
            If Not IO.File.Exists(Archivo) Then Throw New ApplicationException("No existe el archivo pfx del almacén (" & Archivo & "); créelo en Herramientas, Crear archivo pfx.")
            Dim pfx As Pkcs12Store
            Using Entrada = IO.File.OpenRead(Archivo)
                pfx = New Pkcs12Store(Entrada, Tienda("Password del certificado").ToString.ToCharArray)
            End Using
            Dim Nombre = pfx.Aliases.Cast(Of String).First(AddressOf pfx.IsKeyEntry)
            Elemento.SetAttribute("Certificado", Convert.ToBase64String(pfx.GetCertificate(Nombre).Certificate.GetEncoded()))
            Dim Firma = SignerUtilities.GetSigner("SHA256WITHRSA")
            Firma.Init(True, pfx.GetKey(Nombre).Key)
            Dim Cadena = Text.Encoding.UTF8.GetBytes(CadenaOriginal(Elemento))
            Firma.BlockUpdate(Cadena, 0, Cadena.Length)
            Elemento.SetAttribute("Sello", Convert.ToBase64String(Firma.GenerateSignature()))
        End Sub

        ' Agrega al padre el elemento cfdi:Nombre con sus atributos en pares nombre, valor (Nothing no se escribe).
        Private Shared Function Nodo(ByVal Padre As XmlNode, ByVal Nombre As String, ByVal ParamArray Atributos() As Object) As XmlElement
            Dim Elemento = If(TryCast(Padre, XmlDocument), Padre.OwnerDocument).CreateElement("cfdi", Nombre, CFD)
            For i As Integer = 0 To Atributos.Length - 2 Step 2
                If Atributos(i + 1) IsNot Nothing Then Elemento.SetAttribute(Atributos(i), Atributos(i + 1).ToString.Trim)
            Next
            Padre.AppendChild(Elemento)
            Return Elemento
        End Function

        Private Shared Function Importe(ByVal Valor As Object) As String
            Return CDec(Valor).ToString("0.00", CultureInfo.InvariantCulture)
        End Function

        ' Llama al servicio de timbrado; su negativa llega como excepcion con el mensaje del servicio.
        Friend Shared Function Servicio(ByVal Operacion As String, ByVal Contenido As String) As String
            Dim URL = System.Configuration.ConfigurationManager.AppSettings("ServicioDeTimbrado")
            Using Cliente As New WebClient With {.Encoding = Text.Encoding.UTF8}
                Try
                    Return Cliente.UploadString(URL & Operacion, Contenido)
                Catch ex As WebException When ex.Response IsNot Nothing
                    Throw New ApplicationException(New IO.StreamReader(ex.Response.GetResponseStream()).ReadToEnd())
                End Try
            End Using
        End Function

        ' Cancela el comprobante del almacen con ese UUID con el motivo del SAT (01 a 04; el 01 con el UUID
        ' del que lo sustituye): la solicitud va sellada con el pfx del almacen al servicio de timbrado, el
        ' comprobante queda cancelado con su acuse y sus ventas quedan sin factura.
        Public Sub Cancela(ByVal UUID As String, ByVal Motivo As String, ByVal FolioSustitucion As String, ByVal Usuario As String)
            Dim Factura = clsAccesarBdD.ConsultaRegistro(Servidor, BaseDeDatos, "AVI036FAC", "UUID", UUID, "Almacen", Almacen)
            If CBool(Factura("Cancelada")) Then Throw New ApplicationException("Ya fue cancelada el " & Format(CDate(Factura("Fecha de cancelacion")), "dd/MM/yyyy HH:mm") & ".")
            Dim Sustituto = If(Motivo = "01", FolioSustitucion.Trim.ToUpper, Nothing)
            If Motivo = "01" AndAlso Sustituto = "" Then Throw New ApplicationException("El motivo 01 requiere el UUID del comprobante que la sustituye.")
            Dim Doc As New XmlDocument
            Dim Solicitud = Nodo(Doc, "Cancelacion", "RfcEmisor", Tienda("RFC"), "Fecha", Now.ToString("s"), "Certificado", "", "Sello", "")
            Nodo(Solicitud, "Folio", "UUID", Factura("UUID"), "Motivo", Motivo, "FolioSustitucion", Sustituto)
            Sella(Solicitud)
            Dim Datos As Object() = {"@a", Almacen, "@u", Factura("UUID"), "@us", Usuario, "@fa", Now}
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI036FAC SET [Cancelada] = 1, [Motivo de cancelacion] = @m, [Folio sustitucion] = @fs, [Acuse] = @ac, [Fecha de cancelacion] = @fa, [Usuario] = @us, [Fecha de actualizacion] = @fa WHERE [Almacen] = @a AND [UUID] = @u",
                                  Datos.Concat({"@m", Motivo, "@fs", Sustituto, "@ac", Servicio("cancelar", Doc.OuterXml)}).ToArray)
            clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "UPDATE AVI028VTA SET [Serie] = NULL, [Folio] = NULL, [UUID] = NULL, [Factura global] = 0, [Usuario] = @us, [Fecha de actualizacion] = @fa WHERE [Almacen] = @a AND [UUID] = @u", Datos)
        End Sub

        ' Muestra el comprobante timbrado en su ventana, un renglon por concepto, con el reporte
        ' rptFactura + version [+ PPD].rpt, o rptNotaDeCredito.rpt la de una nota de credito (junto al
        ' programa, o RutaDeReportes + Prefijo + el nombre).
        Public Shared Function Muestra(ByVal XML As String, Optional ByVal RutaDeReportes As String = "", Optional ByVal Prefijo As String = "") As Form
            Dim Doc As New XmlDocument
            Doc.LoadXml(XML)
            Dim C = Doc.DocumentElement
            Dim Receptor = CType(Doc.GetElementsByTagName("cfdi:Receptor")(0), XmlElement), Timbre = CType(Doc.GetElementsByTagName("tfd:TimbreFiscalDigital")(0), XmlElement)
            Dim Renglones As New DataTable
            For Each Columna In {"Serie", "Folio", "UUID", "RFC", "Nombre", "Descripcion", "Cantidad", "ValorUnitario", "Importe", "Total"}
                Renglones.Columns.Add(Columna)
            Next
            For Each Concepto As XmlElement In Doc.GetElementsByTagName("cfdi:Concepto")
                Renglones.Rows.Add(C.GetAttribute("Serie"), C.GetAttribute("Folio"), Timbre.GetAttribute("UUID"), Receptor.GetAttribute("Rfc"), Receptor.GetAttribute("Nombre"), Concepto.GetAttribute("Descripcion"),
                                   Concepto.GetAttribute("Cantidad"), Concepto.GetAttribute("ValorUnitario"), Concepto.GetAttribute("Importe"), C.GetAttribute("Total"))
            Next
            Dim Nota = C.GetAttribute("TipoDeComprobante") = "E"
            Dim Reporte = If(Nota, "rptNotaDeCredito", "rptFactura" & C.GetAttribute("Version").Replace(".", "") & If(C.GetAttribute("MetodoPago") = "PPD", "PPD", "")) & ".rpt"
            Return clsProcGenerales.ucReporteBase.Ventana(If(Nota, "NOTA DE CREDITO ", "FACTURA ") & C.GetAttribute("Serie") & "-" & C.GetAttribute("Folio"), clsProcGenerales.ucReporteBase.Documento(RutaDeReportes, Prefijo, Reporte, Renglones))
        End Function
    End Class
End Namespace
