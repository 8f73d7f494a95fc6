Imports System.Data.SqlClient

Namespace clsAVI5

    Public Class clsMantCXP

        ' Saldos de la tabla de documentos (AVI010CXP o AVI011CXC) vencidos antes de Fecha, que
        ' vencen ese dia y que vencen despues, en un renglon de la tabla NombreDeLaTabla.
        Friend Shared Function ResumenPorVencimiento(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal Fecha As String, ByVal NombreDeLaTabla As String) As DataSet
            Dim Hoy As Date = CDate(Fecha)
            Dim ds As New DataSet
            Dim dt As DataTable = clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT COALESCE(SUM(CASE WHEN [Fecha de vencimiento] < @Hoy THEN [Saldo] ELSE 0 END), 0) AS TotalPorPagarRetrazado, " &
                "COALESCE(SUM(CASE WHEN [Fecha de vencimiento] >= @Hoy AND [Fecha de vencimiento] < @Manana THEN [Saldo] ELSE 0 END), 0) AS TotalAPagarHoy, " &
                "COALESCE(SUM(CASE WHEN [Fecha de vencimiento] >= @Manana THEN [Saldo] ELSE 0 END), 0) AS TotalPorPagarFuturo FROM " & Tabla, "@Hoy", Hoy, "@Manana", Hoy.AddDays(1))
            dt.TableName = NombreDeLaTabla
            ds.Tables.Add(dt)
            Return ds
        End Function

        Public Function ConsultaAdeudosRHF(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Fecha As String) As DataSet
            Return ResumenPorVencimiento(Servidor, BaseDeDatos, "AVI010CXP", Fecha, "ResumenCXP")
        End Function
    End Class
End Namespace
