Public Interface IStandardActuatorDefinitionsSvc
    Sub Export(filePath As String)
    Sub Import(filePath As String)
    ''' <summary>
    ''' NextId has no setter here, so callers cannot assign it through this interface.
    ''' </summary>
    ReadOnly Property NextId As Integer
    ''' <summary>
    ''' The definition with this id, the motor type that a zone's motor index holds.
    ''' </summary>
    Default ReadOnly Property Item(id As Integer) As StandardActuatorDefinition
End Interface
