Namespace clsImprimirNota

    ' El programa solo crea este objeto; no usa ningun miembro.
    Public Class clsImprimirNota
    End Class
End Namespace
