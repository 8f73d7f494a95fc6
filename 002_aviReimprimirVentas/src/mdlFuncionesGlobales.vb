' Gathers a customer's credit standing and profile and hands them back through ByRef parameters. A
' balance query through clsMantCXC runs first to set the alert code and the total collected, and
' its reader is closed. A customer query through clsMantClientes then fills the name, price list,
' company, a multi-line info text, the credit limit and the available credit, which uses that
' total. The function returns True only when the customer row exists. Alerta is set whenever the
' balance row exists, even if the result is False.
Imports clsAVI5
Imports System.Drawing.Printing

Module mdlFuncionesGlobales

    ''' <summary>
    ''' These data-access objects are created once and shared by every call in the module.
    ''' </summary>
    Private oMantCXC As New clsAVI5.clsMantCXC
    Private oMantClientes As New clsAVI5.clsMantClientes
    Function BuscarInformacionDelCliente(ByVal BaseDeDatos As String, _
                                         ByVal Servidor As String, _
                                         ByVal Cliente As Integer, _
                                         ByVal ManejaSistemaDePuntos As Boolean, _
                                         ByRef LimiteDeCredito As Decimal, _
                                         ByRef Disponible As Decimal, _
                                         ByRef Alerta As String, _
                                         Optional ByRef Nombre As String = "", _
                                         Optional ByRef Lista As String = "", _
                                         Optional ByRef Empresa As String = "", _
                                         Optional ByRef Informacion As String = "", _
                                         Optional ByRef PuntosAcumulados As String = "", _
                                         Optional ByRef PuntosXVenta As String = "", _
                                         Optional ByRef PuntosXVenta1 As String = "") As Boolean
        Dim bResultado As Boolean = False
        Dim drClientes As SqlClient.SqlDataReader = Nothing
        Dim drSaldoCliente As SqlClient.SqlDataReader = Nothing
        ' This stays 0 when there is no balance row, so Disponible then equals the full credit
        ' limit.
        Dim dSaldoTotal As Decimal = 0

        '------------------------------------------------------------------------------
        '  1. Extraer el saldo del cliente
        drSaldoCliente = oMantCXC.SaldoEnCreditosPorCliente(BaseDeDatos, Servidor, Cliente)
        If drSaldoCliente.HasRows Then
            drSaldoCliente.Read()
            Dim dSaldo As Decimal = 0
            Dim dLimiteDeNotificacion As Decimal = 0
            Dim dLimiteDeNegacion As Decimal = 0
            '-------------------------------------------------------------
            '  Obtenemos los limites de adeudo
            '
            If IsNumeric(drSaldoCliente("Saldo")) Then
                dSaldo = drSaldoCliente("Saldo")
            End If
            If IsNumeric(drSaldoCliente("Limite para notificacion de adeudo")) Then dLimiteDeNotificacion = drSaldoCliente("Limite para notificacion de adeudo")
            If IsNumeric(drSaldoCliente("Limite para negacion de credito")) Then dLimiteDeNegacion = drSaldoCliente("Limite para negacion de credito")

            '--------------------------------------------------------------
            '   Calculo de la alerta
            Alerta = "W"
            ' "W" means no alert. The code is "R" plus the balance when the balance reaches the
            ' denial limit, otherwise "Y" plus the balance when it reaches the notification limit.
            ' For example, with a denial limit of 1000 and a notification limit of 500, a balance
            ' of 1500 gives "R1500", 700 gives "Y700" and 300 gives "W".
            If dSaldo > 0 Then
                If dLimiteDeNegacion > 0 Then
                    If dSaldo >= dLimiteDeNegacion Then
                        Alerta = "R" & dSaldo.ToString.Trim
                    End If
                End If
                ' The denial check runs first, so a red alert is never replaced by a yellow one.
                If Alerta = "W" Then
                    If dLimiteDeNotificacion > 0 Then
                        If dSaldo >= dLimiteDeNotificacion Then
                            Alerta = "Y" & dSaldo.ToString.Trim
                        End If
                    End If
                End If
            End If

            ' Available credit is computed from "Total Cobrado", not from "Saldo".
            dSaldoTotal = IIf(IsNumeric(drSaldoCliente("Total Cobrado")), drSaldoCliente("Total Cobrado"), 0)
        End If
        drSaldoCliente.Close()
        '
        '  localizamos la informacion del cliente para completar la asignacion de la venta
        '
        drClientes = oMantClientes.ConsultaDatosClientes(BaseDeDatos, Servidor, Cliente)
        If drClientes.HasRows Then
            drClientes.Read()
            Nombre = drClientes("Nombre").ToString.Trim  '- Variable de regreso
            Empresa = IIf(Len(drClientes("Empresa").ToString.Trim) > 0, drClientes("Empresa").ToString.Trim, "")
            ' An empty price list comes back as 0, which becomes "0" in the String parameter.
            Lista = IIf(Len(drClientes("Lista de precios asignada").ToString.Trim) = 0, _
                   0, drClientes("Lista de precios asignada"))   '- Variable de regreso
            ' The Disponible line uses the same subtraction as below; a limit of 5000 and a total
            ' of 1200 print as $3,800.00.
            Informacion = drClientes("Nombre").ToString.Trim & _
                          vbCrLf & "R.F.C.:     " & drClientes("RFC").ToString.Trim & _
                          vbCrLf & "Limite Cre: " & Format(drClientes("Limite de credito"), "$###,###,###,##0.00") & _
                          vbCrLf & "Disponible: " & Format(drClientes("Limite de credito") - dSaldoTotal, "$###,###,###,##0.00") & _
                          vbCrLf & "Domicilio:  " & drClientes("Calle").ToString.Trim & " " & _
                          drClientes("NoExterior").ToString.Trim & " " & _
                          drClientes("NoInterior").ToString.Trim & _
                          vbCrLf & "Colonia:    " & drClientes("NombreColonia").ToString.Trim & _
                          vbCrLf & "Localidad:  " & drClientes("NombreLocalidad").ToString.Trim & _
                          vbCrLf & "Referencia: " & drClientes("Referencia").ToString.Trim & _
                          vbCrLf & "Municipio:  " & drClientes("Municipio").ToString.Trim & _
                          vbCrLf & "Estado:     " & drClientes("Estado").ToString.Trim & _
                          vbCrLf & "País:       " & drClientes("Pais").ToString.Trim & " C.P.: " & drClientes("CodigoPostal").ToString.Trim & _
                          vbCrLf & "Telefono:   " & drClientes("Telefono").ToString.Trim & " Movil: " & drClientes("Movil").ToString.Trim & _
                          vbCrLf & "e-mail:     " & drClientes("e-mail1").ToString.Trim & _
                          vbCrLf & "e-mail:     " & drClientes("e-mail2").ToString.Trim & _
                          vbCrLf & "PUNTOS:     " & Format(drClientes("Puntos acumulados"), "###,###,###,##0.00") & _
                          vbCrLf & "Lista:      " & drClientes("Lista de precios asignada").ToString.Trim & _
                          vbCrLf & "EMPRESA:    " & IIf(Len(drClientes("Empresa").ToString.Trim) > 0, drClientes("Empresa").ToString.Trim, "") & _
                          " " & IIf(Len(drClientes("NombreEmpresa").ToString.Trim) > 0, drClientes("NombreEmpresa").ToString.Trim, "") '- Variable de regreso
            ' A zero limit gives 0 for both outputs instead of a negative value; a total of 300
            ' would otherwise give -300.
            If drClientes("Limite de credito") = 0 Then
                Disponible = 0
                LimiteDeCredito = 0
            Else
                LimiteDeCredito = drClientes("Limite de credito")
                Disponible = drClientes("Limite de credito") - dSaldoTotal
            End If
            ' With points on, only PuntosAcumulados is set and the two PuntosXVenta outputs keep
            ' the caller's values. With points off, all three become "0".
            If ManejaSistemaDePuntos Then
                PuntosAcumulados = drClientes("Puntos acumulados")
            Else
                PuntosAcumulados = 0
                PuntosXVenta = 0
                PuntosXVenta1 = 0
            End If
            bResultado = True
        Else
            bResultado = False
        End If
        ' The customer reader is closed whether or not a row was found.
        drClientes.Close()

        Return bResultado
    End Function

End Module
