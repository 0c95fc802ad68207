' Lets a type supply its own XML element name as a string.
Namespace XML
    Public Interface IElementName
        Function GetElementName() As String
    End Interface
End Namespace
