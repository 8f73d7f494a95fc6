Namespace AviParametrosGenerales

    ' Mantenimiento de datos generales (el renglon 1 es el que lee el arranque) (AVI001GEN).
    Public Class ucParametrosGenerales
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            MyBase.New("AVI001GEN", "Registro", "Permitir seleccionar almacen?", "ServicioPaginaWeb?", "FechaDeInicioWeb@", "PuertoTiendaWeb", "ServicioWebSuspendido?", "MotivoSuspencionWeb", "FechaSuspencionWeb@", "CarpetaImagenesWeb", "CarpetaInstructivosPDFWeb", "CarpetaInformacionTecnicaPDFWeb", "CarpetaDeVideoWeb", "PuertoFTPWeb", "UsuarioFTPWeb", "PasswordFTPWeb", "FacturacionDePrueba?")
        End Sub
    End Class
End Namespace
