Namespace aviMantProveedores

    ' Editor del registro de proveedor (AVI016PRV).
    Public Class ucMantProveedores
        Inherits clsProcGenerales.ucEditorBase

        ''' <summary>
        ''' Like the other record editors, this one passes everything to the base class: the table,
        ''' then the name "Proveedor", then the field captions.
        ''' </summary>
        Public Sub New()
            ' Keep each caption's trailing mark (*, #, @, ?) as written, because the base class
            ' receives the strings unchanged.
            MyBase.New("AVI016PRV", "Proveedor", "Empresa*", "RFC", "Nombre", "Calle", "noExterior", "noInterior", "Pais", "Estado", "Municipio", "Colonia", "Localidad", "CodigoPostal", "Referencia", "Pagina WEB", "eMail", "Telefono1", "Telefono2", "Fax", "Movil", "Condicion del credito", "Plazo del credito#", "Periodo de tiempo#", "Ultima compra@", "Banco#", "Numero de cuenta", "Clabe bancaria", "Bitacora", "Activo?")
        End Sub
    End Class
End Namespace
