Namespace aviMantProductos33

    ' Control del trabajo «Catalogo de productos». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucMantProductos33
        Inherits clsProcGenerales.ucBase

        Public Property Usuario As String
        Public Property Password As String
        Public Property WSLocal As Boolean
        Public Property ServicioPaginaWeb As Boolean
        Public Property FechaDeInicioWeb As Date
        Public Property PuertoTiendaWeb As String
        Public Property ServicioWebSuspendido As Boolean
        Public Property MotivoSuspencionWeb As String
        Public Property FechaSuspencionWeb As Date
        Public Property CarpetaImagenesWeb As String
        Public Property CarpetaInstructivosPDFWeb As String
        Public Property CarpetaInformacionTecnicaPDFWeb As String
        Public Property CarpetaDeVideoWeb As String
        Public Property PuertoFTPWeb As String
        Public Property UsuarioFTPWeb As String
        Public Property PasswordFTPWeb As String
    End Class
End Namespace
