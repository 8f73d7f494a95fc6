' Shows the sale note for one operation in a Crystal Reports viewer. The caller sets the five
' write-only properties, which are held in private fields and start empty or zero.
' GenerarReporteNotaDeVenta copies those fields into the module globals SRV, BDD, ALM, CJA and
' OPE, builds the "Nota" table through clsDSTicket and binds it to the report file. The
' delivery-address button loads any stored address for the same keys into frmDomicilioDeEntrega,
' shows it modally, and then rebuilds the report.
Imports System.Drawing.Printing

Public Class frmNotaDeVenta

    ''' <summary>
    ''' The PFIJO prefix goes in front of this name, and the file is looked up in the startup
    ''' folder; with PFIJO "A" the path is StartupPath\ArptNota.rpt.
    ''' </summary>
    Private Const rptNota As String = "rptNota.rpt"
    Private oMantOpCaja As New clsAVI5.clsMantOpCaja()
    Private pSVR As String = ""
    Private pBDD As String = ""
    Private pALM As Integer = 0
    Private pCJA As Integer = 0
    Private pOPE As Long = 0

    Public WriteOnly Property Servidor() As String
        Set(value As String)
            pSVR = value
        End Set
    End Property
    Public WriteOnly Property BaseDeDatos() As String
        Set(value As String)
            pBDD = value
        End Set
    End Property
    Public WriteOnly Property Almacen() As Integer
        Set(value As Integer)
            pALM = value
        End Set
    End Property
    Public WriteOnly Property Caja() As Integer
        Set(value As Integer)
            pCJA = value
        End Set
    End Property
    Public WriteOnly Property Operacion() As Long
        Set(value As Long)
            pOPE = value
        End Set
    End Property

    Private Sub btnDomicilioDeEntrega_Click(sender As System.Object, e As System.EventArgs) Handles btnDomicilioDeEntrega.Click
        Dim drDom As SqlClient.SqlDataReader = Nothing
        Dim fDomi As New frmDomicilioDeEntrega

        With fDomi
            ' The boxes are cleared first so the dialog shows empty fields when no address row is
            ' found.
            .tbDomicilio.Text = ""
            .tbEntreCalles.Text = ""
            .tbColonia.Text = ""
            .tbMunicipio.Text = ""
            .tbEstado.Text = ""
            .tbReferencia.Text = ""
            .tbRecibe.Text = ""
            .tbObservaciones.Text = ""
            ' The dialog gets the same connection and operation keys as this form.
            .Servidor = pSVR : .BaseDeDatos = pBDD : .Almacen = pALM : .Caja = pCJA : .Operacion = pOPE
        End With

        drDom = oMantOpCaja.ObtenerDomicilioDeEntrega(pSVR, pBDD, pALM, pCJA, pOPE)
        ' Only the first returned row is used.
        If drDom.HasRows Then
            drDom.Read()
            With fDomi
                .tbDomicilio.Text = drDom("Domicilio").ToString.Trim
                .tbEntreCalles.Text = drDom("EntreCalles").ToString.Trim
                .tbColonia.Text = drDom("Colonia").ToString.Trim
                .tbMunicipio.Text = drDom("Municipio").ToString.Trim
                .tbEstado.Text = drDom("Estado").ToString.Trim
                .tbReferencia.Text = drDom("Referencia").ToString.Trim
                .tbRecibe.Text = drDom("Recibe").ToString.Trim
                .tbObservaciones.Text = drDom("Observaciones").ToString.Trim
            End With
        End If
        ' The reader is closed before the modal dialog opens, so it is not left open while the
        ' user edits.
        drDom.Close()
        fDomi.ShowDialog(Me)
        Enabled = True ' Con Mono, un dialogo que termina con Hide deja deshabilitada a su dueña.
        fDomi.Dispose()
        ' The note is rebuilt only after the dialog has closed.
        Call GenerarReporteNotaDeVenta()
    End Sub

    Public Sub GenerarReporteNotaDeVenta()
        Dim sArchivoOrigen As String = ""

        ' The dataset call below reads these globals back, so the properties must be set before
        ' this runs.
        SRV = pSVR
        BDD = pBDD
        ALM = pALM
        CJA = pCJA
        OPE = pOPE

        sArchivoOrigen = System.IO.Path.Combine(Application.StartupPath, PFIJO.Trim & rptNota)
        ' If the report file is missing, the user sees the message and nothing is loaded or shown.
        If Not System.IO.File.Exists(sArchivoOrigen) Then
            MsgBox("No se encuentra el archivo " & sArchivoOrigen & " necesario para generar el reporte.", MsgBoxStyle.Critical, "ARCHIVO NO ENCONTRADO")
            Exit Sub
        End If

        Dim DSet As DataSet
        Dim oDSTicket As New clsDSTicket
        DSet = oDSTicket.DSNota(ALM, CJA, OPE)
        Dim objRptNota As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        objRptNota.Load(sArchivoOrigen)
        ' The dataset must contain a table named "Nota"; the report is bound to that table only.
        objRptNota.SetDataSource(DSet.Tables("Nota"))
        CrystalReportViewer1.ReportSource = objRptNota
        CrystalReportViewer1.Show()
        CrystalReportViewer1.Visible = True
        ' When this is called from the button, the form is already visible and only the viewer is
        ' refreshed; a hidden form is opened modally.
        If Not Visible Then ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

    End Sub
End Class
