' Lets the user save or delete the delivery address attached to one cash-register operation. The
' caller sets the five write-only properties before showing the form, and those fields are passed
' to both the save and the delete call on the shared clsMantOpCaja instance. Saving first requires
' a non-blank address and colonia, then sends all eight fields. Both paths read a Resultado row to
' detect failure and end by hiding the form instead of closing it.
Imports System.Data.SqlClient
Imports clsAVI5

Public Class frmDomicilioDeEntrega

    ''' <summary>
    ''' One helper instance per form, used by both the save and the delete path.
    ''' </summary>
    Dim oMantOpCaja As New clsAVI5.clsMantOpCaja
    ''' <summary>
    ''' These keys keep their empty or zero defaults if the caller skips a property, because nothing
    ''' in this form checks that they were set.
    ''' </summary>
    Dim pSVR As String = ""
    Dim pBDD As String = ""
    Dim pALM As Integer = 0, pCJA As Integer = 0
    Dim pOPE As Long = 0

    Public WriteOnly Property Servidor() As String
        Set(ByVal Value As String)
            pSVR = Value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal Value As String)
            pBDD = Value
        End Set
    End Property

    Public WriteOnly Property Almacen() As Integer
        Set(ByVal Value As Integer)
            pALM = Value
        End Set
    End Property

    Public WriteOnly Property Caja() As Integer
        Set(ByVal Value As Integer)
            pCJA = Value
        End Set
    End Property

    Public WriteOnly Property Operacion() As Long
        Set(ByVal value As Long)
            pOPE = value
        End Set
    End Property

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        BorrarDomicilioDeEntrega()
    End Sub

    Private Sub btnRegistrar_Click(sender As Object, e As EventArgs) Handles btnRegistrar.Click
        Dim ValidacionOK As Boolean = True
        Dim MensajesError As Object = Nothing

        ' MensajesError is filled by reference and stays Nothing when validation passes.
        ValidacionOK = ValidarInformacion(MensajesError)

        If ValidacionOK Then
            RegistrarDomicilioDeEntrega()
        Else
            MsgBox(MensajesError, MsgBoxStyle.Exclamation, "SE HAN DETECTADO ERRORES")
        End If
    End Sub

    Private Function ValidarInformacion(ByRef MensajesDeError As Object) As Boolean
        'Revisar la información en los controles

        Dim TodoOK As Boolean = True
        ' Reset so that messages from an earlier call are not carried over.
        MensajesDeError = Nothing

        If tbDomicilio.Text.Trim.Length = 0 Then
            MensajesDeError = "Debe especificar el Domicilio de entrega. "
            TodoOK = False
        End If
        If tbColonia.Text.Trim.Length = 0 Then
            ' Concatenating onto Nothing yields just the new text, so when both fields are blank
            ' the user sees both sentences in a single message box.
            MensajesDeError = MensajesDeError & "Debe especificar la colonia de entrega. "
            TodoOK = False
        End If

        Return TodoOK
    End Function

    Private Sub RegistrarDomicilioDeEntrega()
        Dim drLeer As SqlDataReader = Nothing

        Dim pDomicilio As Object = Nothing
        Dim pEntreCalles As Object = Nothing
        Dim pColonia As Object = Nothing
        Dim pMunicipio As Object = Nothing
        Dim pEstado As Object = Nothing
        Dim pReferencia As Object = Nothing
        Dim pRecibe As Object = Nothing
        Dim pObservaciones As Object = Nothing

        ' Each field is trimmed, and a value that is blank after trimming becomes DBNull.Value, so
        ' the call receives DBNull rather than an empty string; validation already guarantees that
        ' domicilio and colonia are non-blank here.
        If tbDomicilio.Text.Trim.Length > 0 Then
            pDomicilio = tbDomicilio.Text.Trim
        Else
            pDomicilio = DBNull.Value
        End If
        If tbEntreCalles.Text.Trim.Length > 0 Then
            pEntreCalles = tbEntreCalles.Text.Trim
        Else
            pEntreCalles = DBNull.Value
        End If
        If tbColonia.Text.Trim.Length > 0 Then
            pColonia = tbColonia.Text.Trim
        Else
            pColonia = DBNull.Value
        End If
        If tbMunicipio.Text.Trim.Length > 0 Then
            pMunicipio = tbMunicipio.Text.Trim
        Else
            pMunicipio = DBNull.Value
        End If
        If tbEstado.Text.Trim.Length > 0 Then
            pEstado = tbEstado.Text.Trim
        Else
            pEstado = DBNull.Value
        End If
        If tbReferencia.Text.Trim.Length > 0 Then
            pReferencia = tbReferencia.Text.Trim
        Else
            pReferencia = DBNull.Value
        End If
        If tbRecibe.Text.Trim.Length > 0 Then
            pRecibe = tbRecibe.Text.Trim
        Else
            pRecibe = DBNull.Value
        End If
        If tbObservaciones.Text.Trim.Length > 0 Then
            pObservaciones = tbObservaciones.Text.Trim
        Else
            pObservaciones = DBNull.Value
        End If

        ' The returned reader is expected to expose a Resultado column.
        drLeer = oMantOpCaja.RegrabarDomicilioDeEntrega(pSVR, pBDD, pALM, pCJA, pOPE, pDomicilio, pEntreCalles, pColonia, pMunicipio, pEstado, pReferencia, pRecibe, pObservaciones)

        ' Only the first row is inspected; an empty result or any value other than "NOK" is
        ' treated as success without any message.
        If drLeer.HasRows Then
            drLeer.Read()

            If drLeer("Resultado") = "NOK" Then
                MsgBox("No se actualizó el domicilio de entrega. Notifique a su Administrador de sistemas.")
            End If
        End If
        ' The reader is closed before the form is hidden, on both the success and the failure
        ' message path.
        drLeer.Close()

        Me.Hide()
    End Sub

    Private Sub BorrarDomicilioDeEntrega()
        Dim drLeer As SqlDataReader = Nothing

        ' DefaultButton2 makes No the default answer, so pressing Enter does not delete the
        ' address.
        If MsgBox("Desea eliminar el domicilio de entrega de ésta nota?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ELIMINAR DOMICILIO DE ENTREGA") = MsgBoxResult.Yes Then
            drLeer = oMantOpCaja.BorrarDomicilioDeEntrega(pBDD, pSVR, pALM, pCJA, pOPE)

            If drLeer.HasRows Then
                drLeer.Read()

                If drLeer("Resultado") = "NOK" Then
                    MsgBox("No se eliminó el domicilio de entrega. Notifique a su Administrador de sistemas.")
                End If
            End If
            drLeer.Close()
        End If
        ' The form is hidden whether the user answered Yes or No.
        Me.Hide()
    End Sub
End Class
