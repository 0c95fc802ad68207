' Provides a user control that shows a numeric value as text in one label, with its unit label
' beside it inside a SplitContainer whose second panel collapses when the unit has no label. It
' also holds formatting and range settings for the INumericInput2 and INumericSource interfaces;
' the companion ucSTDNumericInputExt module formats and parses the text using DecimalPlaces.
' Clicks on either label raise a shared event carrying the clicked instance, then the control's
' own Click. Selection swaps the colors and drops the painted border, with colors taken from the
' UiStyles module.
Imports RALBETO.Framework.Core.CoreEnum

Namespace UI

    Public Class ucSTDNumericInput
        Implements INumericInput2, INumericSource


        'Events
        Public Shared Event STDNumericFieldClicked(ByRef ucObject As ucSTDNumericInput)
        ''' <summary>
        ''' Raised from lblValue.TextChanged, so it fires for every change of the label text,
        ''' whether made through Text, sValue, SetValues or SetText.
        ''' </summary>
        Public Event ValueChanged As EventHandler

        'fields
        Dim _PressureUnits As String = Nothing
        ''' <summary>
        ''' Number of decimals SetText uses in its F format string; changing it does not reformat
        ''' the text already shown.
        ''' </summary>
        Dim _decimalPlaces As Integer = 2
        Dim _allowNegative As Boolean = True
        Dim _isSelected As Boolean = False
        Dim _prompt As String = Nothing
        Dim _NumericSource As INumericSource

        Private _MinValue As Double
        Private _MaxValue As Double
        Private _DefaultValue As Double

        Private _IsBinary As Boolean

        Public Sub New()

            ' This call is required by the designer.
            InitializeComponent()

            ' These defaults match the DefaultValue attributes on the properties, so the designer
            ' does not write them into form code unless they are changed.
            Me.MinValue = Double.NegativeInfinity
            Me.MaxValue = Double.PositiveInfinity
            Me.DefaultValue = Double.NaN

            ' Add any initialization after the InitializeComponent() call.

        End Sub

        REM // INumericInput
        Public Property setPressureUnits As String
            Get
                Return _PressureUnits
            End Get
            Set(ByVal value As String)
                _PressureUnits = value
                ' Reassigns the current units so the Units setter reruns and the unit label shows
                ' the new pressure text at once.
                Units = _units
            End Set
        End Property

        Public Property DecimalPlaces As Integer Implements INumericInput.DecimalPlaces
            Get
                Return _decimalPlaces
            End Get
            Set(ByVal value As Integer)
                _decimalPlaces = value
            End Set
        End Property

        <System.ComponentModel.DefaultValue(True)>
        Public Property AllowNegative As Boolean Implements INumericInput.AllowNegative
            Get
                Return _allowNegative
            End Get
            Set(ByVal value As Boolean)
                _allowNegative = value
            End Set
        End Property

        Public Property IsSelected As Boolean Implements INumericInput.IsSelected
            Get
                Return _isSelected
            End Get
            Set(ByVal value As Boolean)
                ' Acts only on a real change: selected gives a ButtonSelectedColor background with
                ' white text, deselected a white background with black text; OnPaint draws the
                ' border only while deselected.
                If _isSelected <> value Then
                    _isSelected = value
                    If _isSelected Then
                        BackColor = ButtonSelectedColor
                        ForeColor = Color.White
                    Else
                        BackColor = Color.White
                        ForeColor = Color.Black
                    End If
                End If
            End Set
        End Property

        Public Property Prompt As String Implements INumericInput.Prompt
            Get
                Return _prompt
            End Get
            Set(ByVal value As String)
                _prompt = value
            End Set
        End Property

        Public Overloads Property Text As String Implements INumericInput.Text
            Get
                Return lblValue.Text
            End Get
            Set(ByVal value As String)
                ' Skipping identical text avoids a TextChanged, and so a ValueChanged, when
                ' nothing changed; the label is then resized to the measured width of the new text
                ' in its font.
                If lblValue.Text <> value Then
                    lblValue.Text = value
                    lblValue.Width = TextRenderer.MeasureText(lblValue.Text, lblValue.Font).Width
                End If
            End Set
        End Property

        Private Sub lblValue_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lblValue.TextChanged
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Stored as Byte and starting at None, which maps to no unit label until Units is set.
        ''' </summary>
        Dim _units As Byte = StdUnitsEnum.None
        Public Property Units As StdUnitsEnum Implements INumericInput.Units
            Get
                Return _units
            End Get
            Set(ByVal value As StdUnitsEnum)
                ' Starts from the with-units layout, then centers the value and collapses the unit
                ' panel when the label is empty or whitespace; Distance shows "mm" beside a
                ' right-aligned value, while None reaches Case Else and the value is centered.
                _units = value
                lblValue.TextAlign = ContentAlignment.MiddleRight
                SplitContainer.Panel2Collapsed = False
                lblUnits.Text = StdUnitsEnumToLabel(value)
                lblUnits.Visible = Not String.IsNullOrWhiteSpace(lblUnits.Text)
                If lblUnits.Visible = False Then
                    lblValue.TextAlign = ContentAlignment.MiddleCenter
                    SplitContainer.Panel2Collapsed = True
                End If
            End Set
        End Property

        ' The names the program's forms use for Text and Units.
        Public Property sValue As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Property iUnits As StdUnitsEnum
            Get
                Return Units
            End Get
            Set(ByVal value As StdUnitsEnum)
                Units = value
            End Set
        End Property

        Private Property INumericInput_Name As String Implements INumericInput.Name
            Get
                Return Me.Name
            End Get
            Set(ByVal value As String)
                Me.Name = value
            End Set
        End Property

        ''' <summary>
        ''' Hidden from the property grid and not serialized by the designer, so it is assigned at
        ''' run time, for example through SetNumericSource.
        ''' </summary>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        <System.ComponentModel.Browsable(False)>
        Public Property NumericSource As INumericSource Implements INumericInput2.NumericSource
            Get
                Return _NumericSource
            End Get
            Set(ByVal value As INumericSource)
                _NumericSource = value
            End Set
        End Property

        <System.ComponentModel.DefaultValue(Double.NegativeInfinity)>
        Public Property MinValue As Double Implements INumericSource.MinValue
            Get
                Return _MinValue
            End Get
            Set(ByVal value As Double)
                _MinValue = value
            End Set
        End Property

        <System.ComponentModel.DefaultValue(Double.PositiveInfinity)>
        Public Property MaxValue As Double Implements INumericSource.MaxValue
            Get
                Return _MaxValue
            End Get
            Set(ByVal value As Double)
                _MaxValue = value
            End Set
        End Property

        <System.ComponentModel.DefaultValue(Double.NaN)>
        Public Property DefaultValue As Double Implements INumericSource.DefaultValue
            Get
                Return _DefaultValue
            End Get
            Set(ByVal value As Double)
                _DefaultValue = value
            End Set
        End Property

        Public Property IsBinary As Boolean Implements INumericSource.IsBinary
            Get
                Return _IsBinary
            End Get
            Set(ByVal value As Boolean)
                _IsBinary = value
            End Set
        End Property

        ''' <summary>
        ''' Sets the text exactly as given; decimalPlaces is only stored for later SetText calls and
        ''' does not reformat sValue.
        ''' </summary>
        Public Sub SetValues(ByVal sValue As String, ByVal iUnits As StdUnitsEnum, ByVal decimalPlaces As Integer)
            Text = sValue
            Units = iUnits
            Me.DecimalPlaces = decimalPlaces
        End Sub

        ''' <summary>
        ''' Handles clicks on both labels, raising the shared event first, which every subscriber
        ''' receives from every instance with the sender passed by reference, then OnClick so
        ''' handlers of this control's own Click event also run.
        ''' </summary>
        Private Sub ucSTDNumericInput_Click(sender As Object, e As EventArgs) Handles lblValue.Click, lblUnits.Click
            RaiseEvent STDNumericFieldClicked(Me)
            Me.OnClick(New EventArgs)
        End Sub

        Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            ' Skipped while selected, so the selected color fills the control with no grey border.
            If _isSelected = False Then
                ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, NumericInputBorderColor, ButtonBorderStyle.Solid)
            End If
        End Sub

        Public Function StdUnitsEnumToLabel(ByVal value As StdUnitsEnum) As String Implements INumericInput.StdUnitsEnumToLabel
            Select Case value
                Case StdUnitsEnum.Distance
                    Return "mm"
                Case StdUnitsEnum.Secs
                    Return "secs"
                Case StdUnitsEnum.Speed
                    ' The line break makes the Speed label render on two lines, "mm/" above "sec".
                    Return "mm/" & Environment.NewLine & "sec"
                Case StdUnitsEnum.Pressure
                    ' With nothing set through setPressureUnits the label is "psi"; an empty or
                    ' whitespace string gives a blank label, which the Units setter then hides.
                    If _PressureUnits Is Nothing Then
                        Return "psi"
                    Else
                        Return _PressureUnits
                    End If
                Case StdUnitsEnum.Temperature
                    Return "C"
                Case StdUnitsEnum.Percent
                    Return "%"
                Case StdUnitsEnum.Msecs
                    Return "ms"
                Case StdUnitsEnum.Current
                    Return "A"
                ' None and any unlisted value give an empty label, which hides the unit panel.
                Case Else
                    Return String.Empty
            End Select
        End Function

    End Class

    Public Module ucSTDNumericInputExt
        ''' <summary>
        ''' Builds a format such as "{0:F2}" from DecimalPlaces; with 2, 3.14159 becomes "3.14", and
        ''' with 0 it becomes "3".
        ''' </summary>
        Public Sub SetText(ByVal ucInput As ucSTDNumericInput, ByVal value As Double)
            ucInput.Text = String.Format("{0:F" & ucInput.DecimalPlaces.ToString & "}", value)
        End Sub

        Public Function GetDouble(ByVal ucInput As ucSTDNumericInput) As Double
            ' Double.Parse uses the current culture and throws FormatException on empty or
            ' non-numeric text, so the label must hold a number.
            Dim val As Double = Double.Parse(ucInput.Text)
            GetDouble = val
        End Function

        Public Sub SetNumericSource(ByVal ucInput As ucSTDNumericInput)
            ' Points the control at its own INumericSource implementation, so MinValue, MaxValue,
            ' DefaultValue and IsBinary come from its own properties.
            Dim iface As INumericSource = ucInput
            ucInput.NumericSource = iface
        End Sub
    End Module

    ''' <summary>
    ''' Shared colors, brush and images, created once when the module is first used.
    ''' </summary>
    Public Module UiStyles
        Public ReadOnly PaleBackgroundColor As Color = Color.FromArgb(247, 247, 247)
        Public ReadOnly LightTextColor As Color = Color.White
        Public ReadOnly DarkTextColor As Color = Color.Black
        Public ReadOnly MainMenuBackgroundColor As Color = ColorTranslator.FromHtml("#364860")
        Public ReadOnly HomeButtonBackgroundColor As Color = ColorTranslator.FromHtml("#358DCA")
        Public ReadOnly DarkBackgroundColor As Color = ColorTranslator.FromHtml("#364860")
        Public ReadOnly LightBackgroundColor As Color = ColorTranslator.FromHtml("#358DCA")
        Public ReadOnly ButtonSelectedColor As Color = ColorTranslator.FromHtml("#358DCA")
        ''' <summary>
        ''' Must stay below ButtonSelectedColor: module fields initialize in declaration order, and
        ''' above it the brush would be built from a default, empty Color.
        ''' </summary>
        Public ReadOnly ButtonSelectedBrush As Brush = New SolidBrush(ButtonSelectedColor)
        Public ReadOnly ActionButtonColor As Color = ColorTranslator.FromHtml("#358DCA")
        Public ReadOnly NumericInputBorderColor As Color = ColorTranslator.FromHtml("#979797")
        ''' <summary>
        ''' Loaded from resources once; every reader gets the same Image instance.
        ''' </summary>
        Public ReadOnly UncheckedImage As Image = My.Resources.CheckNotSelected
        Public ReadOnly KeyPadClose As Image = My.Resources.BlueClose
        Public ReadOnly InvalidStepColor As Color = Color.Tomato
        Public ReadOnly DisabledForeColor As Color = ColorTranslator.FromHtml("#C1C1C1")
        Public ReadOnly BrightYellow As Color = ColorTranslator.FromHtml("#FFFF00")
    End Module
End Namespace
