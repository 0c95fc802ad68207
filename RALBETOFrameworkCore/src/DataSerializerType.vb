''' <summary>
''' Names the two data serialization formats a caller can choose: JSON or XML.
''' </summary>
Public Enum DataSerializerType
	Json
	Xml
End Enum
