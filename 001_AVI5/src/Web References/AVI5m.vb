Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace WSsyralor

    ''' <summary>
    ''' Cliente del servicio web AVI5m (ASMX); la direccion viene de My.Settings.
    ''' </summary>
    <WebServiceBinding(Name:="AVI5mSoap", [Namespace]:="http://tempuri.org/")>
    Public Class AVI5m
        Inherits SoapHttpClientProtocol

        Public Sub New()
            Me.Url = My.Settings.AVI5_WSsyralor_AVI5m
        End Sub

        <SoapDocumentMethod("http://tempuri.org/DSInfoOperarCajaCotizacion")>
        Public Function DSInfoOperarCajaCotizacion(ByVal Usuario As String, ByVal Password As String, ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal FechaLocal As Boolean, ByVal FechaBusqueda As String) As DataSet
            Return CType(Me.Invoke("DSInfoOperarCajaCotizacion", New Object() {Usuario, Password, BaseDeDatos, Servidor, Almacen, Caja, FechaLocal, FechaBusqueda})(0), DataSet)
        End Function
    End Class
End Namespace

Namespace TWSsyralor

    ''' <summary>
    ''' El mismo servicio en el servidor de pruebas (WSLocal).
    ''' </summary>
    Public Class AVI5m
        Inherits WSsyralor.AVI5m

        Public Sub New()
            Me.Url = My.Settings.AVI5_TWSsyralor_AVI5m
        End Sub
    End Class
End Namespace
