Imports System.Net

Namespace clsProcGenerales

    ' Sube archivos de la pagina web por FTP al equipo del servidor de datos (Servidor sin su
    ' puerto ni su instancia), en el puerto, usuario y contraseña de FTP de los datos generales.
    Public Class clsFTP

        ' Sube el archivo local a la Carpeta (vacia: la raiz) con su mismo nombre; si falla lo avisa y regresa False.
        Public Shared Function Sube(ByVal Servidor As String, ByVal Puerto As String, ByVal Usuario As String, ByVal Password As String, ByVal Carpeta As String, ByVal Archivo As String) As Boolean
            Dim Ruta As String = "ftp://" & Servidor.Split(","c, "\"c)(0).Trim & If(Puerto > "", ":" & Puerto.Trim, "") & "/"
            Try
                If Carpeta > "" Then
                    Ruta &= Carpeta.Trim("/"c) & "/"
                    Try
                        Pide(Ruta, WebRequestMethods.Ftp.MakeDirectory, Usuario, Password).GetResponse().Close()
                    Catch ex As WebException
                        ' La carpeta ya existe.
                    End Try
                End If
                Dim Solicitud As FtpWebRequest = Pide(Ruta & IO.Path.GetFileName(Archivo), WebRequestMethods.Ftp.UploadFile, Usuario, Password)
                Dim Contenido() As Byte = IO.File.ReadAllBytes(Archivo)
                Using Flujo As IO.Stream = Solicitud.GetRequestStream()
                    Flujo.Write(Contenido, 0, Contenido.Length)
                End Using
                Solicitud.GetResponse().Close()
                Return True
            Catch ex As Exception
                MsgBox("No se subió " & IO.Path.GetFileName(Archivo) & " a la página web. " & ex.Message, MsgBoxStyle.Critical, "PAGINA WEB")
                Return False
            End Try
        End Function

        Private Shared Function Pide(ByVal Ruta As String, ByVal Metodo As String, ByVal Usuario As String, ByVal Password As String) As FtpWebRequest
            Dim Solicitud As FtpWebRequest = CType(WebRequest.Create(Ruta), FtpWebRequest)
            Solicitud.Method = Metodo
            Solicitud.Credentials = New NetworkCredential(Usuario, Password)
            Return Solicitud
        End Function
    End Class
End Namespace
