Namespace clsAVI5

    ' El programa solo crea este objeto; no usa ningun miembro.
    Public Class clsConsFechaHora
    End Class
End Namespace
