Module mdlDefinicionesGlobales
    Public pAlmacen As Integer = 0
    '
    '  Para la firma y conexion de la base de datos
    Public pBaseDeDatos As String = ""
    Public pServidor As String = ""
    '
    '  Para la firma del usuario que hace login
    Public pNombreDeUsuario As String = ""
    '   Indicador centralizado para manejar si se envia a seleccionar las 
    '   tiendas autorizadas o si se pasa directo a la forma de operacion
    Public pPermitirSeleccionarAlmacen As Boolean = False
    '   Declara impresora de nota y tickets como globales
    Public oImpNota As New clsImprimirNota.clsImprimirNota
    ''' <summary>
    ''' A single instance of each printer object is shared by the whole program.
    ''' </summary>
    Public oImpTicket As New clsImprimirTicket.clsImprimirTicket
    Public Const CeroPesos As String = "$0.00"
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraMonedaSS As String = "###,###,###,##0.00"
    Public Const MascaraPuntos As String = "###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    Public Const MascaraFechaAMDD As String = "yyyy/MM/dd"
    ''' <summary>
    ''' "HH" is the 24-hour clock, so 13:05 prints as 13:05:00.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
    
    ''' <summary>
    ''' Overwritten from the form's properties every time the note report is generated.
    ''' </summary>
    Public SRV As String = ""
    Public BDD As String = ""
    Public ALM As Integer = 0
    Public CJA As Integer = 0
    Public OPE As Long = 0
    Public CON As Integer = 0

    ''' <summary>
    ''' Prefix placed in front of report file names when they are looked up.
    ''' </summary>
    Public PFIJO As String = ""
    Public MostrarACO As Boolean = False  '-- Decide si el corte de caja se envia a imprimir en automatico
    Public ManejarSistemaDePuntos As Boolean = False
End Module
