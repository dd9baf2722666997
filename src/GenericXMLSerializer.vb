' Writes an object of a reference type to XML with XmlSerializer and reads one back, either
' through a file name or through a caller-supplied writer or reader. The file-name overloads open
' the file, delegate to the stream overloads, and close the writer or reader in Finally, even when
' serialization throws. Extra types let the serializer handle derived instances.
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization


Public Class GenericXMLSerializer

    Public Shared Function SaveToXML(Of T As Class)( _
            obj As T, _
            filename As String, _
            Optional additionalTypes As Type() = Nothing _
            ) As Boolean

        Dim xmlw As XmlWriter = Nothing

        Try
            Dim xmlws = New XmlWriterSettings()
            xmlws.Indent = True
            xmlw = XmlWriter.Create(filename, xmlws)
            Return SaveToXML(Of T)(obj, xmlw, additionalTypes)
        Finally
            If xmlw IsNot Nothing Then
                xmlw.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' The caller keeps ownership of the writer; it is not closed here.
    ''' </summary>
    Public Shared Function SaveToXML(Of T As Class)( _
            obj As T, _
            xmlw As XmlWriter, _
            Optional additionalTypes As Type() = Nothing _
            ) As Boolean

        Dim xs As XmlSerializer

        If additionalTypes Is Nothing Then
            xs = New XmlSerializer(GetType(T))
        Else
            xs = New XmlSerializer(GetType(T), additionalTypes)
        End If

        Dim ns As New XmlSerializerNamespaces()
        ' Mapping the empty prefix to the empty namespace stops the serializer from adding the
        ' default xsi and xsd declarations to the root element.
        ns.Add(String.Empty, String.Empty)

        xs.Serialize(xmlw, obj, ns)

        ' Failures surface as exceptions rather than a False result.
        Return True
    End Function

    Public Shared Function LoadFromXML(Of T As {Class, New})(filename As String, Optional additionalTypes As Type() = Nothing) As T
        ' A missing file yields Nothing instead of an exception.
        If Not File.Exists(filename) Then
            Return Nothing
        End If

        Dim xmlr As XmlTextReader = Nothing
        Try
            xmlr = New XmlTextReader(filename)
            ' With no resolver, the reader does not fetch external resources such as DTDs.
            xmlr.XmlResolver = Nothing

            Return LoadFromXML(Of T)(xmlr, additionalTypes)

        Finally
            If xmlr IsNot Nothing Then
                xmlr.Close()
            End If
        End Try
    End Function

    Public Shared Function LoadFromXML(Of T As {Class, New})(xmlr As XmlTextReader, Optional additionalTypes As Type() = Nothing) As T

        Dim xs As XmlSerializer

        If additionalTypes Is Nothing Then
            xs = New XmlSerializer(GetType(T))
        Else
            xs = New XmlSerializer(GetType(T), additionalTypes)
        End If

        Dim o As Object = xs.Deserialize(xmlr)
        ' If the deserialized object is not a T, the result is Nothing.
        Return TryCast(o, T)
    End Function
End Class
