Namespace XML
''' <summary>
''' Names the XML element that a persisted class is written as (XmlClass reads Name).
''' </summary>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=False, Inherited:=False)>
Public Class ClassPersistsAttribute
    Inherits Attribute
    Public Name As String

    Public Sub New(name As String)
        Me.Name = name
    End Sub
End Class
End Namespace
