Imports System.IO
Imports AVI5
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Login y arranque de la tienda: frmLogin valida al usuario, Main2 carga la tienda y ajusta la
''' cinta a las autorizaciones del grupo.
''' </summary>
Public Class LoginTests

    ''' <summary>
    ''' Store 71 and cash register 1 are saved as the last environment, and FDP is set to now. The
    ''' first test later moves FDP to yesterday, and the dollar rate message appears.
    ''' </summary>
    Public Sub New()
        DetrasDeLaLicencia()
        SinSaldos()
        CreaAlmacen(71, "Tienda Centro")
        SaveSetting("AVI5", "CNFG", "NDA", "71")
        SaveSetting("AVI5", "CNFG", "NDC", "1")
        SaveSetting("AVI5", "CNFG", "FDP", CStr(Now))
    End Sub

    ''' <summary>
    ''' Each step pairs a dialog title with an action on that form. The login step types the user
    ''' and password and accepts, and Despues answers whatever appears next. ShowDialog blocks until
    ''' the queued steps close the login.
    ''' </summary>
    Private Sub Entra(Usuario As String, Password As String, ParamArray Despues() As KeyValuePair(Of String, Action(Of Form)))
        Dim Pasos As New List(Of KeyValuePair(Of String, Action(Of Form)))
        Pasos.Add(Paso("Acceso al Sistema", Sub(d)
                                                Controles(Of TextBox)(d)(0).Text = Usuario
                                                Controles(Of TextBox)(d)(1).Text = Password
                                                Clic(d, "Aceptar")
                                            End Sub))
        Pasos.AddRange(Despues)
        Responder(Pasos.ToArray)
        Call New frmLogin().ShowDialog()
    End Sub

    <Fact>
    Public Sub ElUsuarioEntraYLaCintaMuestraSoloLoAutorizado()
        CreaUsuario("cajero1", "clave1", 7, 1, "TabVentas", False, 2, "AlmGpoCajas", False, 3, "AlmCatMarcas", False, 3, "AlmCatColores", True)
        Ejecuta(BaseDeDatos, "DELETE FROM AVI006TDM WHERE Moneda = 'USD'")
        ' Yesterday's and today's USD rates are inserted. The status bar must show today's rates,
        ' with a thousands separator on 1234.5.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI006TDM (Moneda, Fecha, [Valor a la compra], [Valor a la venta]) VALUES ('USD', @f1, 17.1, 17.9), ('USD', @f2, 18.5, 1234.5)", "@f1", Today.AddDays(-1), "@f2", Today)
        Ejecuta("SAT", "DELETE FROM SATPais")
        Ejecuta("SAT", "INSERT INTO SATPais (Pais, Descripcion, Predeterminado) VALUES ('MEX', 'México', 1)")
        Ejecuta("EMCL", "DELETE FROM EMCLEstados")
        ' Texas belongs to USA, and only the MEX state is expected in Estados.xml, MEX being the
        ' single country and the default one.
        Ejecuta("EMCL", "INSERT INTO EMCLEstados (Pais, Estado, Nombre) VALUES ('MEX', 'JAL', 'Jalisco'), ('USA', 'TX', 'Texas')")
        Ejecuta("EMCL", "DELETE FROM EMCLMunicipios")
        Ejecuta("EMCL", "INSERT INTO EMCLMunicipios (Estado, Municipio, Nombre) VALUES ('JAL', '039', 'Guadalajara')")
        ' The files are deleted so that their contents after Main2 prove they were written again.
        For Each Archivo In {"Paises.xml", "Estados.xml", "Municipios.xml"}
            File.Delete(Path.Combine(Application.StartupPath, Archivo))
        Next

        Entra("cajero1", "clave1")
        Assert.Equal("cajero1", gUsuario)
        Assert.Equal("Nombre de cajero1", gNombre)
        Assert.Equal(0, Main2())

        Dim Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
        Assert.StartsWith("AVI5.net      Tienda Centro Versión: ", Ventana.Text)
        Assert.Equal("Compra = 18.50", Ventana.StatusStrip.Items(0).Text)
        Assert.Equal("Venta  = 1,234.50", Ventana.StatusStrip.Items(1).Text)
        Assert.Contains("Guadalajara", File.ReadAllText(Path.Combine(Application.StartupPath, "Municipios.xml")))
        Assert.Contains("Jalisco", File.ReadAllText(Path.Combine(Application.StartupPath, "Estados.xml")))
        Assert.DoesNotContain("Texas", File.ReadAllText(Path.Combine(Application.StartupPath, "Estados.xml")))
        Assert.Contains("México", File.ReadAllText(Path.Combine(Application.StartupPath, "Paises.xml")))
        ' cajero1's setup denies TabVentas, AlmGpoCajas and AlmCatMarcas and allows AlmCatColores.
        ' TabAlmacen is not listed and stays visible.
        Assert.False(Ventana.TabVentas.Visible)
        Assert.False(Ventana.AlmGpoCajas.Visible)
        Assert.False(Ventana.AlmCatMarcas.Visible)
        Assert.True(Ventana.AlmCatColores.Visible)
        Assert.True(Ventana.TabAlmacen.Visible)

        ' El Administrador ve todo aunque su grupo niegue opciones, y el grupo 1 da la paridad del dia.
        DetrasDeLaLicencia()
        CreaUsuario("Administrador", "admin", 1, 1, "TabVentas", False, 3, "AlmCatMarcas", False)
        Entra("Administrador", "admin")
        ' With FDP on yesterday, Main2 asks for the day's dollar rate.
        SaveSetting("AVI5", "CNFG", "FDP", CStr(Now.AddDays(-1)))
        Dim Vistas = Responder(Paso("MENSAJE"))
        Assert.Equal(0, Main2())
        Assert.Equal("MENSAJE: Especifique la paridad del dolar aqui", Vistas.Single)
        Assert.True(Global.AVI5.My.MyProject.Forms.mdiAVI5.TabVentas.Visible)
        Assert.True(Global.AVI5.My.MyProject.Forms.mdiAVI5.AlmCatMarcas.Visible)
    End Sub

    <Fact>
    Public Sub UnaContraseñaEquivocadaSeRechaza()
        CreaUsuario("cajero2", "buena", 8, 1, "TabVentas", True)
        ' A previous value is set so that the empty string afterwards shows the failed login
        ' cleared it.
        gUsuario = "anterior"
        ' The wrong password brings the denial message, then the login dialog again, which is
        ' cancelled.
        Entra("cajero2", "mala", Paso("ACCESO DENEGADO"), Paso("Acceso al Sistema", Sub(d) Clic(d, "Cancelar")))
        Assert.Equal("", gUsuario)
    End Sub

    <Fact>
    Public Sub SinAlmacenGuardadoSePideElEntornoYUnAlmacenSinRegistroDa6()
        CreaUsuario("cajero3", "c3", 9, 1, "TabVentas", True)
        gUsuario = "cajero3"
        ' Server, instance, port and database are written to the machine registry for the
        ' environment dialog to use.
        With Registry.LocalMachine.CreateSubKey("Software\BELTAVEL")
            .SetValue("SVR", "127.0.0.1") : .SetValue("INS", "") : .SetValue("PTO", Puerto) : .SetValue("BDD", BaseDeDatos)
        End With
        ' Saving first makes sure the CNFG section exists, because DeleteSetting raises an error
        ' for a missing section. With no saved settings, Main2 opens Configurar Entorno.
        SaveSetting("AVI5", "CNFG", "NDA", "") : DeleteSetting("AVI5", "CNFG")
        Dim Vistas = Responder(Paso("Configurar Entorno", Sub(d)
                                                               Dim Almacenes = Controles(Of ComboBox)(d)(0)
                                                               Almacenes.SelectedIndex = Almacenes.Items.IndexOf("Tienda Centro")
                                                               ' The NumericUpDown chooses the cash register, which
                                                               ' is read back as Caja = 3.
                                                               Controles(Of NumericUpDown)(d)(0).Value = 3
                                                               Clic(d, "Aceptar")
                                                           End Sub))
        Assert.Equal(0, Main2())
        Assert.Equal("Configurar Entorno", Vistas.Single)
        Assert.Equal("71", GetSetting("AVI5", "CNFG", "NDA"))
        Assert.Equal(3, Caja)

        ' Store 72 is saved as the environment but has no row in AVI002ALM, and Main2 returns 6.
        SaveSetting("AVI5", "CNFG", "NDA", "72")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI002ALM WHERE Almacen = 72")
        Assert.Equal(6, Main2())
    End Sub

    <Fact>
    Public Sub UnAlmacenSinRegimenFiscalAvisaYMain2Termina()
        CreaUsuario("cajero4", "c4", 9, 1, "TabVentas", True)
        gUsuario = "cajero4"
        Ejecuta(BaseDeDatos, "DELETE FROM AVI002ALM WHERE Almacen = 73")
        ' The store gets only a number and a name, so it has no tax regime.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI002ALM (Almacen, Nombre) VALUES (73, 'Sin Regimen')")
        SaveSetting("AVI5", "CNFG", "NDA", "73")
        Dim Vistas = Responder(Paso("REGIMEN FISCAL NO ACTUALIZADO"))
        Assert.Equal(0, Main2())
        Assert.StartsWith("REGIMEN FISCAL NO ACTUALIZADO: Actualice el catálogo de Almacenes", Vistas.Single)
        ' Main2 still returns 0 but leaves EmisorRegimenFiscal empty.
        Assert.Equal("", EmisorRegimenFiscal)
    End Sub

    <Fact>
    Public Sub LaActualizacionDescargaElArchivoOAvisaQueNoPudo()
        ' GetTempFileName creates the file. Its file URI serves as the download link, and its
        ' folder as the destination.
        Dim Origen = Path.GetTempFileName()
        File.WriteAllText(Origen, "instalador")
        Dim Carpeta = Path.GetDirectoryName(Origen)
        ' Any earlier download is removed so that the read below sees this one.
        File.Delete(Path.Combine(Carpeta, "AVI5Setup.zip"))
        Dim Vistas = Responder(Paso("Actualizar AVI5", Sub(d)
                                                           Controles(Of TextBox)(d)(0).Text = Carpeta
                                                           Clic(d, "Descargar")
                                                       End Sub))
        Dim f As New frmActualizarSoftware With {.LinkDeDescarga = New Uri(Origen).AbsoluteUri, .ArchivoDeDescarga = "AVI5Setup.zip"}
        f.ShowDialog()
        Assert.True(f.ArchivoDescargado)
        Assert.Equal("instalador", File.ReadAllText(Path.Combine(Carpeta, "AVI5Setup.zip")))

        ' With a link to a missing file, the error message appears and the dialog stays open; it
        ' is then cancelled, and the error is the second view.
        Vistas = Responder(Paso("Actualizar AVI5", Sub(d) Clic(d, "Descargar")), Paso("ACTUALIZAR AVI5"), Paso("Actualizar AVI5", Sub(d) Clic(d, "Cancelar")))
        f = New frmActualizarSoftware With {.LinkDeDescarga = New Uri(Origen & ".no").AbsoluteUri, .ArchivoDeDescarga = "otro.zip"}
        f.ShowDialog()
        Assert.False(f.ArchivoDescargado)
        Assert.StartsWith("ACTUALIZAR AVI5: No fue posible descargar el archivo.", Vistas(1))
    End Sub

    <Fact>
    Public Sub LosSaldosSeSeparanEnVencidosDeHoyYFuturos()
        Ejecuta(BaseDeDatos, "DELETE FROM AVI010CXP")
        ' The due dates are yesterday, the start of today, 18 hours into today, and tomorrow.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI010CXP (Proveedor, Documento, [Fecha de vencimiento], Saldo) VALUES (1, 'A', @ayer, 10), (1, 'B', @hoy, 20), (1, 'C', @tarde, 5), (2, 'D', @manana, 40)",
                "@ayer", Today.AddDays(-1), "@hoy", Today, "@tarde", Today.AddHours(18), "@manana", Today.AddDays(1))
        Dim Fila = oMantCXP.ConsultaAdeudosRHF(BaseDeDatos, Servidor, Format(Now, "yyyy-MM-dd")).Tables("ResumenCXP").Rows(0)
        ' Overdue is 10 from A. Today is 25, B 20 plus C 5, so a later hour on the same day still
        ' counts as today. Future is 40 from D.
        Assert.Equal({10D, 25D, 40D}, {CDec(Fila("TotalPorPagarRetrazado")), CDec(Fila("TotalAPagarHoy")), CDec(Fila("TotalPorPagarFuturo"))})
        Assert.Equal(0D, CDec(oMantCXC.ConsultaCobranzaRHF(BaseDeDatos, Servidor, Format(Now, "yyyy-MM-dd")).Tables("Resumen").Rows(0)("TotalAPagarHoy")))
        ' The rows are removed so that other tests see no payables.
        Ejecuta(BaseDeDatos, "DELETE FROM AVI010CXP")
    End Sub
End Class
