' Writes objects as JSON through Jil or as XML, to a file or to a string, and reads them back from
' files. Save, GetContent and Read switch on DataSerializerType. A value other than Json or Xml
' makes Save write nothing, GetContent return an empty string and Read return the default of T.
' Both XML writers share one builder that prepares the namespaces, writer settings and
' XmlSerializer, then hand them to a callback. The callback decides whether the output goes to a
' file or to memory.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports Jil

Public Class DataSerializer
    Public Shared Sub [Save](Of T)(ByVal theObj As T, ByVal filePath As String, ByVal serializerType As DataSerializerType)
        Save(theObj, filePath, serializerType, [String].Empty)
    End Sub

    ''' <summary>
    ''' prependContent is used only by the XML path; JSON output ignores it.
    ''' </summary>
    Public Shared Sub Save(Of T)(ByVal theObj As T, ByVal filePath As String, ByVal serializerType As DataSerializerType, ByVal prependContent As String)
        Select Case serializerType
            Case DataSerializerType.Json
                _SerializeJson(Of T)(theObj, filePath)
                Exit Select
            Case DataSerializerType.Xml
                _SerializeXml(Of T)(theObj, filePath, prependContent)
                Exit Select
        End Select
    End Sub

    Public Shared Function GetContent(Of T)(ByVal theObj As T, ByVal serializerType As DataSerializerType, ByVal prependContent As String) As String
        Dim result As String = [String].Empty
        Select Case serializerType
            Case DataSerializerType.Json
                result = _GetJsonContent(Of T)(theObj)
                Exit Select
            Case DataSerializerType.Xml
                result = _GetXmlContent(Of T)(theObj, prependContent)
                Exit Select
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Reads a JSON file (the run-data files).
    ''' </summary>
    Public Shared Function Read(Of T)(ByVal filePath As String) As T
        Return Read(Of T)(filePath, DataSerializerType.Json)
    End Function

    Public Shared Function Read(Of T)(ByVal filePath As String, ByVal serializerType As DataSerializerType) As T
        Dim result As T = Nothing
        Select Case serializerType
            Case DataSerializerType.Json
                result = _DeserializeJson(Of T)(filePath)
                Exit Select
            Case DataSerializerType.Xml
                result = _DeserializeXml(Of T)(filePath)
                Exit Select
        End Select
        Return result
    End Function

    Private Shared Sub _SerializeJson(Of T)(ByVal theObj As T, ByVal filePath As String)
        ' StreamWriter on a path creates the file or overwrites an existing one.
        Using sw As StreamWriter = New StreamWriter(filePath)
            Dim output As String = JSON.Serialize(Of T)(theObj)
            sw.Write(output)
        End Using
    End Sub

    Private Shared Sub _SerializeXml(Of T)(ByVal theObj As T, ByVal filePath As String, ByVal prependContent As String)
        ' The file callback returns an empty string, because only GetContent uses the builder's
        ' return value.
        _SerializeXml(Of T)(theObj, prependContent,
                Function(ns As XmlSerializerNamespaces, settings As XmlWriterSettings, serializer As XmlSerializer)
                    Using sw As New StreamWriter(filePath)
                        Using writer As XmlWriter = XmlWriter.Create(sw, settings)
                            If Not String.IsNullOrEmpty(prependContent) Then
                                ' Written straight to the StreamWriter before serialization, so it
                                ' lands unescaped ahead of the root element.
                                sw.Write(prependContent)
                            End If
                            serializer.Serialize(writer, theObj, ns)
                        End Using
                    End Using
                    ' Both Using blocks have closed by now, which flushes the XmlWriter and then
                    ' the file.
                    Return String.Empty
                End Function
            )
    End Sub

    Private Shared Function _GetJsonContent(Of T)(ByVal theObj As T) As String
        Return JSON.Serialize(Of T)(theObj)
    End Function

    Private Shared Function _GetXmlContent(Of T)(ByVal theObj As T, ByVal prependContent As String) As String
        Return _SerializeXml(Of T)(theObj, prependContent,
                Function(ns As XmlSerializerNamespaces, settings As XmlWriterSettings, serializer As XmlSerializer)
                    ' The memory stream collects the XML bytes so they can be read back as text
                    ' instead of going to a file.
                    Dim ms As New MemoryStream()
                    Using sw As New StreamWriter(ms)
                        Using writer As XmlWriter = XmlWriter.Create(sw, settings)
                            If Not String.IsNullOrEmpty(prependContent) Then
                                sw.Write(prependContent)
                            End If
                            serializer.Serialize(writer, theObj, ns)
                            ' Rewinds so ReadToEnd starts at the first written byte.
                            ms.Position = 0
                            Return New StreamReader(ms).ReadToEnd()
                        End Using
                    End Using
                End Function
        )
    End Function

    Private Shared Function _SerializeXml(Of T)(ByVal theObj As T, ByVal prependContent As String, serializeFunction As Func(Of XmlSerializerNamespaces, XmlWriterSettings, XmlSerializer, String)) As String
        ' An empty-prefix mapping with the empty namespace stops the serializer from adding
        ' xmlns:xsi and xmlns:xsd attributes to the root.
        Dim ns As New XmlSerializerNamespaces(New XmlQualifiedName() {XmlQualifiedName.Empty})
        ' Without the declaration, only prependContent can come before the root element, and the
        ' XML is written on one line.
        Dim settings As New XmlWriterSettings() With {
                        .OmitXmlDeclaration = True,
                        .Indent = False,
                         .Encoding = System.Text.Encoding.UTF8
                    }
        ' XmlSerializer needs T to be public with a parameterless constructor, otherwise this
        ' throws.
        Dim serializer As New XmlSerializer(GetType(T))
        Return serializeFunction.Invoke(ns, settings, serializer)
    End Function

    Private Shared Function _DeserializeJson(Of T)(ByVal filePath As String) As T
        Dim result As T
        Using sr As New StreamReader(filePath)
            ' Reads the whole file into memory before parsing.
            result = JSON.Deserialize(Of T)(sr.ReadToEnd())
        End Using
        Return result
    End Function

    Private Shared Function _DeserializeXml(Of T)(ByVal filePath As String) As T
        Dim serializer As New XmlSerializer(GetType(T))
        Dim obj As T
        ' FileMode.Open throws if the file does not exist.
        Using rfs As New FileStream(filePath, FileMode.Open, FileAccess.Read)
            obj = CType(serializer.Deserialize(rfs), T)
        End Using
        Return obj
    End Function
End Class
