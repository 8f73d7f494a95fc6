Imports System.Xml

Namespace clsAVI5

    Partial Public Class clsCFDI

        ' Cadena original de un elemento (el comprobante o su timbre). Hace las veces de la que arma
        ' el SAT con sus XSLT, con una sola regla que usan el programa y el sustituto del PAC (que
        ' compila este mismo archivo): los valores de todos los atributos de cada elemento en el orden
        ' del documento, menos Sello, Certificado, SelloSAT, las declaraciones de espacios de nombres y
        ' los de xsi, y sin el TimbreFiscalDigital que cuelga del comprobante; unidos con | y entre ||.
        Public Shared Function CadenaOriginal(ByVal Elemento As XmlElement) As String
            Dim Valores As New List(Of String)
            Agrega(Elemento, Valores)
            Return "||" & String.Join("|", Valores) & "||"
        End Function

        Private Shared Sub Agrega(ByVal Elemento As XmlElement, ByVal Valores As List(Of String))
            For Each Atributo As XmlAttribute In Elemento.Attributes
                If Atributo.Prefix <> "xmlns" AndAlso Atributo.Name <> "xmlns" AndAlso Atributo.Prefix <> "xsi" AndAlso Array.IndexOf({"Sello", "Certificado", "SelloSAT"}, Atributo.Name) < 0 Then Valores.Add(Atributo.Value)
            Next
            For Each Hijo As XmlNode In Elemento.ChildNodes
                If TypeOf Hijo Is XmlElement AndAlso Hijo.LocalName <> "TimbreFiscalDigital" Then Agrega(Hijo, Valores)
            Next
        End Sub
    End Class
End Namespace
