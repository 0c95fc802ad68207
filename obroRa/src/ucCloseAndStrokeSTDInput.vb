' Shows a numeric value next to a units label inside a split container, with a selected highlight
' and click notification. Setting sValue resizes the value label to fit its text. Setting iUnits
' maps the unit to a label string and collapses the units panel when that string is blank. For
' pressure, the label is a caller-supplied string if one is set, otherwise "psi". It is worked out
' only when iUnits is assigned, so setPressureUnits must be set first. Clicking either label
' raises a shared event carrying this instance, then the control's own Click.
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Core.CoreEnum

Public Class ucCloseAndStrokeSTDInput

    ''' <summary>
    ''' Shared event, so one handler receives clicks from every instance and tells them apart by the
    ''' argument.
    ''' </summary>
    Public Shared Event STDNumericFieldClicked(ByRef ucObject As ucCloseAndStrokeSTDInput)

    ''' <summary>
    ''' Nothing makes pressure labels fall back to "psi". It is read only while iUnits is being set,
    ''' so changing it later leaves an already shown label as it was.
    ''' </summary>
    Private _PressureUnits As String = Nothing

    Public Property setPressureUnits As String
        Get
            Return _PressureUnits
        End Get
        Set(value As String)
            _PressureUnits = value
        End Set
    End Property

    ''' <summary>
    ''' Stored only; nothing in this class formats sValue with it.
    ''' </summary>
    Private _decimalPlaces As Integer = 2
    Public Property DecimalPlaces() As Integer
        Get
            Return _decimalPlaces
        End Get
        Set(Value As Integer)
            _decimalPlaces = Value
        End Set
    End Property

    Private _isSelected As Boolean = False
    ''' <summary>
    ''' Get or sets the selected state of the control
    ''' </summary>
    Public Property IsSelected() As Boolean
        Get
            Return _isSelected
        End Get
        Set(ByVal Value As Boolean)
            ' Colors change only on a real state change; an unchanged assignment does nothing.
            If _isSelected <> Value Then
                _isSelected = Value

                If _isSelected Then
                    ' When selected, onPaint also skips the border, so this background alone marks
                    ' the selection.
                    Me.BackColor = UiStyles.ButtonSelectedColor
                    Me.ForeColor = Color.White
                Else
                    Me.BackColor = Color.White
                    Me.ForeColor = Color.Black
                End If
            End If
        End Set
    End Property

    Private _prompt As String = Nothing
    Public Property Prompt As String
        Get
            Return Me._prompt
        End Get
        Set(value As String)
            Me._prompt = value
        End Set
    End Property

    'Use of property because of Width change when setting the text (because of autosize)
    Public Property sValue() As String
        Get
            Return Me.lblValue.Text
        End Get
        Set(Value As String)
            ' Equal text is skipped, so the label is not measured again.
            If Me.lblValue.Text <> Value Then
                Me.lblValue.Text = Value
                ' The label width follows the measured width of its text in its own font.
                Me.lblValue.Width = TextRenderer.MeasureText(Me.lblValue.Text, Me.lblValue.Font).Width
            End If
        End Set
    End Property

    Private _units As StdUnitsEnum = StdUnitsEnum.None
    ''' <summary>
    ''' Gets or sets the units of the control
    ''' </summary>
    Public Property iUnits() As StdUnitsEnum
        Get
            Return Me._units
        End Get
        Set(value As StdUnitsEnum)
            Me._units = value

            ' These defaults are reapplied on every assignment, so going from a unitless value
            ' back to a unit restores the right-aligned, two-panel layout.
            Me.lblValue.TextAlign = ContentAlignment.MiddleRight
            Me.SplitContainer.Panel2Collapsed = False
            Me.lblUnits.Text = StdUnitsEnumToLabel(value)
            Me.lblUnits.Visible = Not String.IsNullOrWhiteSpace(Me.lblUnits.Text)
            ' None, or any value not listed in StdUnitsEnumToLabel, yields String.Empty. The value
            ' is then centered and panel 2 collapsed, so the value fills the control.
            If Not Me.lblUnits.Visible Then
                Me.lblValue.TextAlign = ContentAlignment.MiddleCenter
                Me.SplitContainer.Panel2Collapsed = True
            End If
        End Set
    End Property

    Private Property INumericInput_Name() As String
        Get
            Return Me.Name
        End Get
        Set(value As String)
            Me.Name = value
        End Set
    End Property


    ''' <summary>
    ''' The value is set before the units, and the units layout is recomputed on each call.
    ''' DecimalPlaces is only stored.
    ''' </summary>
    Public Sub SetValues(sValue As String, iUnits As StdUnitsEnum, decimalPlaces As Integer)
        Me.sValue = sValue
        Me.iUnits = iUnits
        Me.DecimalPlaces = decimalPlaces
    End Sub

    ''' <summary>
    ''' Only the two labels are wired here. The shared event fires first, then OnClick, so instance
    ''' Click handlers see the same click afterward.
    ''' </summary>
    Private Sub ucSTDNumericInput_Click(sender As Object, e As EventArgs) Handles lblValue.Click, lblUnits.Click
        RaiseEvent STDNumericFieldClicked(Me)
        Me.OnClick(New EventArgs)
    End Sub

    Protected Overrides Sub onPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The border is drawn only when unselected.
        If Not Me._isSelected Then
            ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, UiStyles.NumericInputBorderColor, ButtonBorderStyle.Solid)
        End If
    End Sub

    Public Function StdUnitsEnumToLabel(value As StdUnitsEnum) As String
        Select Case value
            Case StdUnitsEnum.Millimeters
                Return "mm"
            Case StdUnitsEnum.Seconds
                Return "secs"
            Case StdUnitsEnum.Speed
                ' The line break stacks the speed unit over two lines in the narrow units panel.
                Return "mm/" & Environment.NewLine & "sec"
            Case StdUnitsEnum.Pressure
                ' A pressure unit given through setPressureUnits overrides the default.
                If _PressureUnits Is Nothing Then
                    Return "psi"
                Else
                    Return _PressureUnits
                End If
            Case StdUnitsEnum.Temperature
                Return "C"
            Case StdUnitsEnum.Percent
                Return "%"
            Case StdUnitsEnum.milliseconds
                Return "ms"
            Case StdUnitsEnum.Amps
                Return "A"
        End Select
        Return String.Empty
    End Function

End Class
