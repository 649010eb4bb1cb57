Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>The XmlSerializer text of a DTO, as the procedures read it.</summary>
Public Class Serializar
    Public Shared Function SerializeObjeto(Of T)(ByVal obj As T) As String
        Dim ns As New XmlSerializerNamespaces()
        ' Mapping the empty prefix to the empty namespace keeps XmlSerializer from adding its
        ' default xsi and xsd declarations to the root element.
        ns.Add("", "")
        ' The output starts directly at the root element, with no declaration line.
        Dim settings As New XmlWriterSettings With {.OmitXmlDeclaration = True}
        Using sw As New StringWriter()
            Using xw As XmlWriter = XmlWriter.Create(sw, settings)
                Dim xs As New XmlSerializer(GetType(T))
                xs.Serialize(xw, obj, ns)
            End Using
            ' This is read only after the XmlWriter's Using block ends, because disposing the
            ' writer flushes any buffered text into sw.
            Return sw.ToString()
        End Using
    End Function
End Class
