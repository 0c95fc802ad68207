' Writes persisted objects as indented UTF-8 XML, one named section element at a time. The
' constructor opens the file and writes the declaration. Callers then write sections or raw
' elements and attributes, and Close must come last to end the document and release the file.
' WriteProperties is recursive: using the member descriptions from XmlClass, it emits attributes
' first, then elements, descending into class members and array items, and lets RecallSave types
' write themselves.
Option Explicit On

Imports System.Text
Imports System.Xml
Imports System.Reflection

Namespace XML
Public Class Writer
    ReadOnly _xmlWriter As XmlWriter

    Public Sub New(ByVal filePath As String)
        Dim pSettings = New XmlWriterSettings()
        pSettings.Encoding = Encoding.UTF8
        pSettings.Indent = True
        pSettings.IndentChars = "   "
        _xmlWriter = XmlWriter.Create(filePath, pSettings)
        ' True marks the declaration as standalone="yes".
        _xmlWriter.WriteStartDocument(True)
    End Sub

    Public Sub Close()
        _xmlWriter.WriteEndDocument()
        _xmlWriter.Flush()
        _xmlWriter.Close()
    End Sub

    Public Sub WriteAttribute(ByVal attrName As String, ByVal value As Integer)
        WriteAttribute(attrName, value.ToString())
    End Sub

    Public Sub WriteAttribute(ByVal attrName As String, ByVal value As String)
        _xmlWriter.WriteAttributeString(attrName, value)
    End Sub

    ''' <summary>
    ''' owner is the object holding obj (Nothing at section level) and is passed only to
    ''' IRecallSave.Save. A type with no attribute or element members is written as its ToString
    ''' text. Members are written only when CanWrite is set and they belong to the requested
    ''' section, so one object can be split across sections.
    ''' </summary>
    Public Sub WriteProperties(ByVal obj As Object, owner As Object, ByVal sectionName As String)
        Dim properties = XmlClass.GetPersistentClass(obj.GetType())
        If properties.RecallSave Then
            CType(obj, IRecallSave).Save(_xmlWriter, owner)
        Else
            If properties.Attributes.Count = 0 And properties.Elements.Count = 0 Then
                _xmlWriter.WriteString(obj.ToString)
            Else
                For Each pElement In properties.Attributes
                    If pElement.CanWrite And pElement.HasSection(sectionName) Then
                        _xmlWriter.WriteAttributeString(pElement.Name, pElement.GetValue(obj))
                    End If
                Next

                For Each member In properties.Elements
                    If member.CanWrite And member.HasSection(sectionName) Then
                        ' With SuppressElement, the member's content goes directly inside the
                        ' parent element, with no wrapper element of its own.
                        If Not member.SuppressElement Then
                            _xmlWriter.WriteStartElement(member.Name)
                        End If
                        If (member.IsArray) Then
                            If Not properties.GetArraySize Then
                                Throw New NotImplementedException(String.Format("Class {0} does not implement IGetArraySize; needed for the {1} array", obj.GetType(), member.Name))
                            End If
                            Dim memberObject = member.GetObject(obj)
                            If memberObject IsNot Nothing Then
                                Dim array As Object() = CType(member.GetObject(obj), Object())
                                ' Only the first GetArraySize slots are written: a size of 2 on a
                                ' 5-slot array writes slots 0 and 1. Nothing slots are skipped,
                                ' and each item's element name comes from its own runtime type.
                                Dim size = CType(obj, IGetArraySize).GetArraySize(member.MemberInfo)
                                For index = 0 To size - 1
                                    Dim itemObject = array(index)
                                    If itemObject Is Nothing Then Continue For
                                    Dim itemProperties = XmlClass.GetPersistentClass(itemObject.GetType)
                                    _xmlWriter.WriteStartElement(itemProperties.GetElementName(itemObject))
                                    WriteProperties(itemObject, obj, sectionName)
                                    _xmlWriter.WriteEndElement()
                                Next
                            End If
                        ElseIf member.IsClass Then
                            Dim classObject = member.GetObject(obj)
                            If classObject IsNot Nothing Then
                                WriteProperties(classObject, obj, sectionName)
                            End If
                        Else
                            _xmlWriter.WriteString(member.GetValue(obj))
                        End If
                        If Not member.SuppressElement Then
                            _xmlWriter.WriteEndElement()
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    Public Sub WriteEndElement()
        _xmlWriter.WriteEndElement()
    End Sub

    Public Sub WriteSection(ByVal sourceObject As Object, ByVal sectionName As String)
        WriteStartElement(sectionName)
        WriteProperties(sourceObject, Nothing, sectionName)
        WriteEndElement()
    End Sub

    Public Sub WriteStartElement(ByVal name As String)
        _xmlWriter.WriteStartElement(name)
    End Sub

    ''' <summary>
    ''' An empty section list counts as every section; a property without the attribute belongs to
    ''' none.
    ''' </summary>
    Private Function HasSection(ByVal propertyInfo As PropertyInfo, ByVal sectionName As String) As Boolean
        Dim attributes As MemberPersistsAttribute() = CType(propertyInfo.GetCustomAttributes(GetType(MemberPersistsAttribute), False), MemberPersistsAttribute())
        If attributes.Count > 0 Then
            Return (attributes(0).SectionList.Count = 0 Or attributes(0).SectionList.Contains(sectionName))
        End If
        Return False
    End Function

End Class
End Namespace
