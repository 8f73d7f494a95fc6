Namespace clsProcGenerales

    ' Base de los controles de la apertura de hoy de una caja (abrir, cerrar, vales): muestran el
    ' almacen, la caja, la fecha, el fondo y el estado de la apertura, los controles propios de
    ' cada uno y, si los usa, sus renglones abajo.
    Public Class ucAperturaBase
        Inherits ucBase

        Public Property Caja As Integer
        Public Property FechaLocal As Boolean

        Protected Apertura As DataRow
        Protected ReadOnly txtFondo As New TextBox With {.Width = 120, .ReadOnly = True}
        Protected ReadOnly txtEstado As New TextBox With {.Width = 120, .ReadOnly = True}
        Protected ReadOnly dgvRenglones As DataGridView = clsProcGenerales.Cuadricula()

        Protected Sub Muestra(ByVal ConRenglones As Boolean, ByVal ParamArray Adicionales() As Object)
            Dim Nombre As String = ""
            Using rs = New clsAVI5.clsMantAlmacenes().ConsultaDatosAlmacen(BaseDeDatos, Servidor, Almacen)
                If rs.Read() Then Nombre = rs("Nombre").ToString.Trim
            End Using
            Dim Dato = Function(Texto As String) New TextBox With {.Text = Texto, .Width = 250, .ReadOnly = True}
            Dim Datos = clsProcGenerales.Renglones(New Object() {"Almacen", Dato(Almacen & " " & Nombre), "Caja", Dato(CStr(Caja)), "Fecha", Dato(Today.ToShortDateString),
                                                                 "Fondo", txtFondo, "Estado", txtEstado}.Concat(Adicionales).ToArray)
            Controls.Clear()
            If ConRenglones Then
                Datos.Dock = DockStyle.Top
                Datos.Height = 40 + 30 * (5 + Adicionales.Length \ 2)
                Controls.Add(dgvRenglones)
            End If
            Controls.Add(Datos)
            Lee()
        End Sub

        ' Vuelve a leer la apertura de hoy de la caja.
        Protected Sub Lee()
            Apertura = clsAVI5.clsMantOpCaja.Apertura(Servidor, BaseDeDatos, Almacen, Caja, Today)
            txtEstado.Text = If(Apertura Is Nothing, "SIN ABRIR", If(CBool(Apertura("Caja cerrada")), "CERRADA", "ABIERTA"))
            If Apertura IsNot Nothing Then txtFondo.Text = Format(Apertura("Fondo"), "0.00")
        End Sub

        ' True si la caja esta abierta hoy; si no, lo avisa.
        Protected Function Abierta() As Boolean
            If Apertura Is Nothing Then
                MsgBox("La caja " & Caja & " no ha sido abierta hoy.", MsgBoxStyle.Exclamation, "CAJA NO ABIERTA")
            ElseIf CBool(Apertura("Caja cerrada")) Then
                MsgBox("La caja " & Caja & " ya esta cerrada.", MsgBoxStyle.Exclamation, "CAJA CERRADA")
            Else
                Return True
            End If
            Return False
        End Function
    End Class
End Namespace
