''' <summary>
''' Nothing here requires DefaultValue to lie between MinValue and MaxValue, or MinValue to be below
''' MaxValue.
''' </summary>
Public Interface INumericSource

	''' <summary>
	''' This is the minimum value that a live input can have.
	''' </summary>
	Property MinValue As Double

	''' <summary>
	''' This is the maximum value that a live input can have.
	''' </summary>
	Property MaxValue As Double

	''' <summary>
	''' This is the default value for a live input.
	''' </summary>
	Property DefaultValue As Double

	''' <summary>
	''' This boolean is supposed to tell you whether or not the value
	''' should be zero or one (i.e., a digital value).
	''' </summary>
	Property IsBinary As Boolean

End Interface
