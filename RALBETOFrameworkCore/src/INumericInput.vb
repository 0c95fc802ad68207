''' <summary>
''' DecimalPlaces uses -1 to mean all places, and no meaning is given for values below -1.
''' </summary>
Public Interface INumericInput

	''' <summary>
	''' Gets or sets a value that indicates whether the live input is selected.
	''' </summary>
	Property IsSelected As Boolean

	''' <summary>
	''' Gets or sets a value that indicates the the prompt for the live input.
	''' For example, prompting for "Speed" when entering a relative shot.
	''' </summary>
	Property Prompt As String

	''' <summary>
	''' Gets or sets a value that indicates the text inside of the live input.
	''' </summary>
	Property Text As String

	''' <summary>
	''' Gets or sets a value that indicates the units of measure for the live input.
	''' </summary>
	Property Units As CoreEnum.StdUnitsEnum

	''' <summary>
	''' Gets or sets a value which represents the number of decimal places to be displayed.  Set to -1 to display all decimal places from the controller.
	''' </summary>
	Property DecimalPlaces As Integer

	''' <summary>
	''' This is a function which will give a string version of whatever 
	'''	standard units enumeration is selected.
	'''	When you just enter an stdunitsenum to the label will appear.
	''' </summary>
	''' <param name="value">The standard units enum value for which you want the text to appear.</param>
	Function StdUnitsEnumToLabel(value As CoreEnum.StdUnitsEnum) As String

	''' <summary>
	''' AllowNegative is a separate flag, independent of any MinValue that INumericInput2 supplies
	''' through NumericSource.
	''' </summary>
	Property Name As String
	Property AllowNegative As Boolean

End Interface
