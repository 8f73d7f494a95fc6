Namespace clsProcGenerales

    ' Envoltura de la API de Windows para leer el numero de serie del volumen.
    Public Class clsWin32Wrapper

        Private Declare Auto Function GetVolumeInformation Lib "kernel32" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As System.Text.StringBuilder, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As UInteger, ByRef lpMaximumComponentLength As UInteger, ByRef lpFileSystemFlags As UInteger, ByVal lpFileSystemNameBuffer As System.Text.StringBuilder, ByVal nFileSystemNameSize As Integer) As Boolean

        ' Numero de serie del volumen de la ruta en hexadecimal; "" si no se puede leer (por
        ' ejemplo fuera de Windows).
        Public Shared Function GetInformations(ByVal Ruta As Object) As String
            Dim Serie As UInteger = 0
            Try
                If GetVolumeInformation(CStr(Ruta), Nothing, 0, Serie, 0, 0, Nothing, 0) Then Return Hex(Serie)
            Catch ex As Exception
            End Try
            Return ""
        End Function
    End Class
End Namespace
