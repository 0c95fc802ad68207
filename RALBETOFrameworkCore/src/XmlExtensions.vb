Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Xml

Public Module XmlExtensions
    <Extension>
    Function GetBytes(ByVal doc As XmlDocument) As Byte()
        ' This uses the system ANSI code page, not whatever encoding the XML declaration names, so
        ' characters outside that code page are lost.
        Return Encoding.Default.GetBytes(doc.OuterXml)
    End Function

End Module
