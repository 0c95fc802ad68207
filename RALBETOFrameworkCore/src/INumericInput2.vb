''' <summary>
''' Extends INumericInput with an INumericSource that holds minimum, maximum, default and binary
''' settings.
''' </summary>
Public Interface INumericInput2
	Inherits INumericInput

	Property NumericSource As INumericSource
End Interface
