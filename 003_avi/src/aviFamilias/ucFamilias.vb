Namespace aviFamilias

    ' Editor del registro de familia del departamento Nivel1 (AVI008FAM).
    Public Class ucFamilias
        Inherits clsProcGenerales.ucEditorBase

        Public Sub New()
            MyBase.New("AVI008FAM", "Familia", "Descripcion*", "Observaciones")
            LlaveFija = "Departamento"
        End Sub

        ' El departamento al que pertenece la familia.
        Public Property Nivel1 As Integer
            Get
                Return ValorFijo
            End Get
            Set(value As Integer)
                ValorFijo = value
            End Set
        End Property
    End Class
End Namespace
