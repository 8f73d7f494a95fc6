Namespace dllConfiguraEntorno

    ' Pide el almacen, la caja y el papel tapiz de este equipo. Pendiente: lo llena el issue 4.
    Public Class clsConfiguraEntorno
        Public _InformacionOK As Boolean
        Public _Almacen As Integer
        Public _Caja As Integer
        Public _PapelTapiz As String = ""

        Public Sub SolicitarInformacion()
            ' Pendiente: lo llena el issue 4 (Login y arranque).
        End Sub
    End Class
End Namespace
