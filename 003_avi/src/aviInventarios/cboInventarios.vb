Namespace aviInventarios

    ' Combo para elegir un inventario del almacen, de los abiertos o de los aplicados; su valor es
    ' el numero del inventario. Lo usan la captura, la verificacion, la aplicacion y el reporte.
    Public Class cboInventarios
        Inherits ComboBox

        Private ReadOnly Aplicados As Boolean

        Public Sub New(ByVal Aplicados As Boolean)
            Me.Aplicados = Aplicados
            Me.DropDownStyle = ComboBoxStyle.DropDownList
            Me.Width = 300
            Me.DisplayMember = "Descripcion"
            Me.ValueMember = "Inventario"
        End Sub

        ' Lee los inventarios del almacen del control que lo hospeda.
        Public Sub Llena(ByVal Control As clsProcGenerales.ucBase)
            Me.DataSource = clsAVI5.clsMantInventarios.Inventarios(Control.Servidor, Control.BaseDeDatos, Control.Almacen, Aplicados)
        End Sub

        ' El numero del inventario elegido; si no hay ninguno lo avisa y regresa 0.
        Public Function Inventario() As Integer
            If Me.SelectedValue IsNot Nothing Then Return CInt(Me.SelectedValue)
            MsgBox(If(Aplicados, "No hay inventarios aplicados en el almacén.", "No hay un inventario abierto en el almacén."), MsgBoxStyle.Exclamation, "INVENTARIO")
            Return 0
        End Function
    End Class
End Namespace
