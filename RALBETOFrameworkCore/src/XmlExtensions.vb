Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Xml

Public Module XmlExtensions
    <Extension>
    Function GetBytes(ByVal doc As XmlDocument) As Byte()
        ' This uses the encoding the XML declaration names, or UTF-8 when none is declared.
        Dim decl As XmlDeclaration = TryCast(doc.FirstChild, XmlDeclaration)
        Dim enc As Encoding = If(decl IsNot Nothing AndAlso Not String.IsNullOrEmpty(decl.Encoding), Encoding.GetEncoding(decl.Encoding), Encoding.UTF8)
        Return enc.GetBytes(doc.OuterXml)
    End Function

End Module
