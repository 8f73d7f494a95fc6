Namespace clsEstadoDeCuenta

    ' Estado de cuenta de un cliente: sus ventas a credito y sus abonos del periodo, cada uno con
    ' el saldo que deja. Se muestra al dar el cliente y Mostrar.
    Public Class ucEstadoDeCuenta
        Inherits clsProcGenerales.ucReporteBase

        Private ReadOnly txtCliente As New TextBox With {.Width = 80}
        Private ReadOnly dtpDesde As DateTimePicker = Calendario(Today.AddDays(1 - Today.Day))
        Private ReadOnly dtpHasta As DateTimePicker = Calendario(Today)

        Public Sub New()
            AgregaFiltros("Cliente", txtCliente, "Desde", dtpDesde, "Hasta", dtpHasta)
        End Sub

        Protected Overrides Function Reporte() As String
            Return "rptEstadoDeCuenta.rpt"
        End Function

        Protected Overrides Function Datos() As DataTable
            Dim Cliente As Integer
            If Not Integer.TryParse(txtCliente.Text, Cliente) OrElse clsAVI5.clsAccesarBdD.ConsultaRegistros(Servidor, BaseDeDatos, "AVI017CLI", "Cliente", "Cliente", Cliente).Rows.Count = 0 Then
                MsgBox("No existe el cliente " & txtCliente.Text.Trim & ".", MsgBoxStyle.Exclamation, "ESTADO DE CUENTA")
                Return Nothing
            End If
            Return clsAVI5.clsMantCXC.EstadoDeCuenta(Servidor, BaseDeDatos, Cliente, dtpDesde.Value, dtpHasta.Value)
        End Function
    End Class
End Namespace
