Namespace clsImprimirTicket

    ' El programa solo crea este objeto; no usa ningun miembro.
    Public Class clsImprimirTicket
    End Class
End Namespace
