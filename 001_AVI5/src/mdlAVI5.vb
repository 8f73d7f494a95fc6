''' <summary>
''' Runs the application's startup sequence and shares all of its results through globals and
''' through the registry section AVI5\CNFG. Inicio makes sure avicnfg.cfg exists, downloading it by
''' the product number stored in the registry when it is absent, and fills Server and BaseDeDatos.
''' It terminates the process with End on every path that cannot go on. VerificaAccesoABaseDeDatos
''' sets VersionAVI5 and compares that version with the one published on a version server. Main2
''' depends on Server, BaseDeDatos and VersionAVI5 being set first. Main2 loads the store, register,
''' user authorization and general settings, applies the authorizations to the ribbon through
''' MuestraOcultaOpcionesAutorizadas, and writes local XML catalog files when they are missing.
''' </summary>
Module mdlAVI5
    Private KeyPath As String = "Software\BELTAVEL"
    ''' <summary>
    ''' Registry value names under AVI5\CNFG. Main2 reads NDA into Almacen, NDC into Caja and PPT
    ''' into PapelTapiz. When the configuration prompt completes, Main2 writes all three back so
    ''' that the next start skips the prompt.
    ''' </summary>
    Private ValorNDA As String = "NDA"
    Private ValorNDC As String = "NDC"
    Private ValorPPT As String = "PPT"

    ''' <summary>
    ''' Every non-zero code that reaches ProcesaSistema shows the initial-configuration message and
    ''' ends the process, and both dialog branches end it directly. The Return statement is
    ''' therefore only reached with 0, after Server and BaseDeDatos were found non-empty. Callers
    ''' can treat a return as success.
    ''' </summary>
    Public Function Inicio() As Int32
        Dim Resultado As Int32 = 0
        Dim licenciaHashConString As String = ""
        Dim gRespuesta As String = ""

        ' With the file present, PPPVDOP's code decides the path. Code 0 uses the loaded values,
        ' codes 1 and 2 delete the file, and code 3 reopens the access dialog.
        If System.IO.File.Exists(Application.StartupPath & "\avicnfg.cfg") Then
            Resultado = PPPVDOP()
            If Resultado = 0 Then
                ' A non-blank SVR registry value wins over the values from the file, so a server
                ' changed in the registry survives restarts. Only when SVR is blank is it built
                ' from SRV and PTO, for example "host" and "1433" giving "host,1433", and then
                ' saved.
                Server = GetSetting("AVI5", "CNFG", "SVR", "")
                If Server.Trim = "" Then
                    Server = SRV & "," & PTO
                    SaveSetting("AVI5", "CNFG", "SVR", Server.Trim)
                End If
                BaseDeDatos = BDD
            ElseIf Resultado = 1 Then
                ' Deleting the file makes the next start take the registry branch, which downloads
                ' a fresh file by product number. Resultado stays 1, so ProcesaSistema still ends
                ' this run.
                System.IO.File.Delete(Application.StartupPath & "\avicnfg.cfg")
            ElseIf Resultado = 2 Then
                System.IO.File.Delete(Application.StartupPath & "\avicnfg.cfg")
            ElseIf Resultado = 3 Then
                ' The dialog is prefilled with what PPPVDOP loaded and shown with LICDEF True. The
                ' intro window is disposed first so it cannot cover the modal dialog, and a failed
                ' Dispose is ignored. The End after the dialog means the user must restart for the
                ' new settings to take effect.
                With frmConfAcceso
                    .UcConfiguraAcceso1.NDP = NDP
                    .UcConfiguraAcceso1.SRV = SRV
                    .UcConfiguraAcceso1.INS = INS
                    .UcConfiguraAcceso1.PTO = PTO
                    .UcConfiguraAcceso1.BDD = BDD
                    .UcConfiguraAcceso1.TDA = TDA
                    .UcConfiguraAcceso1.FL = FL
                    .UcConfiguraAcceso1.LICDEF = CBool(True)
                    .UcConfiguraAcceso1.MuestraLaInformacionRecopilada()
                    Try
                        frmIntro.Dispose()
                    Catch ex As Exception
                    End Try
                    .ShowDialog()
                End With
                End ' ********** Error, no por usar la licencia cfg del servidor, aunque pude hacerse
            End If
        Else ' No existe el archivo de configuracion!
            ' NPRO holds the product number used to download the key file. It must be exactly 23
            ' characters after trimming, which matches the Char(23) parameter in
            ' DescargarArchivoLlave. A 22-character value is treated the same as a blank one.
            gRespuesta = GetSetting("AVI5", "CNFG", "NPRO", "")
            ' The `Or` evaluates both sides, but Len on a trimmed string is harmless. Blank and
            ' 22- or 24-character values all open the empty dialog with LICDEF False.
            If gRespuesta.Trim = "" Or Len(gRespuesta.Trim) <> 23 Then ' **** Si no se tiene una licencia se debe cerrar el programa?  NO
                With frmConfAcceso
                    .UcConfiguraAcceso1.NDP = ""
                    .UcConfiguraAcceso1.SRV = ""
                    .UcConfiguraAcceso1.INS = ""
                    .UcConfiguraAcceso1.PTO = ""
                    .UcConfiguraAcceso1.BDD = ""
                    .UcConfiguraAcceso1.TDA = ""
                    .UcConfiguraAcceso1.FL = ""
                    .UcConfiguraAcceso1.LICDEF = CBool(False)
                    .UcConfiguraAcceso1.MuestraLaInformacionRecopilada()
                    Try
                        frmIntro.Dispose()
                    Catch ex As Exception
                    End Try
                    .ShowDialog()
                    ' Either outcome ends the process. A completed dialog (server, database and
                    ' license "OK") ends right here. Otherwise Resultado 1 makes ProcesaSistema
                    ' show the message and end.
                    If .UcConfiguraAcceso1.pServidor > "" And .UcConfiguraAcceso1.pBaseDeDatos > "" And .UcConfiguraAcceso1.pLicenciaOK = "OK" Then
                        End ' ********* Error no existe la licencia en la base de datos o recien fue dada de alta
                    Else
                        Resultado = 1
                    End If
                End With
            Else ' **** Se tiene la serie en la otra PC,  descargar informacion de su computadora anterior.
                ' After a successful download the new file goes through PPPVDOP exactly as in the
                ' file-present branch. If the download returns False, Resultado stays 0 and the
                ' run continues only if Server and BaseDeDatos already hold values.
                If DescargarArchivoLlave(gRespuesta.Trim) Then
                    Resultado = PPPVDOP()
                    If Resultado = 0 Then
                        Server = SRV & "\" & INS & "," & PTO
                        BaseDeDatos = BDD
                    ElseIf Resultado = 1 Then
                        GoTo ProcesaSistema ' *** Error en la licencia NO ES VALIDA
                    ElseIf Resultado = 2 Then
                        GoTo ProcesaSistema ' *** Error no existe la licencia en la base de datos o recien fue dada de alta
                    ElseIf Resultado = 3 Then
                        With frmConfAcceso
                            .UcConfiguraAcceso1.NDP = NDP
                            .UcConfiguraAcceso1.SRV = SRV
                            .UcConfiguraAcceso1.INS = INS
                            .UcConfiguraAcceso1.PTO = PTO
                            .UcConfiguraAcceso1.BDD = BDD
                            .UcConfiguraAcceso1.TDA = TDA
                            .UcConfiguraAcceso1.FL = FL
                            .UcConfiguraAcceso1.LICDEF = CBool(True)
                            .UcConfiguraAcceso1.MuestraLaInformacionRecopilada()
                            Try
                                frmIntro.Dispose()
                            Catch ex As Exception
                            End Try
                            .ShowDialog()
                        End With
                        End ' ********** Error, no por usar la licencia cfg del servidor, aunque pude hacerse
                    End If
                End If
            End If
        End If

' Common exit point. The `>` against "" is a string comparison, so an empty or Nothing Server or
' BaseDeDatos counts as missing and ends the program.
ProcesaSistema:
        If Resultado = 0 Then
            If Server > "" And BaseDeDatos > "" Then
                Try
                    ' The wallpaper path comes from the registry value PapelTapiz, falling back to
                    ' an image in the startup folder. Any load failure, such as a missing file, is
                    ' swallowed so that startup is not blocked.
                    mdiAVI5.BackgroundImage = Image.FromFile(GetSetting("AVI5", "CNFG", "PapelTapiz", Application.StartupPath & "\TapizSyraLor.jpg"))
                    mdiAVI5.BackgroundImageLayout = ImageLayout.Zoom
                Catch ex As Exception
                End Try
            Else
                MsgBox("La configuracion inicial no ha sido realizada. El programa terminará.", MsgBoxStyle.Critical, "CONFIGURACION INICIAL")
                End
            End If
        Else
            MsgBox("La configuracion inicial no ha sido realizada. El programa terminará.", MsgBoxStyle.Critical, "CONFIGURACION INICIAL")
            End
        End If
        Return Resultado
    End Function
    ''' <summary>
    ''' Calls sp_DescargaArchivoLlave with the 23-character product number and reads only the first
    ''' row. When Resultado is "OK", the Llave bytes are written to avicnfg.cfg and the function
    ''' returns True. A non-"OK" row, a write failure or any exception shows a message and returns
    ''' False. When the procedure returns no rows, nothing is written and the function still returns
    ''' True.
    ''' </summary>
    Private Function DescargarArchivoLlave(ByVal NumeroDeProducto As String) As Boolean
        ' Uses its own fixed connection rather than Server and BaseDeDatos, because it runs when
        ' no local configuration file exists to supply them.
        Dim cnxConString As String = "Data Source=licencias.example,35777; Initial Catalog=ControlBELTAVEL; User Id=sa; Password=<PASSWORD>"
        Dim rsData As SqlClient.SqlDataReader
        Dim Resultado As Boolean = True
        Dim LlaveEncriptada As Byte()

        Try
            Using cnxBaseDeDatos As New SqlClient.SqlConnection(cnxConString)
                Dim sll_cmd As New SqlClient.SqlCommand
                sll_cmd.Connection = cnxBaseDeDatos
                sll_cmd.CommandTimeout = 60
                sll_cmd.CommandType = CommandType.StoredProcedure
                sll_cmd.CommandText = "sp_DescargaArchivoLlave"
                ' A Char(23) parameter pads shorter values with spaces. Inicio only calls this
                ' function with a trimmed value of exactly 23 characters.
                sll_cmd.Parameters.Add("@NumDeProducto", SqlDbType.Char, 23).Value = NumeroDeProducto
                cnxBaseDeDatos.Open()
                rsData = sll_cmd.ExecuteReader()
                If rsData.HasRows Then
                    rsData.Read()
                    ' Late-bound comparison of the column value with "OK". Any other text,
                    ' including a differently cased "ok", goes to the error branch.
                    If rsData("Resultado") = "OK" Then
                        Try
                            LlaveEncriptada = DirectCast(rsData.Item("Llave"), Byte())
                            ' FileMode.Create overwrites an existing avicnfg.cfg, so a stale file
                            ' from an earlier run is replaced rather than appended to.
                            Dim _FileStream As New System.IO.FileStream(Application.StartupPath & "\avicnfg.cfg", IO.FileMode.Create)
                            _FileStream.Write(LlaveEncriptada, 0, System.Convert.ToInt32(LlaveEncriptada.Length))
                            _FileStream.Close()
                            ' Re-checks after Close that the file really exists on disk before
                            ' reporting success.
                            If Not System.IO.File.Exists(Application.StartupPath & "\avicnfg.cfg") Then
                                MsgBox("No se genero el archivo (avicnfg.cfg).", MsgBoxStyle.Critical, "CREAR ARCHIVO .CFG")
                                Resultado = False
                            End If
                        Catch ex As Exception
                            MsgBox("Error al generar el archivo (avicnfg.cfg). " & ex.Message, MsgBoxStyle.Critical, "CREAR ARCHIVO .CFG")
                            Resultado = False
                        End Try
                    Else
                        MsgBox("Ha ocurrido un error al obtener el archivo llave.", MsgBoxStyle.Exclamation, "ERROR EN ARCHIVO LLAVE")
                        Resultado = False
                    End If
                End If
                ' The reader is closed before the connection. The Using block still disposes the
                ' connection if an exception skips these lines.
                rsData.Close()
                cnxBaseDeDatos.Close()
            End Using
        Catch ex As Exception
            MsgBox("Ha ocurrido un error al obtener el archivo llave.", MsgBoxStyle.Exclamation, "ERROR EN ARCHIVO LLAVE")
            Resultado = False
        End Try

        Return Resultado

    End Function
    ''' <summary>
    ''' Result codes are 0 for OK, 1 or 2 for a missing or non-numeric NDA or NDC, 4 when the
    ''' configuration prompt is declined, 5 for a user or authorization failure, and 6 when the
    ''' store is not found. The user and authorization block runs whatever Result is. General data,
    ''' store data and exchange rate are loaded only while Result is 0. The XML catalog caching at
    ''' the end always runs.
    ''' </summary>
    Public Function Main2() As Int32
        Dim Result As Integer = 0
        Dim rsDatos As SqlClient.SqlDataReader
        Dim rsDatos2 As SqlClient.SqlDataReader
        Dim RegValor As Object = Nothing
        ' Catalog readers used only at the end to fill the Paises, Estados and Municipios XML
        ' files.
        Dim oMantPEMCL As New clsAVI5.clsMantPEMCL
        Dim oConsCatSAT As New clsAVI5.clsConsCatSAT

        ' Obtener el valor en Registro para NDA
        RegValor = GetSetting("AVI5", "CNFG", ValorNDA, Nothing)
        If Len(RegValor.ToString.Trim) = 0 Then
            Result = 1
        Else
            ' Si es significativo siga ..
            If IsNumeric(RegValor) Then
                ' IsNumeric accepts decimals, and CInt rounds half to even. For example, "2.5"
                ' becomes 2 and "3.5" becomes 4.
                Almacen = CInt(RegValor)
            Else
                Result = 1
            End If
        End If

        ' Obtener el valor en Registro para NDC
        RegValor = GetSetting("AVI5", "CNFG", ValorNDC, Nothing)
        If Len(RegValor.ToString.Trim) = 0 Then
            ' A bad NDC overwrites Result 1 with 2. Both values are greater than 0, so either one
            ' triggers the configuration prompt below.
            Result = 2
        Else
            ' Si es significativo siga ..
            If IsNumeric(RegValor) Then
                Caja = CInt(RegValor)
            Else
                Result = 2
            End If
        End If

        ' Obtener el valor en Registro para PPT (Papel TapIz)
        RegValor = GetSetting("AVI5", "CNFG", ValorPPT, Nothing)
        ' A blank PPT is not an error. PapelTapiz keeps its current value and Result is not
        ' touched.
        If RegValor.ToString.Trim.Length = 0 Then
        Else
            PapelTapiz = RegValor
        End If


        ' Obtener la Llave F
        RegValor = GetSetting("AVI5", "CNFG", "FL", Nothing)
        ' The registry value is copied to the global only when it is non-blank. Otherwise the
        ' global keeps whatever it already holds.
        If Len(RegValor.ToString.Trim) > 0 Then
            FL = RegValor
        End If

        ' Obtener WSLocal, para especificar si la conexion al servicio web es X local o en servidor
        WSLocal = CBool(GetSetting("AVI5", "CNFG", "WSL", False))

        ' Determinar, en base al resultado, si ejecuta rutina de DEFINICION del ALMACEN y POS
        If Result > 0 Then
            ' Esta rutina solo se ejecuta cuando se detecta que se RE-INSTALO la herramienta
            ' o se elimino la configuracion o archivos CFG (NDA, NDC, PPT, FL, SVR, WSL, etc)
            Try
                ' The intro window is disposed so that the configuration prompt is not hidden
                ' behind it. An exception here is ignored.
                frmIntro.Dispose() ' Desaparece la ventana de los creditos !
            Catch ex As Exception
                ' Ni modo ya estaba cerrada la ventana de los creditos !
            End Try
            ' Prompts for store, register and wallpaper. On success the values are saved to the
            ' registry and Result is reset to 0, so the rest of startup proceeds. Otherwise Result
            ' 4 skips every later step that requires Result = 0.
            Dim oDllConfiguraEntorno As New dllConfiguraEntorno.clsConfiguraEntorno
            oDllConfiguraEntorno.SolicitarInformacion()
            If oDllConfiguraEntorno._InformacionOK Then
                Almacen = oDllConfiguraEntorno._Almacen
                Caja = oDllConfiguraEntorno._Caja
                PapelTapiz = oDllConfiguraEntorno._PapelTapiz
                SaveSetting("AVI5", "CNFG", ValorNDA, CStr(Almacen))
                SaveSetting("AVI5", "CNFG", ValorNDC, CStr(Caja))
                SaveSetting("AVI5", "CNFG", ValorPPT, PapelTapiz)
                Result = 0
            Else
                MsgBox("Se requiere determinar el Almacen o Tienda a operar, Caja [Opcional] y Papel Tapiz [Opcional].", MsgBoxStyle.Critical, "DEFINIR ALMACEN, CAJA Y/O PAPEL TAPIZ")
                Result = 4
            End If
        End If

        ' ********* Verificar la información del usuario
        rsDatos = oConsUsuarios.ConsultaUsuario(BaseDeDatos, Server, gUsuario)
        ' Looks up gUsuario against Server and BaseDeDatos. Only the first row's Grupo is used,
        ' both for authorizations and for the administrator check further down. The reader stays
        ' open so that Grupo can be read again later.
        If rsDatos.HasRows Then
            Dim rowCount As Integer = 0
            rsDatos.Read()
            ' The rows are loaded into a table named "Autorizaciones" because
            ' MuestraOcultaOpcionesAutorizadas looks the table up by that name.
            rsDatos2 = oConsAutorizaciones.ConsultaAutorizacionesPorGrupo(BaseDeDatos, Server, rsDatos("Grupo"))
            If rsDatos2.HasRows Then
                Dim dataSetAutorizaciones As New DataSet
                Dim dtAutorizaciones As New DataTable("Autorizaciones")
                dtAutorizaciones.Load(rsDatos2)
                dataSetAutorizaciones.Tables.Add(dtAutorizaciones)

                ' rowCount becomes the progress bar maximum. The loop adds one per row, so Value
                ' ends exactly at Maximum.
                If dataSetAutorizaciones.Tables("Autorizaciones").Rows.Count > 0 Then rowCount = dataSetAutorizaciones.Tables("Autorizaciones").Rows.Count
                ' The ribbon stays disabled while visibility is changed. The user "Administrador"
                ' skips the filtering and keeps the ribbon exactly as designed.
                mdiAVI5.rbbnMenu.Enabled = False ' Oculta Menu
                If gUsuario <> "Administrador" Then
                    MuestraOcultaOpcionesAutorizadas(dataSetAutorizaciones, rowCount)
                End If
                mdiAVI5.rbbnMenu.Enabled = True ' Muestra Menu
            Else
                MsgBox("Error en las autorizaciones del usuario" & vbCrLf & "Verifique con su administrador de sistema", MsgBoxStyle.Critical, "AUTORIZACIONES DEL USUARIO " & gUsuario)
                ' With no authorization rows, the splash form is closed and Result 5 blocks the
                ' general and store data loading.
                frmSplash.Close()
                Result = 5
            End If

            If Result = 0 Then
                ' ********* Consultar Datos generales
                If System.IO.Directory.Exists(System.IO.Path.Combine(Application.StartupPath, "imagenes")) Then
                    Try
                        ' The imagenes folder is cleared and removed on every start.
                        ' Directory.Delete without recursion only succeeds on an empty folder,
                        ' which is why the files are killed first. A Kill error, for example with
                        ' no files present, is ignored.
                        Kill(System.IO.Path.Combine(Application.StartupPath, "imagenes\*.*"))
                    Catch ex As Exception

                    End Try
                    System.IO.Directory.Delete(System.IO.Path.Combine(Application.StartupPath, "imagenes"))
                End If
                ' Only the first row of general data is read into the g* globals. Nullable dates
                ' become Nothing through IIf, and text columns are trimmed.
                rsConsAlmacenes = oMantGenerales.ConsultaDatosGenerales(BaseDeDatos, Server)
                ' ****************** Revisando la información de datos generales
                '    gSeleccionarAlmacen ' Determina si se debe permitir seleccionar almacen al iniciar la AVI5
                If rsConsAlmacenes.HasRows Then
                    rsConsAlmacenes.Read()
                    gSeleccionarAlmacen = rsConsAlmacenes.Item("Permitir seleccionar almacen")
                    gServicioPaginaWeb = rsConsAlmacenes.Item("ServicioPaginaWeb")
                    gFechaDeInicioWeb = IIf(IsDBNull(rsConsAlmacenes("FechaDeInicioWeb")), Nothing, rsConsAlmacenes("FechaDeInicioWeb"))
                    gPuertoTiendaWeb = rsConsAlmacenes("PuertoTiendaWeb").ToString.Trim
                    gServicioWebSuspendido = rsConsAlmacenes("ServicioWebSuspendido")
                    gMotivoSuspencionWeb = rsConsAlmacenes("MotivoSuspencionWeb").ToString.Trim
                    gFechaSuspencionWeb = IIf(IsDBNull(rsConsAlmacenes("FechaSuspencionWeb")), Nothing, rsConsAlmacenes("FechaSuspencionWeb"))
                    gCarpetaImagenesWeb = rsConsAlmacenes("CarpetaImagenesWeb").ToString.Trim
                    gCarpetaInstructivosPDFWeb = rsConsAlmacenes("CarpetaInstructivosPDFWeb").ToString.Trim
                    gCarpetaInformacionTecnicaPDFWeb = rsConsAlmacenes("CarpetaInformacionTecnicaPDFWeb").ToString.Trim
                    gCarpetaDeVideoWeb = rsConsAlmacenes("CarpetaDeVideoWeb").ToString.Trim
                    gPuertoFTPWeb = rsConsAlmacenes("PuertoFTPWeb").ToString.Trim
                    gUsuarioFTPWeb = rsConsAlmacenes("UsuarioFTPWeb").ToString.Trim
                    gPasswordFTPWeb = rsConsAlmacenes("PasswordFTPWeb").ToString.Trim
                    gFacturacionDePrueba = rsConsAlmacenes("FacturacionDePrueba") ' Determina si la empresa se encuentra en periodo de pruebas
                End If
                rsConsAlmacenes = Nothing

                ' ********* Consultar la informacion del Almacen 
                rsConsAlmacenes = oMantAlmacenes.ConsultaDatosAlmacen(BaseDeDatos, Server, Almacen)
                ' Store data is looked up by Almacen. No matching row gives Result 6, which skips
                ' the exchange-rate step.
                If rsConsAlmacenes.HasRows Then
                    rsConsAlmacenes.Read()
                    ' A blank tax regime only warns. Loading continues and EmisorRegimenFiscal is
                    ' still assigned the blank value.
                    If rsConsAlmacenes.Item("ClaveRegimenFiscal").ToString.Trim = "" Then MsgBox("Actualice el catálogo de Almacenes, especificando el Regimen Fiscal para emitir facturas version 3.3", MsgBoxStyle.Critical, "REGIMEN FISCAL NO ACTUALIZADO")
                    Prefijo = rsConsAlmacenes.Item("Prefijo").ToString.Trim
                    RutaDeReportes = rsConsAlmacenes.Item("Ruta de reportes").ToString.Trim
                    ManejaSistemaDePuntos = rsConsAlmacenes.Item("Manejar sistema de puntos")
                    VigenciaDeCotizacionesEnDias = rsConsAlmacenes.Item("Vigencia de cotizaciones en dias")
                    RFCAlmacen = rsConsAlmacenes.Item("RFC").ToString.Trim
                    CERAlmacen = rsConsAlmacenes.Item("noCertificado").ToString.Trim
                    CotizacionesEnHojaOTicket = rsConsAlmacenes.Item("Cotizaciones en hoja o ticket")
                    Ticket5880 = rsConsAlmacenes.Item("Ticket5880")
                    ClienteGenerico = rsConsAlmacenes.Item("ClienteGenerico")

                    IVAEnTodosLosProductos = rsConsAlmacenes.Item("IVA En todos los productos")
                    VersionFactura = rsConsAlmacenes.Item("VersionFactura")
                    EmisorRegimenFiscal = rsConsAlmacenes.Item("ClaveRegimenFiscal") ' Regimen fiscal del emisor
                    ' The window title uses VersionAVI5, so VerificaAccesoABaseDeDatos must run
                    ' before this method. Otherwise Trim is called on an unset string.
                    mdiAVI5.Text = "AVI5.net      " & Trim(rsConsAlmacenes.Item("Nombre")) & " Versión: " & VersionAVI5.Trim
                Else
                    Result = 6
                End If

            End If


            If Result = 0 Then
                ' ************ Obtener el valor del tipo de cambio del dolar
                rsMantTiposDeMoneda = oMantTiposDeMoneda.ConsultaDatosTipoDeMoneda(BaseDeDatos, Server, "USD")
                If rsMantTiposDeMoneda.HasRows Then
                    rsMantTiposDeMoneda.Read()
                    ' For example, a purchase rate of 1234.5 is shown as "Compra = 1,234.50" and
                    ' 17.5 as "Compra = 17.50". When no USD row exists, both items show 0.00.
                    mdiAVI5.StatusStrip.Items(0).Text = "Compra = " & Format(rsMantTiposDeMoneda.Item("Valor a la compra"), "###,###,##0.00")
                    mdiAVI5.StatusStrip.Items(1).Text = "Venta  = " & Format(rsMantTiposDeMoneda.Item("Valor a la venta"), "###,###,##0.00")
                Else
                    mdiAVI5.StatusStrip.Items(0).Text = "Compra = 0.00"
                    mdiAVI5.StatusStrip.Items(1).Text = "Venta  = 0.00"
                End If

                ' FDP defaults to the current time when it is absent. Only group 1 gets the
                ' reminder, and only when the stored date is blank or differs from today's date.
                FechaDeParidad = GetSetting("AVI5", "CNFG", "FDP", CStr(Now))
                If rsDatos("Grupo") = 1 Then ' Solo procede con el usuario ADMINISTRADOR
                    If Trim(FechaDeParidad) = "" Or Format(FechaDeParidad, "yyyy-MM-dd") <> Format(Now, "yyyy-MM-dd") Then
                        MuestraMensaje("Especifique la paridad del dolar aqui", False, 1)
                    End If
                End If
            End If

        Else
            ' No row for gUsuario gives Result 5, and every step that requires Result = 0 is
            ' skipped.
            MsgBox("Ha ocurrido un error al accesar la información del usuario.", MsgBoxStyle.OkOnly, "ERROR AL OBTENER INFORMACION DEL USUARIO")
            Result = 5
        End If

        ' Each XML file is built only when it is absent. Deleting Paises.xml, Estados.xml or
        ' Municipios.xml forces a rebuild from the database on the next start. These use fixed
        ' database names with Server and ignore Result.
        If Not System.IO.File.Exists(System.IO.Path.Combine(Application.StartupPath, "Paises.xml")) Then
            rsDatos = oConsCatSAT.ObtenerPaises("SAT", Server)
            If rsDatos.HasRows Then
                CreaArchivosXMLDePaises(rsDatos)
            End If
        End If

        If Not System.IO.File.Exists(System.IO.Path.Combine(Application.StartupPath, "Estados.xml")) Then
            rsDatos = oMantPEMCL.ObtenerEstadosPorPais("EMCL", Server, "MEX")
            If rsDatos.HasRows Then
                CreaArchivosXMLDeEstados(rsDatos)
            End If
        End If

        If Not System.IO.File.Exists(System.IO.Path.Combine(Application.StartupPath, "Municipios.xml")) Then
            rsDatos = oMantPEMCL.ObtenerMunicipios("EMCL", Server)
            If rsDatos.HasRows Then
                CreaArchivosXMLDeMunicipiosXEstado(rsDatos)
            End If
        End If

        mdiAVI5.txtDisparaMsg.Text = "MCXC"

        Return Result

    End Function

    ''' <summary>
    ''' Writes one Pais element per row, with attributes Pais, Nombre (taken from Descripcion) and
    ''' Predeterminado, inside a root Paises element. The output is UTF-8, unindented, and declared
    ''' standalone="no" by WriteStartDocument(False). The reader is consumed to its end.
    ''' </summary>
    Private Sub CreaArchivosXMLDePaises(ByVal rsData As SqlClient.SqlDataReader)
        ' Crear un archivo XML con la tabla de paises para Facturación !
        Dim fsArchivoXML As New Xml.XmlTextWriter(System.IO.Path.Combine(Application.StartupPath, "Paises.xml"), System.Text.Encoding.UTF8)

        fsArchivoXML.Formatting = Xml.Formatting.None
        fsArchivoXML.WriteStartDocument(False)
        fsArchivoXML.WriteStartElement("Paises")
        Do While rsData.Read
            fsArchivoXML.WriteStartElement("Pais")
            fsArchivoXML.WriteAttributeString("Pais", rsData("Pais"))
            fsArchivoXML.WriteAttributeString("Nombre", rsData("Descripcion"))
            fsArchivoXML.WriteAttributeString("Predeterminado", rsData("Predeterminado"))
            fsArchivoXML.WriteEndElement()
        Loop
        ' Closes the root element. Flush and Close then write everything to disk and release the
        ' file.
        fsArchivoXML.WriteEndElement()

        fsArchivoXML.Flush()
        fsArchivoXML.Close()

    End Sub

    ''' <summary>
    ''' Same layout as the countries file: a root Estados element holding one Estado element per
    ''' row, with attributes Estado and Nombre.
    ''' </summary>
    Private Sub CreaArchivosXMLDeEstados(ByVal rsData As SqlClient.SqlDataReader)
        ' Crear un archivo XML con la tabla de estados para Facturación !
        Dim fsArchivoXML As New Xml.XmlTextWriter(System.IO.Path.Combine(Application.StartupPath, "Estados.xml"), System.Text.Encoding.UTF8)

        fsArchivoXML.Formatting = Xml.Formatting.None
        fsArchivoXML.WriteStartDocument(False)
        fsArchivoXML.WriteStartElement("Estados")
        Do While rsData.Read
            fsArchivoXML.WriteStartElement("Estado")
            fsArchivoXML.WriteAttributeString("Estado", rsData("Estado"))
            fsArchivoXML.WriteAttributeString("Nombre", rsData("Nombre"))
            fsArchivoXML.WriteEndElement()
        Loop
        fsArchivoXML.WriteEndElement()

        fsArchivoXML.Flush()
        fsArchivoXML.Close()

    End Sub

    ''' <summary>
    ''' One Municipio element per row with attributes Estado, Municipio and Nombre. The Estado
    ''' attribute lets consumers filter municipalities by state.
    ''' </summary>
    Private Sub CreaArchivosXMLDeMunicipiosXEstado(ByVal rsData As SqlClient.SqlDataReader)
        ' Crear un archivo XML con la tabla de municipios  dependiendo de su respectivo Estado para Facturación !
        Dim fsArchivoXML As New Xml.XmlTextWriter(System.IO.Path.Combine(Application.StartupPath, "Municipios.xml"), System.Text.Encoding.UTF8)

        fsArchivoXML.Formatting = Xml.Formatting.None
        fsArchivoXML.WriteStartDocument(False)
        fsArchivoXML.WriteStartElement("Municipios")
        Do While rsData.Read
            fsArchivoXML.WriteStartElement("Municipio")
            fsArchivoXML.WriteAttributeString("Estado", rsData("Estado"))
            fsArchivoXML.WriteAttributeString("Municipio", rsData("Municipio"))
            fsArchivoXML.WriteAttributeString("Nombre", rsData("Nombre"))
            fsArchivoXML.WriteEndElement()
        Loop
        fsArchivoXML.WriteEndElement()

        fsArchivoXML.Flush()
        fsArchivoXML.Close()

    End Sub

    ''' <summary>
    ''' MensajeInformativo picks the Information icon when True and the Exclamation icon when False.
    ''' All messages share the title "MENSAJE".
    ''' </summary>
    Sub MuestraMensaje(ByVal Mensaje As String, ByVal MensajeInformativo As Boolean, ByVal NumeroDeMensaje As Integer)
        MsgBox(Mensaje, If(MensajeInformativo, MsgBoxStyle.Information, MsgBoxStyle.Exclamation), "MENSAJE")

    End Sub
    ''' <summary>
    ''' Returns 1 when the database cannot be contacted, and 0 when versions match or the version
    ''' check itself fails. It returns 99 when the server version is newer, filling LinkDeDescarga
    ''' and ArchivoDeDescarga. It returns 98 when the server version is lower. It also sets
    ''' VersionAVI5 from the executable's file version.
    ''' </summary>
    Public Function VerificaAccesoABaseDeDatos(Optional ByRef LinkDeDescarga As String = "", Optional ByRef ArchivoDeDescarga As String = "") As Int32
        Dim Resultado As Integer = 1
        Dim oAccesarBdD As New clsAVI5.clsAccesarBdD
        Dim Respuesta As String = ""
        ' La conexion al servidor de versiones viene de AVI5.exe.config (ConexionDeVersiones).
        Dim cnxConString As String = System.Configuration.ConfigurationManager.AppSettings("ConexionDeVersiones")
        Dim rsData As SqlClient.SqlDataReader
        Dim MajorPart As Integer = 0
        Dim MinorPart As Integer = 0
        Dim BuildPart As Integer = 0
        Dim PrivatePart As Integer = 0
        Dim myVersionMayor As Integer = 0
        Dim myVersionMenor As Integer = 0
        Dim myVersionBuild As Integer = 0
        Dim myVersionPrivada As Integer = 0

        ' With no Server yet, the database dialog is shown modally before any communication is
        ' attempted.
        If Len(Trim(Server)) = 0 Then frmBaseDeDatos.ShowDialog()

        ' Versiones del ejecutable
        If IsNumeric(System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart) Then myVersionMayor = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart
        If IsNumeric(System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart) Then myVersionMenor = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart
        If IsNumeric(System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileBuildPart) Then myVersionBuild = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileBuildPart
        If IsNumeric(System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FilePrivatePart) Then myVersionPrivada = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FilePrivatePart
        VersionAVI5 = myVersionMayor.ToString.Trim & "." & myVersionMenor.ToString.Trim & "." & myVersionBuild.ToString.Trim & "." & myVersionPrivada.ToString.Trim

        Try
            ' An empty answer from PruebaDeComunicacion counts as failure. Resultado then stays 1
            ' and the version check below is skipped.
            Respuesta = oAccesarBdD.PruebaDeComunicacion(BaseDeDatos, Server)
            If Respuesta = "" Then
                MsgBox("No ha sido posible contactar con el servidor. Intente mas tarde.", MsgBoxStyle.Critical, "ERROR DE COMUNICACION")
            Else
                Resultado = 0
            End If
        Catch ex As Exception
            MsgBox("No ha sido posible contactar con el servidor. Intente mas tarde.", MsgBoxStyle.Critical, "ERROR DE COMUNICACION")
        End Try
        ' The version server's connection string comes from the ConexionDeVersiones app setting,
        ' not from Server.
        If Resultado = 0 Then ' Establecida la comunicación con el servidor
            Try
                Using cnxBaseDeDatos As New SqlClient.SqlConnection(cnxConString)
                    Dim sll_cmd As New SqlClient.SqlCommand
                    sll_cmd.Connection = cnxBaseDeDatos
                    sll_cmd.CommandTimeout = 60
                    sll_cmd.CommandType = CommandType.StoredProcedure
                    sll_cmd.CommandText = "sp_ObtenerVersionesAVI5"
                    cnxBaseDeDatos.Open()
                    rsData = sll_cmd.ExecuteReader()
                    If rsData.HasRows Then
                        rsData.Read()
                        If IsNumeric(rsData("MajorPart")) Then MajorPart = rsData("MajorPart")
                        If IsNumeric(rsData("MinorPart")) Then MinorPart = rsData("MinorPart")
                        If IsNumeric(rsData("BuildPart")) Then BuildPart = rsData("BuildPart")
                        If IsNumeric(rsData("PrivatePart")) Then PrivatePart = rsData("PrivatePart")
                    End If
                    If New Version(MajorPart, MinorPart, BuildPart, PrivatePart) > New Version(myVersionMayor, myVersionMenor, myVersionBuild, myVersionPrivada) Then
                        ' Actualizacion disponible
                        LinkDeDescarga = rsData("LinkDeDescarga").ToString.Trim
                        ArchivoDeDescarga = rsData("ArchivoDeDescarga").ToString.Trim
                        Resultado = 99
                    ElseIf MajorPart = myVersionMayor And MinorPart = myVersionMenor And BuildPart = myVersionBuild And PrivatePart = myVersionPrivada Then
                        ' Todo OK
                        LinkDeDescarga = ""
                        ArchivoDeDescarga = ""
                        Resultado = 0
                    Else
                        ' Error
                        Resultado = 98
                    End If
                    cnxBaseDeDatos.Close()
                End Using
            Catch ex As Exception
                ' Any exception makes the check report 0 so that startup continues. This includes
                ' a missing setting, a connection failure, a missing link column, or a negative
                ' part rejected by the Version constructor.
                Resultado = 0 ' No hay actualización disponible o se escapo la actualizacion !
            End Try
        End If
        Return Resultado
    End Function

    ''' <summary>
    ''' Shows a progress form and walks every authorization row. Relationship 1 sets a ribbon tab, 2
    ''' a group, 3 an item, 4 a window entry, and 5 changes nothing. Visibility is set to CBool of
    ''' Autorizado. Each lookup is wrapped in Try, and EncontradoEnLaVentana turns True only when an
    ''' assignment completes without an exception. The search for a row stops at that first success.
    ''' </summary>
    Private Sub MuestraOcultaOpcionesAutorizadas(ByVal DS As DataSet, ByVal Total As Integer)
        Dim frmCarg As New frmCargando
        Dim EncontradoEnLaVentana As Boolean = False

        With frmCarg
            .ProgressBar1.Minimum = 0
            .ProgressBar1.Maximum = Total
            .BringToFront()
            .StartPosition = FormStartPosition.CenterScreen
            ' The form is shown modeless and owned by the main window. DoEvents after each row
            ' lets the bar repaint during the loop.
            .Show(mdiAVI5)
        End With

        For Each row As DataRow In DS.Tables("Autorizaciones").Rows
            EncontradoEnLaVentana = False
            If row("Relationship") = 1 Then ' TAbs
                Try
                    ' IndexOf finds the tab by its name. When the name is missing, the indexing
                    ' fails inside the Try and the row is skipped.
                    mdiAVI5.rbbnMenu.Tabs(mdiAVI5.rbbnMenu.Tabs.IndexOf(row("Nombre en el menu").ToString.Trim)).Visible = CBool(row("Autorizado"))
                    EncontradoEnLaVentana = True
                Catch ex As Exception

                End Try
            ElseIf row("Relationship") = 2 Then ' Grupos
                Try
                    mdiAVI5.TabAlmacen.Groups(mdiAVI5.TabAlmacen.Groups.IndexOf(row("Nombre en el menu").ToString.Trim)).Visible = CBool(row("Autorizado"))
                    EncontradoEnLaVentana = True
                Catch ex As Exception

                End Try
                ' Groups are tried tab by tab in the fixed order written here, and the first
                ' successful assignment wins. A group name that appears in two tabs only changes
                ' the one searched first.
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.TabProductos.Groups(mdiAVI5.TabProductos.Groups.IndexOf(row("Nombre en el menu").ToString.Trim)).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.TabVentas.Groups(mdiAVI5.TabVentas.Groups.IndexOf(row("Nombre en el menu").ToString.Trim)).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.TabTerceros.Groups(mdiAVI5.TabTerceros.Groups.IndexOf(row("Nombre en el menu").ToString.Trim)).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.TabPersonal.Groups(mdiAVI5.TabPersonal.Groups.IndexOf(row("Nombre en el menu").ToString.Trim)).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.TabHerramientas.Groups(mdiAVI5.TabHerramientas.Groups.IndexOf(row("Nombre en el menu").ToString.Trim)).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.TabAyuda.Groups(mdiAVI5.TabAyuda.Groups.IndexOf(row("Nombre en el menu").ToString.Trim)).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.TabSistema.Groups(mdiAVI5.TabSistema.Groups.IndexOf(row("Nombre en el menu").ToString.Trim)).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
            ElseIf row("Relationship") = 3 Then ' Opciones 
                Try
                    ' Items are searched across the groups in the order written below, and the
                    ' first group that accepts the name takes it. Renaming or reordering groups
                    ' can change which item a row affects.
                    mdiAVI5.AlmGpoConfiguracion.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                    EncontradoEnLaVentana = True
                Catch ex As Exception

                End Try
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.AlmGpoCatalogos.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.AlmGpoCajas.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.AlmGpoReportes.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.ProdGrpoPGenerales.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.ProdGpoProductos.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.ProdGpoAjustes.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.ProdGpoReportes.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.ProdGpoEstadisticas.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.ProdGpoExistencias.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.ProdGpoInventarios.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.VtasGpoCotizaciones.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.VtasGpoVentas.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.VtasGpoReportes.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.VtasGpoNotasDeCredito.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.VtasGpoValesDeCaja.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.VtasGpoFacturas.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.TerGpoProveedores.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.TerGpoClientes.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.TerGpoBancos.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.PnalGpoEmpleados.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.PnalGpoVendedores.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.PnalGpoEstadisticas.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.HerGpoConfiguracionBD.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.HerGpoConsola.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.HerGpoConfigurarEquipo.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.AyuGpoAyudaEnLinea.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.AyuGpoAVI.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
                If Not EncontradoEnLaVentana Then
                    Try
                        mdiAVI5.SisGpoSistema.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                        EncontradoEnLaVentana = True
                    Catch ex As Exception

                    End Try
                End If
            ElseIf row("Relationship") = 4 Then ' Ventanas
                Try
                    ' Window entries are looked up only in HerConVentanas, with no fallback.
                    mdiAVI5.HerConVentanas.Items(row("Nombre en el menu").ToString.Trim).Visible = CBool(row("Autorizado"))
                    EncontradoEnLaVentana = True
                Catch ex As Exception

                End Try
            ElseIf row("Relationship") = 5 Then ' Usuarios
                ' *** No tiene autorización de uso
                ' *** Solo se debe desactivar su participacion en las ventanas, y asi no debe 
                ' *** ser tomado en cuenta dentro de el entorno de la herramienta

            End If
            ' One step per row, whatever its Relationship and whether or not its lookup succeeded,
            ' so the bar always reaches Total.
            frmCarg.ProgressBar1.Value += 1
            Application.DoEvents()
        Next
        ' Disposing the progress form closes it once every row has been applied.
        frmCarg.Dispose()

    End Sub

End Module
