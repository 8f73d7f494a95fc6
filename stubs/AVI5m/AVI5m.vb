' Sustituto (stand-in) del servicio web AVI5m del fabricante (WSsyralor / TWSsyralor), que no se
' puede tener aqui: un servidor SOAP 1.1 en este equipo con su unico metodo,
' DSInfoOperarCajaCotizacion. Lee la base de la tienda que recibe, en el servidor que recibe, y
' regresa el DataSet con EstadoCaja ("Caja cerrada" de la apertura de la caja en FechaBusqueda; sin
' renglon si no se abrio) y Usuario (Perfil = la clave del usuario si Usuario y Password son los
' suyos; sin renglon si no); FechaLocal no cambia la busqueda. Se arranca con: mono AVI5m.exe --port P (ver README).
Imports System.Data.SqlClient
Imports System.Net
Imports System.Xml

Module AVI5m
    Const Soap As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Const Tempuri As String = "http://tempuri.org/"

    Sub Main(ByVal Argumentos() As String)
        Dim Puerto As String = Argumentos(Array.IndexOf(Argumentos, "--port") + 1)
        Dim Servidor As New HttpListener
        Servidor.Prefixes.Add("http://127.0.0.1:" & Puerto & "/")
        Servidor.Start()
        Console.WriteLine("AVI5m stand-in listening on 127.0.0.1:" & Puerto)
        Do
            Dim Contexto As HttpListenerContext = Servidor.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Atiende(Contexto))
        Loop
    End Sub

    ' Lee los parametros del sobre SOAP, corre el metodo y contesta su DataSet (o una falla SOAP).
    Private Sub Atiende(ByVal Contexto As HttpListenerContext)
        Dim Respuesta As HttpListenerResponse = Contexto.Response
        Respuesta.ContentType = "text/xml; charset=utf-8"
        Dim w As XmlWriter = XmlWriter.Create(Respuesta.OutputStream, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
        w.WriteStartElement("soap", "Envelope", Soap)
        w.WriteStartElement("soap", "Body", Soap)
        Try
            Dim Sobre As New XmlDocument
            Sobre.Load(Contexto.Request.InputStream)
            Dim Metodo As XmlElement = Sobre.GetElementsByTagName("DSInfoOperarCajaCotizacion", Tempuri)(0)
            ' Un parametro Nothing no viaja en el sobre: se toma como "".
            Dim p = Function(Nombre As String) If(Metodo(Nombre, Tempuri)?.InnerText, "")
            Dim ds As DataSet = DSInfoOperarCajaCotizacion(p("Usuario"), p("Password"), p("BaseDeDatos"), p("Servidor"), CInt(p("Almacen")), CInt(p("Caja")), XmlConvert.ToBoolean(p("FechaLocal")), p("FechaBusqueda"))
            w.WriteStartElement("DSInfoOperarCajaCotizacionResponse", Tempuri)
            w.WriteStartElement("DSInfoOperarCajaCotizacionResult", Tempuri)
            ds.WriteXmlSchema(w)
            ds.WriteXml(w, XmlWriteMode.DiffGram)
        Catch ex As Exception
            Respuesta.StatusCode = 500
            w.WriteStartElement("soap", "Fault", Soap)
            w.WriteElementString("faultcode", "soap:Server")
            w.WriteElementString("faultstring", ex.Message)
        End Try
        w.Close()
        Respuesta.Close()
    End Sub

    Function DSInfoOperarCajaCotizacion(ByVal Usuario As String, ByVal Password As String, ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal FechaLocal As Boolean, ByVal FechaBusqueda As String) As DataSet
        Dim ds As New DataSet("Informacion")
        ' Sin conexiones guardadas: cada llamada puede nombrar otro servidor, o uno arrancado de nuevo.
        Using cnx As New SqlConnection("Data Source=" & Servidor & ";Initial Catalog=" & BaseDeDatos & ";User Id=sa;Password=<PASSWORD>;Pooling=false")
            Lee(ds, "EstadoCaja", cnx, "SELECT [Caja cerrada] FROM AVI027APE WHERE [Almacen] = @Almacen AND [Caja] = @Caja AND [Fecha] = @Fecha",
                "@Almacen", Almacen, "@Caja", Caja, "@Fecha", Date.ParseExact(FechaBusqueda, "yyyy-MM-dd", Nothing))
            Lee(ds, "Usuario", cnx, "SELECT [Clave] AS [Perfil] FROM AVI003USU WHERE [Clave] = @Usuario AND [Password] = @Password",
                "@Usuario", Usuario.Trim, "@Password", Password)
        End Using
        Return ds
    End Function

    Private Sub Lee(ByVal ds As DataSet, ByVal Tabla As String, ByVal cnx As SqlConnection, ByVal Sql As String, ByVal ParamArray Parametros() As Object)
        Dim cmd As New SqlCommand(Sql, cnx)
        For i As Integer = 0 To Parametros.Length - 2 Step 2
            cmd.Parameters.AddWithValue(Parametros(i), Parametros(i + 1))
        Next
        Call New SqlDataAdapter(cmd).Fill(ds, Tabla)
    End Sub
End Module
