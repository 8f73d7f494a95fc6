Imports clsProcGenerales

''' <summary>
''' Builds and checks a license configuration file, avicnfg.cfg, stored in the application folder.
''' On first run the file is missing, so CPDEI generates it and ends the program. CPDEI XORs a disk
''' identifier, a registry product number and two dates with each other. It then scatters the
''' results as hex cells in a random-offset 151x151 grid filled with random bytes, and writes one
''' cell per line. On later runs VD reads the grid back through DPKT and uses the header cells to
''' locate each packed row. QD then XOR-decodes every field with the current disk identifier and
''' returns a status code. All routines share module-level state (t_fpc, c_pi, ln_pkt, pi_pkt and
''' the *_e fields), so calls must run in the order VD and CPDEI use.
''' </summary>
Module mdlEncDec
    ''' <summary>
    ''' One reader and one writer are shared by every file routine, so an Abrir* call must precede
    ''' the matching read, write or Cerrar* call.
    ''' </summary>
    Private objStreamWriter As IO.StreamWriter
    Private objStreamReader As IO.StreamReader

    ''' <summary>
    ''' Returns VD's status code when the file exists. CPDEI ends the process, so that branch never
    ''' returns.
    ''' </summary>
    Public Function PPPVDOP() As Integer
        Dim vdErrDecrypt As Integer = 0

        If IO.File.Exists(Application.StartupPath & "\avicnfg.cfg") Then
            vdErrDecrypt = VD()
        Else
            CPDEI(Application.StartupPath & "\avicnfg.cfg")
        End If

        Return vdErrDecrypt
    End Function

    Public Sub OEIFDD()
        Dim CompletePath = Nothing
        Dim Win32Wrapper As New clsProcGenerales.clsWin32Wrapper

        ' Takes the first two characters of HOMEDRIVE, e.g. "C:", and appends "\" to form the
        ' drive root "C:\".
        CompletePath = Mid(Environ("HOMEDRIVE"), 1, 2) & "\"

        ' NoIdFD becomes the XOR key for every field, so CPDEI and VD must both call this before
        ' any encoding or decoding.
        NoIdFD = clsProcGenerales.clsWin32Wrapper.GetInformations(CompletePath)
    End Sub

    ''' <summary>
    ''' Loads the product number from HKLM into NoIdFS, converted by ConvierteCodigo.
    ''' </summary>
    Public Sub OEIFDP()
        Dim BasePath As String = "Software\BELTAVEL"
        Dim ValueName As String = "NDP"
        Dim value = Nothing
        Dim ValueFixed As String = ""
        Dim RegEmpty As Integer = 0

        ' NoIdFS stays DBNull when the registry value is absent.
        NoIdFS = DBNull.Value

        value = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & BasePath, ValueName, Nothing)

        If IsNothing(value) Then
            RegEmpty = 1
        Else
            ' A blank value skips conversion and leaves NoIdFS as an empty string.
            If Len(Trim(value)) <> 0 Then
                ValueFixed = ConvierteCodigo(value)
            End If

            NoIdFS = ValueFixed
        End If
    End Sub

    ''' <summary>
    ''' Maps letters to digits in three runs of nine (a-i, j-q with ñ, r-z each give 1..9) and maps
    ''' '-' to 0. Any other character is copied unchanged, so "ab-7" becomes "1207".
    ''' </summary>
    Public Function ConvierteCodigo(ByVal NumeroDeProducto As String) As String
        Dim i As Integer
        Dim Res = ""
        Dim Tmp = Nothing
        For i = 1 To Len(NumeroDeProducto.Trim())
            Select Case Mid(NumeroDeProducto.Trim, i, 1)
                Case "-"
                    Tmp = 0
                Case "a", "j", "r"
                    Tmp = 1
                Case "b", "k", "s"
                    Tmp = 2
                Case "c", "l", "t"
                    Tmp = 3
                Case "d", "m", "u"
                    Tmp = 4
                Case "e", "n", "v"
                    Tmp = 5
                Case "f", "ñ", "w"
                    Tmp = 6
                Case "g", "o", "x"
                    Tmp = 7
                Case "h", "p", "y"
                    Tmp = 8
                Case "i", "q", "z"
                    Tmp = 9
                Case Else
                    Tmp = Mid(NumeroDeProducto, i, 1)
            End Select
            ' Trim drops spaces, so a space in the input adds nothing to the result.
            Res = Trim(Res) & Trim(Tmp)
        Next i
        Return Res
    End Function

    ''' <summary>
    ''' Rnd is in [0,1), so 255 - 3*Rnd lies in (252,255], and Int yields 252 to 255.
    ''' </summary>
    Public Function NA() As Integer
        Randomize()

        Return Int(255 - 3 * Rnd())
    End Function

    ''' <summary>
    ''' Pads a one-character hex string to two digits, e.g. "A" becomes "0A", so every byte occupies
    ''' exactly two positions in a cell.
    ''' </summary>
    Public Function EF(ByVal Dato As String) As String
        If Len(Trim(Dato)) = 1 Then
            Return "0" & Trim(Dato)
        Else
            Return Dato
        End If
    End Function

    Public Function HexToDec(ByVal Dato) As Long
        On Error Resume Next

        ' The trailing "&" makes the literal a Long, so "FF" gives 255. Any error is suppressed
        ' and the function returns its default of 0.
        HexToDec = Val("&H" & Trim(Dato) & "&")

        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Reads every line and discards it. Read errors are swallowed and the reader is still closed.
    ''' </summary>
    Public Sub LeerArchivoDeTexto(ByVal Ruta As String)
        AbrirArchivoDeTextoDeLectura(Ruta)
        Try
            Dim Linea As String
            Linea = objStreamReader.ReadLine()
            Do While Linea IsNot Nothing
                Linea = objStreamReader.ReadLine()
            Loop
        Catch ex As Exception
        End Try
        CerrarArchivoDeTextoDeLectura()
    End Sub

    Public Sub AbrirArchivoDeTextoDeLectura(ByVal Ruta As String)
        objStreamReader = New IO.StreamReader(Ruta)
    End Sub

    Public Sub AbrirArchivoDeTextoDeEscritura(ByVal Ruta As String)
        objStreamWriter = New IO.StreamWriter(Ruta)
    End Sub

    Public Sub CerrarArchivoDeTextoDeLectura()
        objStreamReader.Close()
    End Sub

    Public Sub CerrarArchivoDeTextoDeEscritura()
        objStreamWriter.Close()
    End Sub

    Public Sub EMDA()
        MsgBox("Envie el archivo llamado avicnfg.cfg el cual se encuentra" & vbCrLf & _
               "ubicado en la siguiente ruta: c:\Archivos de programa\AVI 3\avicnfg.cfg" & vbCrLf & _
               "por correo a soporte@proveedor.example" & vbCrLf & _
               "o acuda a la siguiente dirección con el archivo mencionado:" & vbCrLf & _
               vbCrLf & _
               "Calle Ejemplo 100" & vbCrLf & _
               "Colonia Centro" & vbCrLf & _
               "Ciudad Ejemplo, Estado Ejemplo; México" & vbCrLf & _
               "C.P. 00000" & vbCrLf & _
               "Telefono: (00-00) 00-00-00-00.", MsgBoxStyle.Exclamation, "ARCHIVO GENERADO CORRECTAMENTE")
    End Sub

    ''' <summary>
    ''' Also returns 3 when QD finds the trial expired.
    ''' </summary>
    Public Function VD() As Integer
        'Esta función desempaquetará la información y la regresará a como estaba originalmente

        'Valores de Retorno
        '0 = No hubo problemas, se desempaquetó la info y la regresó a su estado original
        '1 = Se detectó que la copia no es original
        '2 = Se detectó corrupción en la información
        'En caso de detectarse cualquiera de los errores anteriores. El programa terminará o se cerrará automáticamente

        Dim vdErrDecrypt As Integer = 0

        ' The disk identifier must be loaded first because QD uses it as the decoding key.
        OEIFDD()
        DPKT(Application.StartupPath & "\avicnfg.cfg")
        ' EEP sets c_pi and the field lengths that every later unpacking step depends on, so it
        ' must follow DPKT and precede the rest.
        EEP()
        EPU()
        EPD()
        EPD2()
        EPD3()
        DesempaquetaSRV()
        DesempaquetaINS()
        DesempaquetaPTO()
        DesempaquetaBDD()
        DesempaquetaTDA()
        DesempaquetaFL()
        ' Runs only after every *_e field has been filled by the steps above.
        vdErrDecrypt = QD()

        Return vdErrDecrypt
    End Function

    ''' <summary>
    ''' Rebuilds the grid from the file in the row-major order GPKT wrote it. Each line becomes a
    ''' cell prefixed with "&amp;H00", so Mid(cell,5,2), (7,2) and (9,2) give its three bytes.
    ''' </summary>
    Public Sub DPKT(ByVal Ruta As String)
        ReDim t_fpc(150, 150)
        Dim renglon As Integer = 0
        Dim columna As Integer = 0
        Dim linea As String
        Dim pedazo As String

        AbrirArchivoDeTextoDeLectura(Ruta)

        Try
            linea = objStreamReader.ReadLine()
            Do While linea IsNot Nothing
                pedazo = "&H00" & Trim(linea)
                t_fpc(renglon, columna) = pedazo
                columna = columna + 1
                ' Wrapping after column 150 gives 151 cells per row, matching GPKT's loop. A file
                ' longer than 151 rows overruns the array, and the swallowed exception simply
                ' stops reading.
                If columna > 150 Then
                    renglon = renglon + 1
                    columna = 0
                End If
                linea = objStreamReader.ReadLine
            Loop
        Catch ex As Exception
        End Try

        CerrarArchivoDeTextoDeLectura()
    End Sub

    ''' <summary>
    ''' Reads header values from corner cells. Corners use the first-dimension bound (150) for both
    ''' indexes; for example, a byte "14" yields c_pi = 20.
    ''' </summary>
    Public Sub EEP()
        c_pi = HexToDec(Mid(t_fpc(0, 0), 5, 2))
        lSRV = HexToDec(Mid(t_fpc(0, 0), 7, 2))
        lINS = HexToDec(Mid(t_fpc(0, 0), 9, 2))
        lPTO = HexToDec(Mid(t_fpc(0, UBound(t_fpc)), 5, 2))
        lBDD = HexToDec(Mid(t_fpc(0, UBound(t_fpc)), 7, 2))
        lTDA = HexToDec(Mid(t_fpc(UBound(t_fpc), 0), 5, 2))
        lFL = HexToDec(Mid(t_fpc(UBound(t_fpc), 0), 7, 2))
    End Sub

    ''' <summary>
    ''' Rebuilds the encoded disk identifier from row c_pi, which starts with a marker cell at
    ''' column c_pi and holds data from column c_pi+1 onward.
    ''' </summary>
    Private Sub EPU()
        Dim i As Integer
        Dim Pedazo1 As Object = DBNull.Value

        ' The length comes from the third byte of corner cell (0,150).
        ln_pkt = HexToDec(Mid(t_fpc(0, UBound(t_fpc)), 9, 2))

        For i = c_pi To c_pi + ln_pkt
            If i > c_pi Then
                Pedazo1 = Pedazo1 & Chr(HexToDec(Mid(t_fpc(c_pi, i), 5, 2)))
            ElseIf i = c_pi Then
                Pedazo1 = Chr(HexToDec(Mid(t_fpc(c_pi, i), 5, 2)))
                ' A marker that decodes to "*" shows the EMDA message and terminates the program;
                ' otherwise the marker is dropped and only the data characters are kept.
                If Pedazo1 = Chr(Asc("*")) Then

                    EMDA()

                    End
                Else
                    Pedazo1 = DBNull.Value
                End If
            End If
        Next i

        NoIdFD_e = Pedazo1
    End Sub

    ''' <summary>
    ''' Rebuilds the encoded product number from row c_pi+1, using the length in the third byte of
    ''' cell (150,0).
    ''' </summary>
    Private Sub EPD()
        Dim i As Integer
        Dim Pedazo1 As Object = DBNull.Value

        pi_pkt = c_pi + 1
        ln_pkt = HexToDec(Mid(t_fpc(UBound(t_fpc), 0), 9, 2))

        ' Starts at c_pi+1, so the marker column is skipped and each pass takes the first branch.
        For i = pi_pkt To c_pi + ln_pkt
            If i > c_pi Then
                Pedazo1 = Pedazo1 & Chr(HexToDec(Mid(t_fpc(pi_pkt, i), 5, 2)))
            ElseIf i = c_pi Then
                Pedazo1 = Chr(HexToDec(Mid(t_fpc(c_pi, i), 5, 2)))
                If Pedazo1 = Chr(Asc("*")) Then

                    EMDA()

                    End
                Else
                    Pedazo1 = DBNull.Value
                End If
            End If
        Next i

        NoIdFS_e = Pedazo1
    End Sub

    ''' <summary>
    ''' Reads eight characters because the registration date was packed as yyyyMMdd.
    ''' </summary>
    Private Sub EPD2()
        Dim i As Integer
        Dim Pedazo1 As Object = DBNull.Value

        pi_pkt = c_pi + 2
        ln_pkt = 8

        For i = 1 To ln_pkt
            ' Reads columns c_pi+1 to c_pi+8 of row c_pi+2.
            Pedazo1 = Pedazo1 & Chr(HexToDec(Mid(t_fpc(pi_pkt, c_pi + i), 5, 2)))
        Next i

        FRdS_e = Pedazo1
    End Sub

    ''' <summary>
    ''' Same layout as EPD2, one row lower, for the packed sale date.
    ''' </summary>
    Private Sub EPD3()
        Dim i As Integer
        Dim Pedazo1 As Object = DBNull.Value

        pi_pkt = c_pi + 3
        ln_pkt = 8

        For i = 1 To ln_pkt
            Pedazo1 = Pedazo1 & Chr(HexToDec(Mid(t_fpc(pi_pkt, c_pi + i), 5, 2)))
        Next i

        CDdVS_e = Pedazo1
    End Sub

    ''' <summary>
    ''' Each Desempaqueta* routine reads the row at a fixed offset from c_pi (4 to 9) and a length
    ''' taken from EEP.
    ''' </summary>
    Private Sub DesempaquetaSRV()
        Dim i As Integer
        Dim Pedazo1 As Object = DBNull.Value

        pi_pkt = c_pi + 4

        ' Columns run to c_pi+lSRV, so the length must not exceed 150 - c_pi or the index leaves
        ' the grid.
        For i = 1 To lSRV
            Pedazo1 = Pedazo1 & Chr(HexToDec(Mid(t_fpc(pi_pkt, c_pi + i), 5, 2)))
        Next i

        SRV_e = Pedazo1
    End Sub

    Private Sub DesempaquetaINS()
        Dim i As Integer
        Dim Pedazo1 As Object = DBNull.Value

        pi_pkt = c_pi + 5

        For i = 1 To lINS
            Pedazo1 = Pedazo1 & Chr(HexToDec(Mid(t_fpc(pi_pkt, c_pi + i), 5, 2)))
        Next i

        INS_e = Pedazo1
    End Sub

    Private Sub DesempaquetaPTO()
        Dim i As Integer
        Dim Pedazo1 As Object = DBNull.Value

        pi_pkt = c_pi + 6

        For i = 1 To lPTO
            Pedazo1 = Pedazo1 & Chr(HexToDec(Mid(t_fpc(pi_pkt, c_pi + i), 5, 2)))
        Next i

        PTO_e = Pedazo1
    End Sub

    Private Sub DesempaquetaBDD()
        Dim i As Integer
        Dim Pedazo1 As Object = DBNull.Value

        pi_pkt = c_pi + 7

        For i = 1 To lBDD
            Pedazo1 = Pedazo1 & Chr(HexToDec(Mid(t_fpc(pi_pkt, c_pi + i), 5, 2)))
        Next i

        BDD_e = Pedazo1
    End Sub

    Private Sub DesempaquetaTDA()
        Dim i As Integer
        Dim Pedazo1 As Object = DBNull.Value

        pi_pkt = c_pi + 8

        For i = 1 To lTDA
            Pedazo1 = Pedazo1 & Chr(HexToDec(Mid(t_fpc(pi_pkt, c_pi + i), 5, 2)))
        Next i

        TDA_e = Pedazo1
    End Sub

    Private Sub DesempaquetaFL()
        Dim i As Integer
        Dim Pedazo1 As Object = DBNull.Value

        pi_pkt = c_pi + 9

        For i = 1 To lFL
            Pedazo1 = Pedazo1 & Chr(HexToDec(Mid(t_fpc(pi_pkt, c_pi + i), 5, 2)))
        Next i

        FL_e = Pedazo1
    End Sub

    Public Function QD() As Integer
        Dim Todo_Ahi As Boolean = True
        Dim vdErrDecrypt As Integer = 0
        Dim DatoE As String = ""
        Dim Dato As String = ""
        Dim F_NumC As Date = CDate("31/12/1899")
        Dim F_fv As Date = CDate("31/12/1899")
        Dim F_vsist As Date = CDate("31/12/1899")
        Dim Dias_Rest As Object = DBNull.Value

        'VALIDACION DEL NUMERO DEL PRODUCTO
        Try
            ' ADFZ stored NoIdFS XOR NoIdFD here, so XOR with the same disk identifier restores
            ' the product number.
            DatoE = NoIdFS_e
            Dato = NoIdFD
            DFZ(DatoE, Dato)
            NoIdFS = DatoE
            NDP = DatoE
        Catch ex As Exception
            MsgBox("Se detecto corrupcion en el archivo de configuracion. DPKT-NDP." & " [" & ex.Message & "]")
            vdErrDecrypt = 2
            Todo_Ahi = False
        End Try
        '<<<Fin>>>
        'VALIDACION DEL NO. IDENTIFICADOR DEL DISCO DURO
        If Todo_Ahi = True Then
            Try
                DatoE = NoIdFD_e
                ' Decodes the stored disk identifier with the recovered product number; a
                ' different disk yields a mismatch in the comparison below.
                Dato = NoIdFS
                DFZ(DatoE, Dato)

                If NoIdFD.ToString.Trim <> DatoE.ToString.Trim Then
                    MsgBox("El registro de producto original no se ha encontrado" & vbCrLf & _
                           "o esta intentando utilizar una copia pirata, lo cual" & vbCrLf & _
                           "es un delito que esta sancionado por la Ley Federal del" & vbCrLf & _
                           "derecho de autor." & vbCrLf & _
                           vbCrLf & _
                           "Si tiene alguna duda o comentario envia un correo a ventas@proveedor.example" & vbCrLf & _
                           "o visite nuestra página: www.proveedor.example. " & vbCrLf & _
                           "[123456-" & NoIdFD.ToString.Trim & "-543210]" & "[748159-" & DatoE.ToString.Trim & "-326159]", MsgBoxStyle.Critical, "PRODUCTO ORIGINAL NO ENCONTRADO")
                    ' End terminates the process, so code 1 never reaches a caller.
                    Todo_Ahi = False
                    vdErrDecrypt = 1
                    End
                End If
            Catch ex As Exception
                MsgBox("Se detecto corrupcion en el archivo de configuracion. DPKT-DD." & " [" & ex.Message & "]")
                vdErrDecrypt = 2
                Todo_Ahi = False
            End Try
        End If
        '<<<Fin>>>
        'VALIDACION DE LA FECHA DE REGISTRO EN LA PC
        If Todo_Ahi = True Then
            Try
                DatoE = FRdS_e
                Dato = NoIdFD
                DFZ(DatoE, Dato)
                ' Converts yyyyMMdd into yyyy/MM/dd so CDate can parse it; "20240115" becomes
                ' "2024/01/15".
                F_NumC = CDate(Mid(DatoE, 1, 4) & "/" & Mid(DatoE, 5, 2) & "/" & Mid(DatoE, 7, 2))
            Catch ex As Exception
                MsgBox("Se detecto corrupcion en el archivo de configuracion. DPKT-FR." & " [" & ex.Message & "]")
                vdErrDecrypt = 2
                Todo_Ahi = False
            End Try
        End If
        '<<<Fin>>>
        'VALIDACION DE LA FECHA DE LA  FECHA DE VENTA SISTEMA
        If Todo_Ahi = True Then
            Try
                DatoE = CDdVS_e
                Dato = NoIdFD
                DFZ(DatoE, Dato)
                F_fv = CDate(Mid(DatoE, 1, 4) & "/" & Mid(DatoE, 5, 2) & "/" & Mid(DatoE, 7, 2))
            Catch ex As Exception
                MsgBox("Se detecto corrupcion en el archivo de configuracion. DPKT-FV." & " [" & ex.Message & "]")
                vdErrDecrypt = 2
                Todo_Ahi = False
            End Try
        End If
        '<<<Fin>>>
        'VALIDACION DEL SERVIDOR DE DATOS
        If Todo_Ahi = True Then
            Try
                DatoE = SRV_e
                Dato = NoIdFD
                DFZ(DatoE, Dato)
                SRV = DatoE
            Catch ex As Exception
                MsgBox("Se detecto corrupcion en el archivo de configuracion. DPKT-SVR." & " [" & ex.Message & "]")
                vdErrDecrypt = 2
                Todo_Ahi = False
            End Try
        End If
        '<<<Fin>>>
        'VALIDACION DEL NOMBRE DE LA INSTANCIA
        If Todo_Ahi = True Then
            Try
                DatoE = INS_e
                Dato = NoIdFD
                DFZ(DatoE, Dato)
                INS = DatoE
            Catch ex As Exception
                MsgBox("Se detecto corrupcion en el archivo de configuracion. DPKT-INS." & " [" & ex.Message & "]")
                vdErrDecrypt = 2
                Todo_Ahi = False
            End Try
        End If
        '<<<Fin>>>
        'VALIDACION DEL PUERTO
        If Todo_Ahi = True Then
            Try
                DatoE = PTO_e
                Dato = NoIdFD
                DFZ(DatoE, Dato)
                PTO = DatoE
            Catch ex As Exception
                MsgBox("Se detecto corrupcion en el archivo de configuracion. DPKT-PTO." & " [" & ex.Message & "]")
                vdErrDecrypt = 2
                Todo_Ahi = False
            End Try
        End If
        '<<<Fin>>>
        'VALIDACION DE LA BASE DE DATOS
        If Todo_Ahi = True Then
            Try
                DatoE = BDD_e
                Dato = NoIdFD
                DFZ(DatoE, Dato)
                BDD = DatoE
            Catch ex As Exception
                MsgBox("Se detecto corrupcion en el archivo de configuracion. DPKT-BDD." & " [" & ex.Message & "]")
                vdErrDecrypt = 2
                Todo_Ahi = False
            End Try
        End If
        '<<<Fin>>>
        'VALIDACION DEL TITULO DE APLICACION
        If Todo_Ahi = True Then
            Try
                DatoE = TDA_e
                Dato = NoIdFD
                DFZ(DatoE, Dato)
                TDA = DatoE
            Catch ex As Exception
                MsgBox("Se detecto corrupcion en el archivo de configuracion. DPKT-BDD." & " [" & ex.Message & "]")
                vdErrDecrypt = 2
                Todo_Ahi = False
            End Try
        End If
        '<<<Fin>>>
        'VALIDACION DE LA FECHA DE VENCIMIENTO DEL PRODUCTO
        If Todo_Ahi = True Then
            Try
                DatoE = FL_e
                Dato = NoIdFD
                DFZ(DatoE, Dato)
                FL = DatoE
            Catch ex As Exception
                MsgBox("Se detecto corrupcion en el archivo de configuracion. DPKT-FL." & " [" & ex.Message & "]")
                vdErrDecrypt = 2
                Todo_Ahi = False
            End Try
        End If
        '<<<Fin>>>
        If Todo_Ahi = True Then
            ' Whole days from now until the sale date; a date ten days ahead gives 10.
            Dias_Rest = DateDiff(DateInterval.Day, Now, F_fv)
            mdiAVI5.LblMensaje.Visible = False
            ' Zero or negative means expired, giving code 3. From 1 to 30 the main form label
            ' shows the count; above 30 the label stays hidden.
            If Dias_Rest = 0 _
            Or Dias_Rest < 0 Then
                MsgBox("Su periodo de prueba ha terminado." & vbCrLf & _
                   "Solicite su licencia definitiva." & vbCrLf & _
                   vbCrLf & _
                   "Si tiene alguna duda o comentario envia un correo a ventas@proveedor.example" & vbCrLf & _
                   "o visite nuestra página: www.proveedor.example.", MsgBoxStyle.Critical, "PERIODO DE PRUEBA TERMINADO")
                vdErrDecrypt = 3
            ElseIf Dias_Rest <= 30 Then
                mdiAVI5.LblMensaje.Visible = True
                mdiAVI5.LblMensaje.Text = "Quedan [" & Dias_Rest & "] días para que su periodo de prueba termine."
            End If
        End If

        Return vdErrDecrypt
    End Function

    ''' <summary>
    ''' Generation path: picks a random offset, gathers the keys, encodes the fields, writes rows
    ''' c_pi to c_pi+3, and fills everything else with random bytes. It then saves the file and ends
    ''' the program.
    ''' </summary>
    Public Sub CPDEI(ByVal Ruta As String)
        ' Overwritten straight away by DEPAU.
        c_pi = 0
        '1. Definimos Posicion Inicial
        DEPAU()
        '2. Obtenemos la información de Hardware para encriptar y desencriptar
        OEIFDD()
        OEIFDP()
        '3. Ajuste a la Info / Tipos de Dato
        ADFZ()
        AEPDFZ(c_pi)
        AESDFZ(c_pi)
        AERDFZ(c_pi)
        AEVDFZ(c_pi)
        '4. Llenamos la matriz principal
        LLM()
        ' Rows c_pi+4 to c_pi+9 are not written here, so they hold only LLM's random filler.
        GPKT(Ruta)

        ' Tells the user to send the generated file to the vendor, then the program exits.
        EMDA()

        End
    End Sub

    ''' <summary>
    ''' Allocates the 151x151 grid and picks the data offset.
    ''' </summary>
    Public Sub DEPAU()
        ReDim t_fpc(150, 150)
        Randomize()
        Do
            ' Values 136 to 145 are rejected, so c_pi falls in 0..135 and row c_pi+9 stays at most
            ' 144.
            c_pi = Int(146 * Rnd())
        Loop Until c_pi <= 135
    End Sub

    ''' <summary>
    ''' XORs Arg1 in place with Arg2 repeated as a key, so applying it twice with the same key
    ''' restores the text. For example, 'A' (65) XOR '1' (49) gives 'p' (112), and 'p' XOR '1' gives
    ''' 'A' again.
    ''' </summary>
    Public Sub DFZ(ByRef Arg1 As String, ByRef Arg2 As String)
        Dim long_o_arg1 As Long = Len(Arg2)
        Dim pos_arg1 As Integer
        Dim Pos_Arg2 As Object

        For pos_arg1 = 1 To Len(Arg1)
            ' The -(x = 0) term adds the key length when the remainder is 0 (True is -1). With a
            ' 3-character key, positions 1..5 use key characters 1,2,3,1,2. An empty key makes Mod
            ' divide by zero and throw.
            Pos_Arg2 = Asc(Mid(Arg2, (pos_arg1 Mod long_o_arg1 + long_o_arg1 * -(pos_arg1 Mod long_o_arg1 = 0)), 1))
            Mid(Arg1, pos_arg1, 1) = Chr(Asc(Mid(Arg1, pos_arg1, 1)) Xor Pos_Arg2)
        Next pos_arg1
    End Sub

    ''' <summary>
    ''' Cross-encodes the two identifiers with each other and encodes both dates with the disk
    ''' identifier. The dates are yyyyMMdd, so each is eight characters long.
    ''' </summary>
    Public Sub ADFZ()
        Dim Arg1 As String = NoIdFD
        Dim Arg2 As String = NoIdFS

        DFZ(Arg1, Arg2)
        NoIdFD_e = Arg1

        Arg1 = NoIdFS
        Arg2 = NoIdFD
        DFZ(Arg1, Arg2)
        NoIdFS_e = Arg1

        ' Registration date and sale date are both set to today at generation.
        FRdS = Format(Now(), "yyyyMMdd")
        Arg1 = FRdS
        Arg2 = NoIdFD
        DFZ(Arg1, Arg2)
        FRdS_e = Arg1

        CDdVS = Format(Now(), "yyyyMMdd")
        Arg1 = CDdVS
        Arg2 = NoIdFD
        DFZ(Arg1, Arg2)
        CDdVS_e = Arg1
    End Sub

    ''' <summary>
    ''' Writes the encoded disk identifier into row c_pi: a "*" marker at column c_pi, then one
    ''' character per column. The parameter shadows the module-level c_pi.
    ''' </summary>
    Public Sub AEPDFZ(ByVal c_pi As Integer)
        Dim i_ple_dat As Integer
        Dim st_ini As String = ""
        Dim st_dat As String = ""

        Dim objbj As Object = DBNull.Value
        Dim objbj2 As Object = DBNull.Value

        For i_ple_dat = 0 To Len(NoIdFD_e)
            If i_ple_dat > 0 Then
                st_ini = "&H00"
                st_dat = EF(Hex(Asc(Mid(NoIdFD_e, i_ple_dat, 1))))

                objbj = CV()
                objbj2 = CV()

                ' Each cell holds "&H00", the character's two hex digits and two random bytes, and
                ' only the first byte is read back.
                t_fpc(c_pi, c_pi + i_ple_dat) = st_ini & st_dat & objbj & objbj2
            ElseIf i_ple_dat = 0 Then
                st_ini = "&H00"
                st_dat = EF(Hex(Asc("*")))

                objbj = CV()
                objbj2 = CV()

                t_fpc(c_pi, c_pi + i_ple_dat) = st_ini & st_dat & objbj & objbj2
            End If
        Next i_ple_dat
    End Sub

    ''' <summary>
    ''' Same layout as AEPDFZ for the encoded product number, in row c_pi+1.
    ''' </summary>
    Public Sub AESDFZ(ByVal c_pi As Integer)
        Dim i_ple_dat As Integer
        Dim st_ini As String = ""
        Dim st_dat As String = ""

        Dim objbj As Object = DBNull.Value
        Dim objbj2 As Object = DBNull.Value

        For i_ple_dat = 0 To Len(NoIdFS_e)
            If i_ple_dat > 0 Then
                st_ini = "&H00"
                st_dat = EF(Hex(Asc(Mid(NoIdFS_e, i_ple_dat, 1))))

                objbj = CV()
                objbj2 = CV()

                t_fpc(c_pi + 1, c_pi + i_ple_dat) = st_ini & st_dat & objbj & objbj2
            ElseIf i_ple_dat = 0 Then
                st_ini = "&H00"
                st_dat = EF(Hex(Asc("*")))

                objbj = CV()
                objbj2 = CV()

                t_fpc(c_pi + 1, c_pi + i_ple_dat) = st_ini & st_dat & objbj & objbj2
            End If
        Next i_ple_dat
    End Sub

    ''' <summary>
    ''' Same layout for the encoded registration date, in row c_pi+2.
    ''' </summary>
    Public Sub AERDFZ(ByVal c_pi As Integer)
        Dim i_ple_dat As Integer
        Dim st_ini As String = ""
        Dim st_dat As String = ""

        Dim objbj As Object = DBNull.Value
        Dim objbj2 As Object = DBNull.Value

        For i_ple_dat = 0 To Len(FRdS_e)
            If i_ple_dat > 0 Then
                st_ini = "&H00"
                st_dat = EF(Hex(Asc(Mid(FRdS_e, i_ple_dat, 1))))

                objbj = CV()
                objbj2 = CV()

                t_fpc(c_pi + 2, c_pi + i_ple_dat) = st_ini & st_dat & objbj & objbj2
            ElseIf i_ple_dat = 0 Then
                st_ini = "&H00"
                st_dat = EF(Hex(Asc("*")))

                objbj = CV()
                objbj2 = CV()

                t_fpc(c_pi + 2, c_pi + i_ple_dat) = st_ini & st_dat & objbj & objbj2
            End If
        Next i_ple_dat
    End Sub

    ''' <summary>
    ''' Same layout for the encoded sale date, in row c_pi+3.
    ''' </summary>
    Public Sub AEVDFZ(ByVal c_pi As Integer)
        Dim i_ple_dat As Integer
        Dim st_ini As String = ""
        Dim st_dat As String = ""

        Dim objbj As Object = DBNull.Value
        Dim objbj2 As Object = DBNull.Value

        For i_ple_dat = 0 To Len(CDdVS_e)
            If i_ple_dat > 0 Then
                st_ini = "&H00"
                st_dat = EF(Hex(Asc(Mid(CDdVS_e, i_ple_dat, 1))))

                objbj = CV()
                objbj2 = CV()

                t_fpc(c_pi + 3, c_pi + i_ple_dat) = st_ini & st_dat & objbj & objbj2
            ElseIf i_ple_dat = 0 Then
                st_ini = "&H00"
                st_dat = EF(Hex(Asc("*")))

                objbj = CV()
                objbj2 = CV()

                t_fpc(c_pi + 3, c_pi + i_ple_dat) = st_ini & st_dat & objbj & objbj2
            End If
        Next i_ple_dat
    End Sub

    Public Function CV() As Object
        Randomize()

        ' Returns a random byte in 0..254 as two hex digits.
        Return EF(Hex(Int(255 * Rnd())))
    End Function

    ''' <summary>
    ''' Writes the four corner header cells and then fills every still-empty cell with three random
    ''' bytes, leaving the packed rows untouched.
    ''' </summary>
    Public Sub LLM()
        Dim i As Integer
        Dim j As Integer
        Dim p2 As String = ""
        Dim p1 As String = ""
        Dim VI As Object = DBNull.Value
        Dim VVAL As Object = DBNull.Value

        ' Bytes two and three hold c_pi, which EEP reads back from bytes one and two.
        t_fpc(0, 0) = "&H00" & EF(Hex(c_pi)) & EF(Hex(c_pi)) & EF(Hex(NA()))
        t_fpc(0, UBound(t_fpc)) = "&H00" & EF(Hex(c_pi)) & EF(Hex(c_pi)) & EF(Hex(x1))
        t_fpc(UBound(t_fpc), 0) = "&H00" & EF(Hex(c_pi)) & EF(Hex(c_pi)) & EF(Hex(y1))
        t_fpc(UBound(t_fpc), UBound(t_fpc)) = "&H00" & EF(Hex(NA())) & EF(Hex(NA())) & EF(Hex(NA()))

        For i = 0 To UBound(t_fpc)
            For j = 0 To UBound(t_fpc)
                ' Checking for Nothing keeps the data rows written by the AE* routines intact.
                If IsNothing(t_fpc(i, j)) Then
                    p1 = CV()
                    VI = CV()
                    VVAL = CV()
                    t_fpc(i, j) = "&H00" & p1 & VI & VVAL
                Else
                End If
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Writes all 22801 cells row by row, one per line, in the order DPKT reads them.
    ''' </summary>
    Public Sub GPKT(ByVal Ruta As String)
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim m As Integer = 0

        AbrirArchivoDeTextoDeEscritura(Ruta)

        i = 0
        Do While i <= UBound(t_fpc)
            j = 0
            Do While j <= UBound(t_fpc)
                ' Drops the "&H00" prefix and writes the six hex digits; DPKT adds the prefix back
                ' on reading.
                ARDT(Mid$(t_fpc(i, j), 5, 6))
                j = j + 1
            Loop
            i = i + 1
        Loop

        CerrarArchivoDeTextoDeEscritura()
    End Sub

    ''' <summary>
    ''' Requires the writer opened by AbrirArchivoDeTextoDeEscritura.
    ''' </summary>
    Public Sub ARDT(ByVal Texto As String)
        With Registro1
            .rm_Descripcion = Trim(Texto)
        End With
        objStreamWriter.WriteLine(Registro1.rm_Descripcion)
    End Sub
End Module
