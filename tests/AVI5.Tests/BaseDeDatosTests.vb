Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' La ventana del servidor (frmBaseDeDatos) prueba la comunicacion con el servidor que se escribe
''' y, solo si responde, guarda servidor, instancia y puerto en el registro.
''' </summary>
Public Class BaseDeDatosTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so each test starts with empty
    ''' server, instance and port values in the program's registry key. Only the database name is
    ''' set, and the global BaseDeDatos is made to match it.
    ''' </summary>
    Public Sub New()
        ' Como los deja el instalador: la clave existe y sin servidor elegido.
        With Registry.LocalMachine.CreateSubKey("Software\BELTAVEL")
            For Each Valor In {"SVR", "INS", "PTO"}
                .SetValue(Valor, "")
            Next
            .SetValue("BDD", Entorno.BaseDeDatos)
        End With
        AVI5.mdlDefinicionesGlobales.BaseDeDatos = Entorno.BaseDeDatos
    End Sub

    ''' <summary>
    ''' Builds the answer for the "Base de Datos" dialog. It writes the server and the port, always
    ''' clears the instance, and presses BtnSeleccionar, which runs the communication test that
    ''' decides whether anything is stored.
    ''' </summary>
    Private Function Escribe(Servidor As String, Puerto As String) As Action(Of Form)
        Return Sub(d)
                   d.Controls.Find("txtServidor", True)(0).Text = Servidor
                   d.Controls.Find("txtInstancia", True)(0).Text = ""
                   d.Controls.Find("txtPuerto", True)(0).Text = Puerto
                   CType(d.Controls.Find("BtnSeleccionar", True)(0), Button).PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub ConElServidorDePruebasGuardaLosValoresYElArranqueLoAlcanza()
        Dim Vistas = Responder(Paso("Base de Datos", Escribe("127.0.0.1", Entorno.Puerto)),
                               Paso("PRUEBA DE COMUNICACIONES"))
        Dim f As New AVI5.frmBaseDeDatos
        f.ShowDialog()
        Assert.Equal("PRUEBA DE COMUNICACIONES: Prueba de comunicaciones correcta.", Vistas.Last)
        ' The registry keeps the server and port as typed. The global Server is expected to equal
        ' Entorno.Servidor, and a result of 0 from VerificaAccesoABaseDeDatos shows that startup
        ' reaches the database with the saved values.
        Assert.Equal("127.0.0.1", Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BELTAVEL", "SVR", Nothing))
        Assert.Equal(Entorno.Puerto, Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BELTAVEL", "PTO", Nothing))
        Assert.Equal(Entorno.Servidor, AVI5.mdlDefinicionesGlobales.Server)
        Assert.Equal(0, AVI5.mdlAVI5.VerificaAccesoABaseDeDatos())

        ' Sin instancia guardada, al abrirla y cancelar el servidor sigue siendo el guardado.
        Vistas = Responder(Paso("Base de Datos", Sub(d) Clic(d, "BtnCancelar")),
                           Paso("AVI5"), Paso("Base de Datos", Sub(d) d.Close()))
        ' A second dialog, opened after the values were saved, is cancelled, raises an "AVI5"
        ' message and is then closed. None of this may change the global server.
        Dim g As New AVI5.frmBaseDeDatos
        g.ShowDialog()
        Assert.Equal(Entorno.Servidor, AVI5.mdlDefinicionesGlobales.Server)
    End Sub

    <Fact>
    Public Sub SinServidorOSinRespuestaNoGuardaNada()
        ' Both failures happen in one dialog. An empty server is refused with NOMBRE DEL SERVIDOR,
        ' and port 1 on the loopback address gets no answer. The last step closes the dialog so
        ' that ShowDialog returns.
        Dim Vistas = Responder(Paso("Base de Datos", Escribe("", "")),
                               Paso("NOMBRE DEL SERVIDOR"),
                               Paso("Base de Datos", Escribe("127.0.0.1", "1")),
                               Paso("PRUEBA DE COMUNICACIONES"),
                               Paso("Base de Datos", Sub(d) d.Close()))
        Dim f As New AVI5.frmBaseDeDatos
        f.ShowDialog()
        Assert.Contains("NOMBRE DEL SERVIDOR: No ha especificado el nombre del servidor.", Vistas)
        Assert.Contains("PRUEBA DE COMUNICACIONES: Prueba de comunicaciones incorrecta. Intente de nuevo", Vistas)
        ' The port stays at the empty value the constructor wrote. PruebaDeComunicacion reports
        ' the same address with an empty string, which the assertion treats as failure.
        Assert.Equal("", Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BELTAVEL", "PTO", Nothing))
        Assert.Equal("", New clsAVI5.clsAccesarBdD().PruebaDeComunicacion(Entorno.BaseDeDatos, "127.0.0.1,1"))
    End Sub

    <Fact>
    Public Sub ElPuertoSoloAceptaDigitosYTeclasDeControl()
        Dim f As New AVI5.frmBaseDeDatos
        Dim Puerto = f.Controls.Find("txtPuerto", True)(0)
        ' OnKeyPress is protected, so it is invoked by reflection to run the text box's KeyPress
        ' handling. Handled set to True means the key was refused.
        Dim Rechaza = Function(Tecla As Char)
                          Dim e As New KeyPressEventArgs(Tecla)
                          GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Puerto, {e})
                          Return e.Handled
                      End Function
        ' The digit 7 and backspace (character 8) pass. A letter, the decimal point and the minus
        ' sign are refused.
        Assert.Equal({False, False, True, True, True}, {Rechaza("7"c), Rechaza(ChrW(8)), Rechaza("a"c), Rechaza("."c), Rechaza("-"c)})
    End Sub
End Class
