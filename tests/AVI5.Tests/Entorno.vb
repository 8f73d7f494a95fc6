''' <summary>
''' El servidor de pruebas: el sustituto de SQL Server que arranca tests/run en este equipo.
''' </summary>
Module Entorno
    ReadOnly Property Puerto As String = If(Environment.GetEnvironmentVariable("AVI5_SQL_PUERTO"), "14330")
    ReadOnly Property Servidor As String = "127.0.0.1," & Puerto
    Public Const BaseDeDatos As String = "AVI5"
End Module
