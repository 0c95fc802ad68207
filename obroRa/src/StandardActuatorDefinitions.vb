' Declares an XML-serializable setup record and a container of actuator definitions, which keeps
' them in an observable collection so listeners hear of each change; Add appends there.
Imports System.Xml.Serialization
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized

<XmlRoot("Setup")> Public Class SetupNew
    Public Sub New()

    End Sub

    ''' <summary>
    ''' ControllerType is written as an attribute of the Setup element, while FullName and Name
    ''' serialize as child elements.
    ''' </summary>
    <XmlAttribute("ControllerType")> Public Property ControllerType() As Integer
    Public Property FullName() As String
    Public Property Name() As String
End Class

Public Class StandardActuatorDefinitions


    Public Property Definitions() As ObservableCollection(Of StandardActuatorDefinition) = New ObservableCollection(Of StandardActuatorDefinition)

    Public Sub New()
        AddHandler Definitions.CollectionChanged, Sub(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)


                                                  End Sub
    End Sub


    Public Sub Add(ByVal standardDefinition As StandardActuatorDefinition)
        Definitions.Add(standardDefinition)
    End Sub

End Class
