Namespace clsLevantaPDFXML

    ' Base de los archivos de una factura guardados en el servidor (PDF, XML y CXML, nombre y contenido):
    ' Actualizar = True guarda los dados (la ruta en Archivo*, el nombre en Nombre*; un par Nothing o ""
    ' se salta), cada uno en lugar del de su tipo que ya hubiera; Archivos regresa los guardados.
    Public MustInherit Class clsArchivosBase
        Public Property BaseDeDatos As String
        Public Property Servidor As String
        Public Property NombrePDF As String
        Public Property ArchivoPDF As String
        Public Property NombreXML As String
        Public Property ArchivoXML As String
        Public Property NombreCXML As String
        Public Property ArchivoCXML As String
        ' La tabla y su llave: columnas y valores en pares.
        Protected MustOverride ReadOnly Property Tabla As String
        Protected MustOverride ReadOnly Property Llave As Object()

        Private Function Parametros() As Object()
            Return Enumerable.Range(0, Llave.Length \ 2).SelectMany(Function(i) {"@k" & i, Llave(2 * i + 1)}).ToArray
        End Function

        Private Function Donde() As String
            Return " WHERE " & String.Join(" AND ", Enumerable.Range(0, Llave.Length \ 2).Select(Function(i) "[" & Llave(2 * i) & "] = @k" & i))
        End Function

        Public Property Actualizar As Boolean
            Get
                Return False
            End Get
            Set(ByVal Valor As Boolean)
                If Not Valor Then Exit Property
                Dim Columnas = Enumerable.Range(0, Llave.Length \ 2)
                For Each Archivo In {({"PDF", NombrePDF, ArchivoPDF}), ({"XML", NombreXML, ArchivoXML}), ({"CXML", NombreCXML, ArchivoCXML})}
                    If String.IsNullOrEmpty(Archivo(1)) OrElse String.IsNullOrEmpty(Archivo(2)) Then Continue For
                    Dim Datos = Parametros.Concat({"@t", Archivo(0), "@n", Archivo(1), "@ar", IO.File.ReadAllBytes(Archivo(2)), "@f", Now}).ToArray
                    clsAVI5.clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "DELETE FROM " & Tabla & Donde() & " AND [Tipo] = @t", Datos)
                    clsAVI5.clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "INSERT INTO " & Tabla & " (" & String.Join(", ", Columnas.Select(Function(i) "[" & Llave(2 * i) & "]")) & ", [Tipo], [Nombre], [Archivo], [Fecha de actualizacion]) VALUES (" &
                                                  String.Join(", ", Columnas.Select(Function(i) "@k" & i)) & ", @t, @n, @ar, @f)", Datos)
                Next
            End Set
        End Property

        ' Los archivos guardados: Tipo, Nombre y Archivo (su contenido).
        Public ReadOnly Property Archivos As DataTable
            Get
                Return clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Tipo], [Nombre], [Archivo] FROM " & Tabla & Donde() & " ORDER BY [Tipo]", Parametros)
            End Get
        End Property
    End Class
End Namespace
