' Lets a type recall its state from an XmlElement and save it to an XmlWriter for an owner.
Imports System.Xml

Namespace XML
    Public Interface IRecallSave
        Sub Recall(elem As XmlElement, suppressPrompt As Boolean, owner As Object, pressureUnits As Globals.PressureUnitsType)
        Sub Save(writer As XmlWriter, owner As Object)
    End Interface
End Namespace
