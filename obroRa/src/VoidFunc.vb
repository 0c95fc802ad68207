''' <summary>
''' A delegate type for parameterless subroutines that return no value.
''' </summary>
Public Delegate Sub VoidFunc()
