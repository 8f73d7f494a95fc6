Namespace clsAVI5

    ' El programa solo crea este objeto; no usa ningun miembro.
    Public Class clsMantProductos
    End Class
End Namespace
