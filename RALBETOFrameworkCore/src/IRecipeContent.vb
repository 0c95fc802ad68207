''' <summary>
''' Exposes recipe content as an XML document along with its UTC modification time.
''' </summary>
Public Interface IRecipeContent
	ReadOnly Property Document As Xml.XmlDocument
	ReadOnly Property UtcModifyTime As DateTime
End Interface
