Imports AVI5

''' <summary>
''' El servidor de pruebas (el sustituto de SQL Server que arranca tests/run en este equipo) y el
''' estado que dejan Inicio y el login: las pruebas empiezan detras de la licencia.
''' </summary>
Module Entorno
    ReadOnly Property Puerto As String = If(Environment.GetEnvironmentVariable("AVI5_SQL_PUERTO"), "14330")
    ReadOnly Property Servidor As String = "127.0.0.1," & Puerto
    Public Const BaseDeDatos As String = "AVI5"

    ''' <summary>Ejecuta SQL de preparacion en una base del servidor de pruebas.</summary>
    Sub Ejecuta(Bdd As String, Sql As String, ParamArray Parametros() As Object)
        clsAVI5.clsAccesarBdD.Ejecuta(Servidor, Bdd, Sql, Parametros)
    End Sub

    ''' <summary>Como lo dejan Inicio y VerificaAccesoABaseDeDatos, con una ventana principal nueva.</summary>
    Sub DetrasDeLaLicencia()
        mdlDefinicionesGlobales.Server = Servidor
        mdlDefinicionesGlobales.BaseDeDatos = BaseDeDatos
        Global.AVI5.My.MyProject.Forms.mdiAVI5 = Nothing
    End Sub

    ''' <summary>
    ''' La URL del sustituto del PAC que arranca tests/run (puerto AVI5_PAC_PUERTO) en la opcion
    ''' ServicioDeTimbrado de la configuracion en curso, la del ejecutor de pruebas, de donde la lee el programa.
    ''' </summary>
    Sub ConServicioDeTimbrado()
        Dim Config = Configuration.ConfigurationManager.OpenExeConfiguration(Configuration.ConfigurationUserLevel.None)
        Config.AppSettings.Settings.Remove("ServicioDeTimbrado")
        Config.AppSettings.Settings.Add("ServicioDeTimbrado", "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("AVI5_PAC_PUERTO"), "14331") & "/")
        Config.Save()
    End Sub

    ''' <summary>Un almacen con todos sus datos.</summary>
    Sub CreaAlmacen(Almacen As Integer, Nombre As String)
        Ejecuta(BaseDeDatos, "DELETE FROM AVI002ALM WHERE Almacen = @a", "@a", Almacen)
        Ejecuta(BaseDeDatos, "INSERT INTO AVI002ALM (Almacen, Nombre, RFC, ClaveRegimenFiscal, Prefijo) VALUES (@a, @n, 'XAXX010101000', '601', 'T')", "@a", Almacen, "@n", Nombre)
    End Sub

    ''' <summary>Un usuario de ese grupo, con las autorizaciones dadas (Relationship, nombre, autorizado).</summary>
    Sub CreaUsuario(Clave As String, Password As String, Grupo As Integer, ParamArray Autorizaciones() As Object)
        Ejecuta(BaseDeDatos, "DELETE FROM AVI003USU WHERE Clave = @c", "@c", Clave)
        Ejecuta(BaseDeDatos, "INSERT INTO AVI003USU (Clave, Nombre, Password, Grupo) VALUES (@c, @n, @p, @g)", "@c", Clave, "@n", "Nombre de " & Clave, "@p", Password, "@g", Grupo)
        Ejecuta(BaseDeDatos, "DELETE FROM AVI005AUT WHERE Grupo = @g", "@g", Grupo)
        For i As Integer = 0 To Autorizaciones.Length - 1 Step 3
            Ejecuta(BaseDeDatos, "INSERT INTO AVI005AUT (Grupo, Relationship, [Nombre en el menu], Autorizado) VALUES (@g, @r, @n, @a)", "@g", Grupo, "@r", Autorizaciones(i), "@n", Autorizaciones(i + 1), "@a", Autorizaciones(i + 2))
        Next
    End Sub
End Module
