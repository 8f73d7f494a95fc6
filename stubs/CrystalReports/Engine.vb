' Sustituto (stand-in) de CrystalDecisions.CrystalReports.Engine (Crystal Reports): no hay motor de
' reportes; el .rpt es un texto cuya primera linea es el titulo y los datos se muestran tal cual. Ver README.
Namespace CrystalDecisions.CrystalReports.Engine

    ' Un reporte: el titulo y el archivo que se cargaron y los datos que se le dieron.
    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private sArchivo As String = ""
        Private sTitulo As String = ""
        Private oDatos As Object

        Public ReadOnly Property FileName As String
            Get
                Return sArchivo
            End Get
        End Property

        ' Primera linea del archivo .rpt.
        Public ReadOnly Property Title As String
            Get
                Return sTitulo
            End Get
        End Property

        ' Lo que recibio SetDataSource: un DataTable, o una lista si las filas no son DataRow.
        Public ReadOnly Property DataSource As Object
            Get
                Return oDatos
            End Get
        End Property

        Public Overridable Sub Load(filename As String)
            If filename Is Nothing OrElse Not IO.File.Exists(filename) Then
                Throw New IO.FileNotFoundException("No se encuentra el archivo del reporte " & filename, filename)
            End If
            Using sr As New IO.StreamReader(filename)
                sTitulo = If(sr.ReadLine(), "").Trim
            End Using
            sArchivo = filename
        End Sub

        Public Sub SetDataSource(dataTable As DataTable)
            oDatos = dataTable
        End Sub

        ' De un DataSet se toma la primera tabla.
        Public Sub SetDataSource(dataSet As DataSet)
            oDatos = If(dataSet.Tables.Count > 0, dataSet.Tables(0), Nothing)
        End Sub

        ' Filas DataRow se copian a un DataTable; otros objetos quedan en una lista.
        Public Sub SetDataSource(enumerable As IEnumerable)
            Dim lista As New ArrayList
            For Each o In enumerable
                lista.Add(o)
            Next
            If lista.Count > 0 AndAlso TypeOf lista(0) Is DataRow Then
                Dim dt As DataTable = DirectCast(lista(0), DataRow).Table.Clone
                For Each r As DataRow In lista
                    dt.ImportRow(r)
                Next
                oDatos = dt
            Else
                oDatos = lista
            End If
        End Sub
    End Class

    ' Base de los reportes tipados (rpt*.vb): secciones y parametros por posicion, creados al pedirlos.
    Public Class ReportClass
        Inherits ReportDocument

        Private ReadOnly oDefinicion As New ReportDefinition
        Private ReadOnly oDatosDef As New DataDefinition

        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                Return oDefinicion
            End Get
        End Property

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                Return oDatosDef
            End Get
        End Property
    End Class

    ' Lista que crea sus elementos al pedir un indice todavia no usado.
    Public Class IndexedList(Of T)
        Private ReadOnly lista As New List(Of T)
        Private ReadOnly fCrear As Func(Of Integer, T)

        Friend Sub New(crear As Func(Of Integer, T))
            fCrear = crear
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                If index < 0 Then Throw New ArgumentOutOfRangeException("index")
                While lista.Count <= index
                    lista.Add(fCrear(lista.Count))
                End While
                Return lista(index)
            End Get
        End Property
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New IndexedList(Of Section)(Function(i) New Section("Section" & (i + 1)))
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New IndexedList(Of CrystalDecisions.Shared.IParameterField)(Function(i) New ParameterFieldDefinition("Parameter" & (i + 1)))
    End Class

    Public Class Section
        Public ReadOnly Property Name As String

        Friend Sub New(nombre As String)
            Name = nombre
        End Sub
    End Class

    Public Class ParameterFieldDefinition
        Implements CrystalDecisions.Shared.IParameterField

        Public ReadOnly Property Name As String Implements CrystalDecisions.Shared.IParameterField.Name

        Friend Sub New(nombre As String)
            Name = nombre
        End Sub
    End Class

End Namespace
