Namespace clsProcGenerales

    ' Base de los controles de usuario que hospedan las ventanas de AVI5: el servidor, la base de
    ' datos, el almacen y el usuario que la ventana les asigna antes de InicializarControl.
    Public Class ucBase
        Inherits UserControl

        Public Property Servidor As String
        Public Property BaseDeDatos As String
        Public Property Almacen As Integer
        Public Property NombreDeUsuario As String

        Public Sub New()
            Me.Size = New Size(800, 600)
        End Sub

        ' Un calendario de fecha corta con ese dia.
        Protected Shared Function Calendario(ByVal Dia As Date) As DateTimePicker
            Return New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 110, .Value = Dia}
        End Function

        Public Overridable Sub InicializarControl()
            ' Cada control que tiene trabajo propio la sobreescribe.
        End Sub
    End Class
End Namespace
