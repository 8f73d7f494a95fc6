Imports System.Data.SqlClient

Namespace dllConfiguraEntorno

    ' Datos de acceso de este equipo: numero de producto, servidor, instancia, puerto, base de
    ' datos y tienda. Al aceptar, el servidor de licencias valida el numero de producto; la forma
    ' que lo hospeda se cierra y quien la abrio lee pServidor, pBaseDeDatos y pLicenciaOK.
    Public Class ucConfiguraAcceso
        Inherits UserControl

        Public NDP, SRV, INS, PTO, BDD, TDA, FL As Object
        Public LICDEF As Boolean
        Public pLicenciaOK As String = ""

        ' Cajas en el orden de NDP, SRV, INS, PTO, BDD, TDA.
        Private ReadOnly Cajas As New List(Of TextBox)
        Private WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Width = 90}
        Private WithEvents btnCancelar As New Button With {.Text = "Cancelar", .Width = 90}

        Public Sub New()
            Dim Elementos As New List(Of Object)
            For Each Campo As String In {"Número de producto", "Servidor", "Instancia", "Puerto", "Base de datos", "Tienda"}
                Cajas.Add(New TextBox With {.Width = 260})
                Elementos.AddRange({Campo, Cajas.Last})
            Next
            Elementos.AddRange({btnAceptar, btnCancelar})
            Me.Controls.Add(clsProcGenerales.clsProcGenerales.Renglones(Elementos.ToArray))
            Me.Size = New Size(420, 250)
        End Sub

        Public ReadOnly Property pServidor As String
            Get
                Return Cajas(1).Text.Trim
            End Get
        End Property

        Public ReadOnly Property pBaseDeDatos As String
            Get
                Return Cajas(4).Text.Trim
            End Get
        End Property

        ' Muestra los datos recibidos (vacios en un equipo nuevo) para que el usuario los edite.
        Public Sub MuestraLaInformacionRecopilada()
            Dim Valores() As Object = {NDP, SRV, INS, PTO, BDD, TDA}
            For i As Integer = 0 To Valores.Length - 1
                Cajas(i).Text = If(Valores(i), "").ToString.Trim
            Next
            pLicenciaOK = ""
        End Sub

        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            If pServidor = "" Or pBaseDeDatos = "" Or Cajas(0).Text.Trim = "" Then
                MsgBox("Especifique el número de producto, el servidor y la base de datos.", MsgBoxStyle.Exclamation, "CONFIGURAR ACCESO")
                Exit Sub
            End If
            pLicenciaOK = ValidaLicencia(Cajas(0).Text.Trim)
            If pLicenciaOK <> "OK" Then
                MsgBox("El servidor de licencias no validó el número de producto.", MsgBoxStyle.Critical, "LICENCIA NO VALIDADA")
            End If
            FindForm.Close()
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            FindForm.Close()
        End Sub

        ' Pregunta al servidor de licencias por el numero de producto; "OK" solo si lo reconoce.
        Private Function ValidaLicencia(ByVal NumeroDeProducto As String) As String
            Try
                Using cnx As New SqlConnection("Data Source=licencias.example,35777; Initial Catalog=ControlBELTAVEL; User Id=sa; Password=<PASSWORD>")
                    Dim cmd As New SqlCommand("sp_DescargaArchivoLlave", cnx) With {.CommandType = CommandType.StoredProcedure}
                    cmd.Parameters.Add("@NumDeProducto", SqlDbType.Char, 23).Value = NumeroDeProducto
                    cnx.Open()
                    Using rs As SqlDataReader = cmd.ExecuteReader()
                        If rs.Read() Then Return rs("Resultado").ToString.Trim
                    End Using
                End Using
            Catch ex As Exception
            End Try
            Return ""
        End Function
    End Class
End Namespace
