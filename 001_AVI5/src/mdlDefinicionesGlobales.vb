' Holds process-wide state shared by the whole application: state codes and format masks as
' constants, a Win32 volume-information declaration, settings filled at run time, and single
' shared data-access and procedure objects. As a Module, every member is Shared, and field
' initializers, including each New object, run once, on first access to the module.
Imports System.Data.SqlClient

Module mdlDefinicionesGlobales

#Region "Definiciones Globales"

    Public Const nIsPV = 1234567890123.0
    Public Const lmET = 150

    Public Const T_ejeX = 50 'Tamaño predeterminado para los botones de comandos rectangulares
    Public Const T_ejeY = 50

    ''' <summary>
    ''' Distinct values 0 to 7, so one Integer comparison or Select Case tells each state apart.
    ''' </summary>
    Public Const EnEspera = 0
    Public Const BuscandoRegistro = 1
    Public Const AgregandoRegistro = 2
    Public Const ModificandoRegistro = 3
    Public Const BorrandoRegistro = 4
    Public Const CapturandoCodigoDelProducto = 5
    Public Const CopiandoRegistro = 6
    Public Const MultiplicandoRegistro = 7

    Public Const CeroPesos = "$0.00"
    Public Const MascaraCantidad = "###,###,###,##0.000"
    ''' <summary>
    ''' With this mask, 1234.5 formats as "$1,234.50" and zero as "$0.00", the same text as
    ''' CeroPesos.
    ''' </summary>
    Public Const MascaraMoneda = "$###,###,###,##0.00"
    ''' <summary>
    ''' MM is the month; lowercase mm would give minutes.
    ''' </summary>
    Public Const MascaraFechaAMD = "yyyy-MM-dd"
    ''' <summary>
    ''' "HH" is the 24-hour clock, so 13:05:09 shows as "13:05:09".
    ''' </summary>
    Public Const MascaraHoraHMS = "HH:mm:ss"

    ''' <summary>
    ''' The two StringBuilder buffers must already have the capacity passed in their size arguments;
    ''' the serial number, component length and flags come back through the ByRef Integers.
    ''' </summary>
    Public Declare Ansi Function GetVolumeInformation Lib "Kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As System.Text.StringBuilder, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As System.Text.StringBuilder, ByVal nFileSystemNameSize As Integer) As Integer

    Public Structure RegMatriz : Dim rm_Descripcion As String : End Structure
    ''' <summary>
    ''' VB bounds are inclusive, so this grid is 151 by 151, indices 0 to 150.
    ''' </summary>
    Public t_fpc(150, 150) As String
    ''' <summary>
    ''' Both are unsized Object arrays and stay Nothing until dimensioned.
    ''' </summary>
    Public T_Colores(), T_Tallas() As Object
    Public M_LlaveColores, M_LlaveTallas As Object
    Public Registro1 As RegMatriz
    Public frmIntro As New frmSplash
    Public w1, x1, y1, z1, NoIdFD, NoIdFS, NoIdFD_e, NoIdFS_e As Object
    Public VersionAVI5 As String = "", letras As String = "", Server As String = "", BaseDeDatos As String = ""
    Public Almacen As Integer = 0, Caja As Integer = 0
    Public FechaLocal As Boolean = False
    Public NumeroDeProducto As String = ""
    Public cEaPD, cEaSD, uDI As Object
    Public ValorDeCambio As Decimal = 1
    Public InstanciaDeCaja As Integer = 0
    Public PapelTapiz As String = ""
    Public Prefijo As String = ""
    Public RutaDeReportes As String = ""
    'Sistema de Puntos 
    Public ManejaSistemaDePuntos As Boolean = False
    Public c_pi, pi_pkt, pf_pkt, ln_pkt As Integer
    'Cotizaciones
    Public VigenciaDeCotizacionesEnDias As Integer = 0
    Public FRdS, CDdVS As Object
    Public FRdS_e, CDdVS_e As Object
    Public CotizacionesEnHojaOTicket As String = ""
    'RFC
    Public RFCAlmacen = Nothing
    Public CERAlmacen = Nothing
    Public Ticket5880 As Boolean = False
    Public ClienteGenerico As Integer = 0
    Public IVAEnTodosLosProductos As Boolean = False
    ''' <summary>
    ''' No initializer, so both start as Nothing rather than the empty string used above.
    ''' </summary>
    Public VersionFactura, EmisorRegimenFiscal As String
    Public CierreDesdeConsola As Boolean
    Public FechaDeParidad As Date

    ''Este recopila la informacion pucipal del sistema que se va a utilizar en todo el proseso
    Public gNombre As String = ""
    Public gUsuario As String = ""
    Public gPassword As String = ""
    Public gNumeroDeProductoAnterior As String = ""
    Public gSeleccionarAlmacen As Boolean = False

    'Pruebas de facturación (SAT)
    Public gFacturacionDePrueba As Boolean = False
    'Servicios de Página WEB
    Public gServicioPaginaWeb As Boolean = False
    ''' <summary>
    ''' A Date set to Nothing holds Date.MinValue, and the strings below start as Nothing, so
    ''' calling a member on them before assignment throws.
    ''' </summary>
    Public gFechaDeInicioWeb As Date = Nothing
    Public gPuertoTiendaWeb As String = Nothing
    Public gServicioWebSuspendido As Boolean = False
    Public gMotivoSuspencionWeb As String = Nothing
    Public gFechaSuspencionWeb As Date = Nothing
    Public gCarpetaImagenesWeb As String = Nothing
    Public gCarpetaInstructivosPDFWeb As String = Nothing
    Public gCarpetaInformacionTecnicaPDFWeb As String = Nothing
    Public gCarpetaDeVideoWeb As String = Nothing
    Public gPuertoFTPWeb As String = Nothing
    Public gUsuarioFTPWeb As String = Nothing
    Public gPasswordFTPWeb As String = Nothing
