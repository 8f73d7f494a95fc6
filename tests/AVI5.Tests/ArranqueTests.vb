Imports Xunit

''' <summary>
''' El arranque en un equipo nuevo llega a la configuracion de acceso y la licencia se rechaza.
''' </summary>
Public Class ArranqueTests

    ' El programa real en otro proceso: muestra la configuracion de acceso; al cancelarla avisa
    ' que la configuracion inicial no se ha realizado y termina.
    <Fact>
    Public Sub ElProgramaSeDetieneEnLaConfiguracionDeAcceso()
        Dim Programa = Process.Start(New ProcessStartInfo("mono", "AVI5.exe") With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        Try
            Xdo("mousemove --window " & EsperaVentana("^Cancelar$") & " 5 5 click 1")
            EsperaVentana("^CONFIGURACION INICIAL$")
            Xdo("mousemove --window " & EsperaVentana("^OK$") & " 5 5 click 1")
            Assert.True(Programa.WaitForExit(20000))
        Finally
            If Not Programa.HasExited Then Programa.Kill()
        End Try
    End Sub

    Private Function Xdo(Argumentos As String) As String
        Dim p = Process.Start(New ProcessStartInfo("xdotool", Argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim Salida = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return Salida.Trim
    End Function

    Private Function EsperaVentana(Nombre As String) As String
        For i As Integer = 1 To 120
            Dim Id = Xdo("search --onlyvisible --name """ & Nombre & """").Split(CChar(vbLf)).First()
            If Id <> "" Then Return Id
            Threading.Thread.Sleep(250)
        Next
        Throw New TimeoutException("No aparecio la ventana " & Nombre)
    End Function

    ' Como lo abre Inicio cuando no hay archivo de configuracion ni numero de producto.
    Private Function AbreConfAcceso() As AVI5.frmConfAcceso
        Dim f As New AVI5.frmConfAcceso
        With f.UcConfiguraAcceso1
            .NDP = "" : .SRV = "" : .INS = "" : .PTO = "" : .BDD = "" : .TDA = "" : .FL = ""
            .LICDEF = CBool(False)
            .MuestraLaInformacionRecopilada()
        End With
        Return f
    End Function

    ' Llena el numero de producto, el servidor y la base de datos y acepta.
    Private Function ConTodoLleno() As KeyValuePair(Of String, Action(Of Form))
        Return Paso("Configurar Acceso", Sub(d)
                                             Dim Cajas = Controles(Of TextBox)(d)
                                             Cajas(0).Text = "12345-67890-12345-67890"
                                             Cajas(1).Text = "127.0.0.1"
                                             Cajas(4).Text = "AVI5"
                                             Clic(d, "Aceptar")
                                         End Sub)
    End Function

    <Fact>
    Public Sub ConfAccesoConTodoLlenoRecibeElRechazoDeLaLicencia()
        Dim f = AbreConfAcceso()
        Dim Vistas = Responder(ConTodoLleno(), Paso("LICENCIA NO VALIDADA"))
        f.ShowDialog()
        Assert.Equal({"Configurar Acceso", "LICENCIA NO VALIDADA: El servidor de licencias no validó el número de producto."}, Vistas)
        Assert.Equal("", f.UcConfiguraAcceso1.pLicenciaOK)
        Assert.Equal("127.0.0.1", f.UcConfiguraAcceso1.pServidor)
        Assert.Equal("AVI5", f.UcConfiguraAcceso1.pBaseDeDatos)
    End Sub

    <Fact>
    Public Sub ConfAccesoSinServidorAvisaYSigueAbierta()
        Dim f = AbreConfAcceso()
        Dim Vistas = Responder(Paso("Configurar Acceso", Sub(d)
                                                              Controles(Of TextBox)(d)(0).Text = "12345-67890-12345-67890"
                                                              Controles(Of TextBox)(d)(4).Text = "AVI5"
                                                              Clic(d, "Aceptar")
                                                          End Sub),
                               Paso("CONFIGURAR ACCESO"),
                               Paso("Configurar Acceso", Sub(d) Clic(d, "Cancelar")))
        f.ShowDialog()
        Assert.Equal(3, Vistas.Count)
        Assert.Equal("", f.UcConfiguraAcceso1.pLicenciaOK)
    End Sub
    ' Configurar Acceso sin archivo de configuracion abre el dialogo; la licencia se rechaza y la
    ' ventana principal sigue en uso.
    <Fact>
    Public Sub ConfigurarAccesoDesdeLaCintaAbreElDialogoYLaVentanaSigueEnUso()
        DetrasDeLaLicencia()
        Dim Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
        Dim Vistas = Responder(ConTodoLleno(), Paso("LICENCIA NO VALIDADA"))
        Abre(Ventana.HerConCAcceso)
        Assert.Equal(2, Vistas.Count)
        Assert.True(Ventana.Enabled)
        Assert.Equal(Cursors.Default, Ventana.Cursor)
        Assert.IsType(Of AVI5.frmCatalogoGenerico)(Abre(Ventana.AlmCatDepartamentos))
    End Sub

    ' Un atajo de la cinta consume su tecla: Ctrl+C abre un solo cotizador, Alt+P un catalogo de
    ' productos y el Ctrl+P del KeyDown de la ventana sigue abriendolo.
    <Fact>
    Public Sub CadaAtajoAbreUnaSolaVentana()
        DetrasDeLaLicencia()
        Dim Ventana = Principal()
        For Each Tecla In {"ctrl+c", "alt+p", "ctrl+p"}
            Dim Antes = Ventana.MdiChildren.Length
            Ventana.Activate()
            Ventana.Focus()
            Application.DoEvents()
            Teclea(Tecla)
            Assert.Equal(Antes + 1, Ventana.MdiChildren.Length)
        Next
        Assert.Equal({"frmCotizador", "frmMantProductos33", "frmMantProductos33"}, Ventana.MdiChildren.Select(Function(f) f.GetType().Name))
    End Sub
End Class
