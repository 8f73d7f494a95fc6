Namespace aviClientes

    ' Editor del registro de cliente (AVI017CLI).
    Public Class ucClientes
        Inherits clsProcGenerales.ucEditorBase

        ''' <summary>
        ''' Hands ucEditorBase the table AVI017CLI, then Cliente, then the field names in order; the
        ''' marks trailing some names (*, $, #, ?) are read by the base, not here.
        ''' </summary>
        Public Sub New()
            MyBase.New("AVI017CLI", "Cliente", "Nombre*", "Calle", "noExterior", "noInterior", "RFC", "Pais", "Estado", "Municipio", "Colonia", "Localidad", "CodigoPostal", "Referencia", "Telefono", "Extension", "Movil", "e-mail1", "e-mail2", "Limite de credito$", "Lista de precios asignada#", "Activo?", "Enviar factura por correo?", "Enviar xml por correo?", "UsoCFDI", "ClaveRegimenFiscal")
        End Sub
    End Class
End Namespace
