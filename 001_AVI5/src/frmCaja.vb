''' <summary>
''' Hosts the ucCaja control and, when it asks to reprint a ticket, opens a reprint window under
''' this window's MdiParent, seeded with the caja control's server, database, almacen, caja and
''' user.
''' </summary>
Public Class frmCaja
    Inherits frmHospedaControl
    Friend WithEvents UcCaja1 As New clsVentas.ucCaja

    Public Sub New()
        Hospeda(UcCaja1, "Caja")
    End Sub

    ' Reimprimir ticket desde la caja: con su servidor, base de datos, almacen, caja y usuario.
    Private Sub UcCaja1_btnReimprimirTicketClick() Handles UcCaja1.btnReimprimirTicketClick
        With New frmReimprimirTicket
            .UcReimprimirTicket1.Servidor = UcCaja1.Servidor
            .UcReimprimirTicket1.BaseDeDatos = UcCaja1.BaseDeDatos
            .UcReimprimirTicket1.Almacen = UcCaja1.Almacen
            .UcReimprimirTicket1.Caja = UcCaja1.Caja
            .UcReimprimirTicket1.NombreDeUsuario = UcCaja1.NombreDeUsuario
            ' InicializarControl is called only after all five values are copied from the caja
            ' control.
            .UcReimprimirTicket1.InicializarControl()
            .MdiParent = Me.MdiParent
            .Show()
        End With
    End Sub
End Class
