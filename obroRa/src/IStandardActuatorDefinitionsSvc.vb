''' <summary>
''' Imports and exports standard actuator definitions by file path, looks them up by integer id, and
''' gives the next id.
''' </summary>
Public Interface IStandardActuatorDefinitionsSvc
    Sub Export(filePath As String)
    Sub Import(filePath As String)
    ReadOnly Property NextId As Integer
    Default ReadOnly Property Item(id As Integer) As StandardActuatorDefinition
End Interface
