''' <summary>
''' Lets an implementer report through IsImmediate whether it acts immediately.
''' </summary>
Public Interface IImmediate
    ReadOnly Property IsImmediate() As Boolean
End Interface