#End Region

#Region "Manejar Conexion con Instrucciones de Exlusión"

    ''' <summary>
    ''' Each object is built once and shared program-wide, so any state it keeps is seen by every
    ''' caller.
    ''' </summary>
    Public oMantProductos As New clsAVI5.clsMantProductos
    Public oConsUsuarios As New clsAVI5.clsConsUsuarios
    Public oConsAutorizaciones As New clsAVI5.clsConsAutorizaciones
    Public oMantTiposDeMoneda As New clsAVI5.clsMantTpoDeMoneda
    Public oMantAlmacenes As New clsAVI5.clsMantAlmacenes
    Public oMantGenerales As New clsAVI5.clsMantGenerales
    Public oConsCajas As New clsAVI5.clsConsCajas
    Public oClaseGeneral As New clsAVI5.clsAccesarBdD
    Public oConsFechaHora As New clsAVI5.clsConsFechaHora
    Public oMantCajeros As New clsAVI5.clsMantCajeros
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until closed, so these shared readers must be
    ''' closed before that connection runs another command unless multiple active result sets are
    ''' enabled.
    ''' </summary>
    Public rsConsAlmacenes As SqlDataReader
    Public rsMantTiposDeMoneda As SqlDataReader
    Public oProcGrales As New clsProcGenerales.clsProcGenerales
    Public oMantCXP As New clsAVI5.clsMantCXP
    Public oMantCXC As New clsAVI5.clsMantCXC
    Public oWin32Wrapper As New clsProcGenerales.clsWin32Wrapper

#End Region

#Region "Servidor de calves espejo"

    Public WSLocal As Boolean

    ''' <summary>
    ''' Each _e field matches a field on the next line without the suffix; NDP has no counterpart.
    ''' </summary>
    Public SRV_e, INS_e, PTO_e, BDD_e, TDA_e, FL_e As Object
    Public NDP, SRV, INS, PTO, BDD, TDA, FL As Object
    Public lSRV, lINS, lPTO, lBDD, lTDA, lFL As Integer
#End Region

End Module
