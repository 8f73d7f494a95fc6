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

        Public Overridable Sub InicializarControl()
            ' Cada control que tiene trabajo propio la sobreescribe.
        End Sub
    End Class
End Namespace
