Imports AVI5

''' <summary>
''' El servidor de pruebas (el sustituto de SQL Server que arranca tests/run en este equipo) y el
''' estado que dejan Inicio y el login: las pruebas empiezan detras de la licencia.
''' </summary>
Module Entorno
    ReadOnly Property Puerto As String = If(Environment.GetEnvironmentVariable("AVI5_SQL_PUERTO"), "14330")
    ReadOnly Property Servidor As String = "127.0.0.1," & Puerto
    Public Const BaseDeDatos As String = "AVI5"
    ' El servidor FTP de la pagina web que arranca tests/run (usuario y contraseña avi5) y su carpeta raiz.
    ReadOnly Property PuertoFTP As String = If(Environment.GetEnvironmentVariable("AVI5_FTP_PUERTO"), "14331")
    ReadOnly Property CarpetaFTP As String = Environment.GetEnvironmentVariable("AVI5_FTP_CARPETA")

    ''' <summary>Ejecuta SQL de preparacion en una base del servidor de pruebas.</summary>
    Sub Ejecuta(Bdd As String, Sql As String, ParamArray Parametros() As Object)
        clsAVI5.clsAccesarBdD.Ejecuta(Servidor, Bdd, Sql, Parametros)
    End Sub

    ''' <summary>Como lo dejan Inicio y VerificaAccesoABaseDeDatos, con una ventana principal nueva.</summary>
    Sub DetrasDeLaLicencia()
        mdlDefinicionesGlobales.Server = Servidor
        mdlDefinicionesGlobales.BaseDeDatos = BaseDeDatos
        Global.AVI5.My.MyProject.Forms.mdiAVI5 = Nothing
        ' Los datos del almacen que deja Main2, los de un almacen nuevo.
        IVAEnTodosLosProductos = False : Ticket5880 = False : ManejaSistemaDePuntos = False
    End Sub

    ''' <summary>Sin saldos por cobrar ni por pagar: Main2 no abre entonces su resumen de saldos.</summary>
    Sub SinSaldos()
        Ejecuta(BaseDeDatos, "DELETE FROM AVI011CXC")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI010CXP")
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
