''' <summary>
''' Numeric limits of a value.
''' </summary>
Public Class NumericLimits
    Implements INumericSource

    ''' Gets or sets the default value.
    Public Property DefaultValue As Double Implements INumericSource.DefaultValue
    ''' Gets or sets the maximum value.
    Public Property MaxValue As Double Implements INumericSource.MaxValue
    ''' Gets or sets the minimum value.
    Public Property MinValue As Double Implements INumericSource.MinValue
    ''' Gets or sets the Id of the value.
    Public Property Id As String
    ''' Gets or sets the Name of the value.
    Public Property Name As String
    ''' Gets or sets a boolean value indicating if the value is binary.
    Public Property IsBinary As Boolean Implements INumericSource.IsBinary
    ''' Creates a new instance of the class.
    '''
    ''' <param name="id">Value identifier</param>
    ''' <param name="name">Value name</param>
    ''' <param name="minValue">Minimum value</param>
    ''' <param name="maxValue">Maximum value</param>
    Public Sub New(ByVal id As String, ByVal name As String, ByVal minValue As Double, ByVal maxValue As Double)
        ' NaN means "no default", and DisplayLimits leaves out the default text in that case.
        Me.New(id, name, minValue, maxValue, Double.NaN)
    End Sub
    ''' Creates a new instance of the class.
    '''
    ''' <param name="id">Value identifier</param>
    ''' <param name="name">Value name</param>
    ''' <param name="minValue">Minimum value</param>
    ''' <param name="maxValue">Maximum value</param>
    ''' <param name="defaultValue">Default value</param>
    Public Sub New(ByVal id As String, ByVal name As String, ByVal minValue As Double, ByVal maxValue As Double, ByVal defaultValue As Double)
        ' id and name must not be Nothing because they are trimmed.
        Me.Id = id.Trim
        Me.Name = name.Trim
        Me.MinValue = minValue
        Me.MaxValue = maxValue
        Me.DefaultValue = defaultValue
    End Sub

    ''' Parses numeric limits of a value.
    '''
    '''<param name="source">An INumericSource instance with the domain.</param>
    '''<returns>String containing domain minimum and maximum values.</returns>
    Public Shared Function DisplayLimits(source As INumericSource) As String
        If source Is Nothing Then Return String.Empty

        Dim minimum = source.MinValue
        Dim maximum = source.MaxValue
        Dim hasDefault = Not Double.IsNaN(source.DefaultValue)
        Dim defaultValue = source.DefaultValue

        Dim isBinary = source.IsBinary

        ' NaN bounds are rejected, so the later IsNaN tests on the bounds always pass and only the
        ' infinity tests decide.
        If Double.IsNaN(minimum) Or Double.IsNaN(maximum) Then
            Throw New Exception(LanguageI18N.I18N_LimitsInvalidException)
        End If

        ' These three cases mean "unconstrained" and show nothing. They are tested before
        ' IsBinary, so a binary source with min = max also returns empty. Validate keeps the same
        ' order, so the text matches the check.
        If minimum = 0 And maximum = 0 Then
            Return String.Empty
        ElseIf minimum = maximum Then
            Return String.Empty
        ElseIf minimum = Double.NegativeInfinity And maximum = Double.PositiveInfinity Then
            Return String.Empty
        ElseIf isBinary Then
            Dim limits = String.Format(LanguageI18N.I18N_ValueMustBeEither, minimum, maximum)
            If hasDefault Then limits &= String.Format(" ({0} = {1})", LanguageI18N.I18N_ValidateDefault, defaultValue)
            Return String.Format(limits, maximum)
        ElseIf minimum = Double.NegativeInfinity And Not Double.IsNaN(maximum) Then ' Maximum value
            Dim limits = LanguageI18N.I18N_LimitsMax
            If hasDefault Then limits &= String.Format(" ({0} = {1})", LanguageI18N.I18N_ValidateDefault, defaultValue)
            Return String.Format(limits, maximum)
        ElseIf Not Double.IsNaN(minimum) And maximum = Double.PositiveInfinity Then ' Minimum value
            Dim limits = LanguageI18N.I18N_LimitsMin
            If hasDefault Then limits &= String.Format(" ({0} = {1})", LanguageI18N.I18N_ValidateDefault, defaultValue)
            Return String.Format(limits, minimum)
        ElseIf Not Double.IsNaN(minimum) And Not Double.IsNaN(maximum) Then ' Min Max
            ' Every comma in the template is replaced by Language.ListSeparator before the numbers
            ' are inserted.
            Dim limits = LanguageI18N.I18N_LimitsMinMax.Replace(",", Language.ListSeparator)
            If hasDefault Then limits &= String.Format(" ({0} = {1})", LanguageI18N.I18N_ValidateDefault, defaultValue)
            Return String.Format(limits, minimum, maximum)
        End If
        Return String.Empty
    End Function
End Class
''' <summary>
''' Common function to validate a value against its numeric limits.
''' </summary>
Public Module NumericValidator
    ''' Validates if value is in its domain.
    '''
    '''<param name="instance">An INumericInput2 instance</param>
    '''<param name="value">Value to be validated.</param>
    '''<param name="message">Error message.</param>
    ''' <returns>True if value is valid; otherwise, false with an error message.</returns>
    Public Function Validate(instance As INumericInput2, ByVal value As Double, ByRef message As String) As Boolean
        ' A missing instance or source means no limits, so any value is accepted.
        If instance Is Nothing Then Return True
        If instance.NumericSource Is Nothing Then Return True
        ' message is assigned only on failure and is left untouched when the value is valid.
        Dim minValue As Double = instance.NumericSource.MinValue
        Dim maxValue As Double = instance.NumericSource.MaxValue
        Dim binary As Boolean = instance.NumericSource.IsBinary

        If Double.IsNaN(minValue) Or Double.IsNaN(maxValue) Then
            Throw New Exception(LanguageI18N.I18N_LimitsInvalidException)
        End If

        If minValue = 0 And maxValue = 0 Then Return True
        If minValue = maxValue Then Return True
        If minValue = Double.NegativeInfinity And maxValue = Double.PositiveInfinity Then Return True

        If binary Then
            ' Exact equality check: with 0 and 1, the value 0.5 is rejected and 1 is accepted.
            If value <> minValue And value <> maxValue Then
                message = String.Format(LanguageI18N.I18N_ValueMustBeEither, minValue, maxValue)
                Return False
            Else
                Return True
            End If
        End If

        ' Maximum value
        If minValue = Double.NegativeInfinity And Not Double.IsNaN(maxValue) Then
            ' The bound is inclusive: a value equal to maxValue is accepted.
            If value > maxValue Then
                message = String.Format(LanguageI18N.I18N_ValidateMax, maxValue)
                Return False
            End If
            Return True
        End If

        ' Minimum value
        If Not Double.IsNaN(minValue) And maxValue = Double.PositiveInfinity Then
            If value < minValue Then
                message = String.Format(LanguageI18N.I18N_ValidateMin, minValue)
                Return False
            End If
            Return True
        End If

        ' Min Max
        If Not Double.IsNaN(minValue) And Not Double.IsNaN(maxValue) Then
            ' Both bounds are inclusive. Example: with 0..10, 10 is accepted and 10.01 is
            ' rejected.
            If value < minValue OrElse value > maxValue Then
                message = String.Format(LanguageI18N.I18N_ValidateMinMax, minValue, maxValue)
                Return False
            End If
            Return True
        End If

        Return True
    End Function
End Module
