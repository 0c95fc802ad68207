Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Reads the standard actuator definitions from an XML file (StandardActuatorDefinitions
''' serialized) and looks them up by motor type index.
''' </summary>
Public Class StandardActuatorDefinitionsSvc
    Implements IStandardActuatorDefinitionsSvc

    Private ReadOnly _filePath As String
    Private _definitions As New StandardActuatorDefinitions

    Public Sub New(filePath As String)
        _filePath = filePath
        If File.Exists(filePath) Then _definitions = Load(filePath)
    End Sub

    Private Shared Function Load(filePath As String) As StandardActuatorDefinitions
        Using stream = File.OpenRead(filePath)
            Return DirectCast(New XmlSerializer(GetType(StandardActuatorDefinitions)).Deserialize(stream), StandardActuatorDefinitions)
        End Using
    End Function

    ''' <summary>
    ''' The definition with this motor type index, or Nothing when there is none.
    ''' </summary>
    Default Public ReadOnly Property Item(id As Integer) As StandardActuatorDefinition Implements IStandardActuatorDefinitionsSvc.Item
        Get
            Return _definitions.Definitions.FirstOrDefault(Function(d) d.Id = id)
        End Get
    End Property

    Public ReadOnly Property NextId As Integer Implements IStandardActuatorDefinitionsSvc.NextId
        Get
            Return If(_definitions.Definitions.Count = 0, 1, _definitions.Definitions.Max(Function(d) d.Id) + 1)
        End Get
    End Property

    Public Sub Export(filePath As String) Implements IStandardActuatorDefinitionsSvc.Export
        Using stream = File.Create(filePath)
            Dim serializer As New XmlSerializer(GetType(StandardActuatorDefinitions))
            serializer.Serialize(stream, _definitions)
        End Using
    End Sub

    ''' <summary>
    ''' Replaces the definitions with those in filePath and keeps them in the service's own file.
    ''' </summary>
    Public Sub Import(filePath As String) Implements IStandardActuatorDefinitionsSvc.Import
        _definitions = Load(filePath)
        Directory.CreateDirectory(Path.GetDirectoryName(_filePath))
        Export(_filePath)
    End Sub
End Class
