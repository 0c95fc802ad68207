' Exposes an XmlSchemaSet describing recipe files.
Option Explicit On

Imports System.Xml.Schema

Public Interface IRecipeFileSchema
    ReadOnly Property Schemas As XmlSchemaSet
End Interface
