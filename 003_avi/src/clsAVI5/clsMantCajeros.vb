Namespace clsAVI5

    ' El programa solo crea este objeto; no usa ningun miembro.
    Public Class clsMantCajeros
    End Class
End Namespace
