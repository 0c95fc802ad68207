' Shows a numeric value and its units in two labels, lblValue and lblUnits, and exposes them
' through the INumericInput2 and INumericSource interfaces. Setting Text, Units or Height updates
' the labels at once. DecimalPlaces, AllowNegative, IsSelected, Prompt and the source bounds are
' only stored for other code to read. SetValues applies text, units and decimal places in one
' call, and clicks on either label are raised again as the control's own Click.
Imports RALBETO.Framework.Core

Public Class ucDDNumericInput
    Implements INumericInput2, INumericSource

    Private _iUnits As CoreEnum.StdUnitsEnum = CoreEnum.StdUnitsEnum.Seconds
    Private _decimalPlaces As Integer = 0
    Private _allowNegative As Boolean = True
    Private _isSelected As Boolean = False
    Private _prompt As String = CStr(Nothing)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Infinite bounds and a NaN default leave the source unrestricted until a caller sets
        ' limits.
        Me.MinValue = Double.NegativeInfinity
        Me.MaxValue = Double.PositiveInfinity
        Me.DefaultValue = Double.NaN

    End Sub

    Public Overloads Property Text As String Implements INumericInput.Text
        Get
            Return Me.lblValue.Text
        End Get
        Set(Value As String)
            ' The label is measured again only when the text changes, and its width is fitted to
            ' the rendered text in its current font, so a longer value widens lblValue.
            If Me.lblValue.Text <> Value Then
                Me.lblValue.Text = Value
                Me.lblValue.Width = TextRenderer.MeasureText(Me.lblValue.Text, Me.lblValue.Font).Width
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overloads hides the base Height so that both labels resize with the control and stay the
    ''' same height as it.
    ''' </summary>
    Public Overloads Property Height As Integer
        Get
            Return MyBase.Height
        End Get
        Set(Value As Integer)
            lblUnits.Height = Value
            lblValue.Height = Value
            MyBase.Height = Value
        End Set
    End Property

    Public Property DecimalPlaces As Integer Implements INumericInput2.DecimalPlaces
        Get
            Return _decimalPlaces
        End Get
        Set(value As Integer)
            ' The value is only stored, and nothing in this class rounds or formats Text by it.
            _decimalPlaces = value
        End Set
    End Property

    Public Property AllowNegative As Boolean Implements INumericInput2.AllowNegative
        Get
            Return _allowNegative
        End Get
        Set(value As Boolean)
            _allowNegative = value
        End Set
    End Property

    Public Property IsSelected As Boolean Implements INumericInput2.IsSelected
        Get
            Return _isSelected
        End Get
        Set(value As Boolean)
            _isSelected = value
        End Set
    End Property

    Public Property Prompt As String Implements INumericInput2.Prompt
        Get
            Return _prompt
        End Get
        Set(value As String)
            _prompt = value
        End Set
    End Property

    Public Property Units As CoreEnum.StdUnitsEnum Implements INumericInput.Units
        Get
            Return _iUnits
        End Get
        Set(value As CoreEnum.StdUnitsEnum)
            ' Because _iUnits starts as Seconds, assigning Seconds to a new control leaves
            ' lblUnits as it was, while any other value refreshes the label.
            If _iUnits <> value Then
                _iUnits = value
                Me.lblUnits.Text = StdUnitsEnumToLabel(value)
            End If
        End Set
    End Property

    'INumericInput
    Private Property INumericInput_Name As String Implements INumericInput.Name
        Get
            Return Me.Name
        End Get
        Set(Value As String)
            Me.Name = Value
        End Set
    End Property

    Public Property NumericSource As INumericSource Implements INumericInput2.NumericSource
    Public Property MinValue As Double Implements INumericSource.MinValue
    Public Property MaxValue As Double Implements INumericSource.MaxValue
    Public Property DefaultValue As Double Implements INumericSource.DefaultValue
    Public Property IsBinary As Boolean Implements INumericSource.IsBinary

    ''' <summary>
    ''' Text is applied before Units, and decimalPlaces is recorded but does not reformat sValue.
    ''' </summary>
    Public Sub SetValues(sValue As String, iUnits As CoreEnum.StdUnitsEnum, decimalPlaces As Integer)
        Me.Text = sValue
        Me.Units = iUnits
        Me.DecimalPlaces = decimalPlaces
    End Sub

    ''' <summary>
    ''' A click on either label is passed through OnClick, so handlers of the control's Click event
    ''' see clicks on its labels too.
    ''' </summary>
    Private Sub ucNumericInput_Click(sender As Object, e As EventArgs) Handles lblUnits.Click, lblValue.Click
        Me.OnClick(e)
    End Sub

    Public Function StdUnitsEnumToLabel(value As CoreEnum.StdUnitsEnum) As String Implements INumericInput.StdUnitsEnumToLabel
        Select Case value
            Case CoreEnum.StdUnitsEnum.Millimetres
                Return "mm"

            Case CoreEnum.StdUnitsEnum.Seconds
                Return "secs"

            Case CoreEnum.StdUnitsEnum.MM_Per_Sec
                ' The line break stacks the label over two lines, with mm/ above sec.
                Return "mm/" & Environment.NewLine & "sec"

            Case CoreEnum.StdUnitsEnum.Pressure
                Return GetPressureUnits()

            Case CoreEnum.StdUnitsEnum.Temperature
                Return "C"

            Case CoreEnum.StdUnitsEnum.Percentage
                Return "%"

            ' Unmapped units give an empty string, so lblUnits shows nothing.
            Case Else
                Return ""

        End Select
    End Function
End Class
