''' <summary>
''' A touch keypad control edits a number or a password in a text box and reports the result through
''' events, leaving the caller to act on it. Input arrives from the digit buttons or from the
''' keyboard, and both paths insert at the caret through UpdateDisplay. On each text change the
''' control trims extra decimal places and enables OK only for numeric text. A constructor or the
''' NumericInputSource setter decides which buttons are enabled and whether the text is masked. On
''' load, limits from the source fill the limits label, and OK checks them before raising
''' KeyPadValueChanged.
''' </summary>
Public Class KeyPad


    ''' <summary>
    ''' Raised by OK with the raw display text, only after the text is numeric and any limit check
    ''' has passed.
    ''' </summary>
    Public Event KeyPadValueChanged(numericInputText As String)
    Public Event KeyPadCancel()

    ''' <summary>
    ''' Maximum digits after the decimal separator; 0 disables the dot button and skips the
    ''' truncation in txtDisplay_TextChanged.
    ''' </summary>
    Dim _decimalPlaces As Integer = 0
    Dim _numericInput As INumericInput = Nothing
    ''' <summary>
    ''' Set only by the two parameterised constructors; TextChanged and Load read it to keep the dot
    ''' disabled for passwords.
    ''' </summary>
    Dim _ispassword As Boolean = False


    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' OK starts disabled until TextChanged finds numeric text.
        If UI.Helper.DesignMode = False Then
            btYes.Enabled = False
            btnDot.Text = Language.NumberDecimalSeparator
        End If


    End Sub

    Public Property NumericInputSource As INumericInput
        Get
            Return _numericInput
        End Get
        Set(value As INumericInput)
            _numericInput = value
            _decimalPlaces = value.DecimalPlaces
            Me.Prompt = value.Prompt

            If IsPasswordUnits(value.Units) Then
                txtDisplay.PasswordChar = "*"c
                btnDot.Enabled = False
                btnMinus.Enabled = False
            Else
                txtDisplay.PasswordChar = Nothing
                btnDot.Enabled = value.DecimalPlaces > 0
                btnMinus.Enabled = value.AllowNegative
            End If

            ' Runs last, so its prompt and PasswordChar choices win over those set just above.
            UpdateTextAndValue()


        End Set
    End Property

    Public Property Display As String
        Get
            Return txtDisplay.Text
        End Get
        Set(value As String)
            txtDisplay.Text = value
        End Set
    End Property

    Public Property Prompt As String
        Get
            Return lblPrompt.Text
        End Get
        Set(value As String)
            lblPrompt.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the current selection with sVal and puts the caret one place after the insert
    ''' point. For example, "1234" with selection start 1 and length 2, given "9", gives "194" with
    ''' the caret at 2.
    ''' </summary>
    Private Sub UpdateDisplay(sVal As String)
        Dim s As String = txtDisplay.Text
        Dim st As Integer = txtDisplay.SelectionStart
        Dim sl As Integer = txtDisplay.SelectionLength
        Dim strmid = s.Substring(st + sl)
        Dim strstart = s.Substring(0, st)
        txtDisplay.Text = strstart + sVal + strmid
        txtDisplay.SelectionStart = st + 1


    End Sub

    Private Sub txtDisplay_TextChanged(sender As Object, e As EventArgs) Handles txtDisplay.TextChanged
        ' When no decimal places are allowed, the text is neither trimmed nor checked for the
        ' separator.
        If _decimalPlaces > 0 Then
            Dim decimalPointIndex = txtDisplay.Text.IndexOf(Language.NumberDecimalSeparator)
            ' The dot stays enabled only while no separator is present and the input is not a
            ' password.
            btnDot.Enabled = (_decimalPlaces > 0) AndAlso (decimalPointIndex = -1) AndAlso (If(_ispassword = True, False, True))

            If decimalPointIndex <> -1 Then
                decimalPointIndex += 1
                ' Example with 2 places: "3.141" puts the separator at 1, so the index becomes 2
                ' and 5 - 2 = 3 digits follow. The text is cut to "3.14", and setting Text runs
                ' this handler again, which then finds only 2 digits.
                Dim dpPlaces = txtDisplay.Text.Length - decimalPointIndex
                If dpPlaces > _decimalPlaces Then
                    txtDisplay.Text = txtDisplay.Text.Substring(0, decimalPointIndex + _decimalPlaces)
                End If
            End If

        End If
        btYes.Enabled = IsNumeric(txtDisplay.Text)
    End Sub

    Private Sub btnMinus_Click(sender As Object, e As EventArgs) Handles btnMinus.Click
        NegateText()
        txtDisplay.Focus()
    End Sub

    Private Sub inputButton_Click(sender As Object, e As EventArgs) Handles _
         btnDot.Click, btn9.Click, btn8.Click, btn7.Click, btn6.Click, btn5.Click, btn4.Click, btn3.Click, btn2.Click,
        btn1.Click, btn0.Click

        ' Each button's caption, trimmed, is the text it inserts, so the dot button inserts
        ' whatever separator _I18NUpdate wrote on it.
        UpdateDisplay(Trim(DirectCast(sender, Button).Text))
        txtDisplay.Focus()
    End Sub

    ''' <summary>
    ''' Toggles a leading minus sign; an empty display becomes "-".
    ''' </summary>
    Private Sub NegateText()
        If txtDisplay.Text.Length > 0 AndAlso txtDisplay.Text(0) = "-"c Then
            txtDisplay.Text = txtDisplay.Text.Substring(1)
        Else
            txtDisplay.Text = "-" & txtDisplay.Text
        End If
    End Sub

    Sub txtDisplay_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDisplay.KeyPress
        ' Backspace is left to the text box so it deletes at the caret in the normal way.
        If e.KeyChar = ControlChars.Back Then
            e.Handled = False

        Else
            e.Handled = True    'Stop all keys except Backspace


            If e.KeyChar = Language.NumberDecimalSeparator Then
                ' A typed separator is honoured only when the dot button is enabled, so typed and
                ' clicked input follow the same rules.
                If btnDot.Enabled Then
                    UpdateDisplay(Language.NumberDecimalSeparator)
                End If
            ElseIf e.KeyChar = "-"c Then
                If btnMinus.Enabled Then
                    NegateText()
                End If
            ElseIf e.KeyChar = "+"c Then
                ' Plus only removes a leading minus, whatever the state of the minus button.
                If txtDisplay.Text.Length > 0 AndAlso txtDisplay.Text(0) = "-"c Then
                    txtDisplay.Text = txtDisplay.Text.Substring(1)
                End If
            ElseIf (e.KeyChar >= "0"c) And (e.KeyChar <= "9"c) Then
                UpdateDisplay(e.KeyChar)

            End If

        End If

    End Sub

    Private Sub btYes_Click(sender As Object, e As EventArgs) Handles btYes.Click
        ' IsNumeric gates OK before any limit check.
        If Not IsNumeric(txtDisplay.Text) Then
            UI.MessageBox.Show(LanguageI18N.I18N_EnterValidNumeric, MessageBoxButtons.OK)
        Else
            ' If it's a numeric key pad and has limits then validate
            ' If it's a password or not a NumericInput2 subtype then that's valued enough
            Dim interface2 = TryCast(NumericInputSource, INumericInput2)

            If interface2 IsNot Nothing Then
                If interface2.NumericSource IsNot Nothing Then
                    Dim ParsedValue As Double
                    ' If the text passes IsNumeric but not Double.TryParse, the limit check is
                    ' skipped and the value is still raised.
                    If Double.TryParse(txtDisplay.Text, ParsedValue) Then
                        Dim ErrorMessage As String = String.Empty

                        If Not NumericValidator.Validate(interface2, ParsedValue, ErrorMessage) Then
                            ' Requires the source object to be a Control whose top-level control
                            ' is a Form, so that the message box gets that form as its owner.
                            Dim ParentForm As Form = DirectCast(DirectCast(Me.NumericInputSource, Control).TopLevelControl, Form)
                            UI.MessageBox.Show(ErrorMessage, MessageBoxButtons.OK, Nothing, False, ParentForm)

                            ' A failed limit check returns without raising KeyPadValueChanged, so
                            ' the keypad stays open for correction.
                            Return
                        End If

                    End If
                End If

            End If

            RaiseEvent KeyPadValueChanged(txtDisplay.Text)
        End If

    End Sub

    ''' <summary>
    ''' Always removes the last character, whatever the caret position, and then moves the caret to
    ''' the end.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If txtDisplay.TextLength > 0 Then
            txtDisplay.Text = txtDisplay.Text.Substring(0, txtDisplay.TextLength - 1)
            txtDisplay.SelectionStart = txtDisplay.Text.Length
        End If
    End Sub


    ''' <summary>
    ''' Only hides the control; it does not dispose it or raise an event.
    ''' </summary>
    Public Sub KillMe()
        Me.Visible = False
    End Sub

    Public Sub New(unit As CoreEnum.StdUnitsEnum, value As String, DecimalPlaces As Integer)
        ' Me.New runs InitializeComponent and the base setup first; in design mode nothing more is
        ' done.
        Me.New()
        If UI.Helper.DesignMode Then Return

        _decimalPlaces = DecimalPlaces
        Me.Display = value
        ' OK gets the home-button colour and every other button the dark background.
        For Each B As Button In Me.Controls.OfType(Of Button)()
            If B Is btYes Then
                B.BackColor = UI.UiStyles.HomeButtonBackgroundColor
            Else
                B.BackColor = UI.UiStyles.DarkBackgroundColor
            End If

        Next

        ' Outside the password case, btnMinus keeps its designer state; Load may still disable it
        ' when limits forbid negatives.
        _ispassword = IsPasswordUnits(unit)

        If _ispassword Then    'We have a password
            txtDisplay.PasswordChar = "*"c
            btnDot.Enabled = False
            btnMinus.Enabled = False
        Else
            txtDisplay.PasswordChar = Nothing
        End If

        Select Case unit

            Case CoreEnum.StdUnitsEnum.Number, CoreEnum.StdUnitsEnum.None
                lblPrompt.Text = LanguageI18N.I18N_EnterValue
            Case CoreEnum.StdUnitsEnum.Distance
                lblPrompt.Text = LanguageI18N.I18N_EnterDistance

            Case CoreEnum.StdUnitsEnum.Secs
                lblPrompt.Text = LanguageI18N.I18N_EnterTimeScale
            Case CoreEnum.StdUnitsEnum.Speed
                lblPrompt.Text = LanguageI18N.I18N_EnterVelocity
            Case CoreEnum.StdUnitsEnum.Pressure
                lblPrompt.Text = LanguageI18N.I18N_EnterPressure

            Case CoreEnum.StdUnitsEnum.Temperature
                lblPrompt.Text = LanguageI18N.I18N_EnterTemperature

            Case CoreEnum.StdUnitsEnum.MasterPassword
                lblPrompt.Text = LanguageI18N.I18N_MasterPwd
            Case CoreEnum.StdUnitsEnum.ProductionPassword
                lblPrompt.Text = LanguageI18N.I18N_ProductionPwd
            Case CoreEnum.StdUnitsEnum.SetupPassword
                lblPrompt.Text = LanguageI18N.I18N_SetupPwd
            Case CoreEnum.StdUnitsEnum.Password
                lblPrompt.Text = LanguageI18N.I18N_EnterPwd
            ' Units with no case of their own fall back to the generic "enter value" prompt.
            Case Else
                lblPrompt.Text = LanguageI18N.I18N_EnterValue
        End Select

    End Sub

    Public Sub New(sourceobj As INumericInput)
        Me.New()
        If UI.Helper.DesignMode Then Return


        ' The setter sets decimal places, the prompt, button states and the display text from the
        ' source.
        NumericInputSource = sourceobj

        ' Masking is applied again after the setter, because UpdateTextAndValue clears
        ' PasswordChar whenever the source gives a prompt.
        _ispassword = IsPasswordUnits(sourceobj.Units)

        If _ispassword Then 'We have a password
            txtDisplay.PasswordChar = "*"c
            btnDot.Enabled = False
            btnMinus.Enabled = False
        Else
            btnMinus.Enabled = sourceobj.AllowNegative
            txtDisplay.PasswordChar = Nothing
        End If


        For Each B As Button In Me.Controls.OfType(Of Button)()
            If B Is btYes Then
                B.BackColor = UI.UiStyles.HomeButtonBackgroundColor
            Else
                B.BackColor = UI.UiStyles.DarkBackgroundColor
            End If
        Next
        ' Selecting all text means the first digit entered replaces the whole value, since
        ' UpdateDisplay overwrites the selection.
        txtDisplay.SelectAll()

    End Sub

    ''' <summary>
    ''' Exactly four units count as passwords; they mask the text and disable the dot and minus
    ''' buttons.
    ''' </summary>
    Friend Shared Function IsPasswordUnits(units As CoreEnum.StdUnitsEnum) As Boolean
        Select Case units
            Case CoreEnum.StdUnitsEnum.MasterPassword, CoreEnum.StdUnitsEnum.ProductionPassword,
            CoreEnum.StdUnitsEnum.SetupPassword, CoreEnum.StdUnitsEnum.Password
                Return True
            Case Else
                Return False
        End Select
    End Function

    Private Sub KeyPadForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DesignMode Then Return

        ' Unsubscribed in KeyPad_Disposed so that the static event does not keep a disposed keypad
        ' alive.
        AddHandler Language.LanguageChanged, AddressOf Language_LanguageChanged

        _I18NUpdate()

        'Enable or disable the "dot"Button.  It's enabled if there are decimal places and there's no dot currently in the display
        btnDot.Enabled = (_decimalPlaces > 0) AndAlso
            (txtDisplay.Text.IndexOf(Language.NumberDecimalSeparator) = -1) AndAlso
            (If(_ispassword = True, False, True))

        Dim interface2 = TryCast(NumericInputSource, INumericInput2)

        ' Has the Numeric Input got limit values?
        If interface2 IsNot Nothing AndAlso interface2.NumericSource IsNot Nothing Then
            Me.LimitsLabel.Text = NumericLimits.DisplayLimits(interface2.NumericSource)
            ' The label is shown only when DisplayLimits returns some text.
            Me.LimitsLabel.Visible = Not String.IsNullOrEmpty(LimitsLabel.Text)
        Else
            Me.LimitsLabel.Visible = False
        End If

        ' Short-circuiting keeps interface2 non-null here, since the label is visible only in the
        ' branch that set it from a non-null source.
        If Me.LimitsLabel.Visible AndAlso interface2.NumericSource.MinValue >= 0 Then
            ' Cheap and nasty way to disable the minus sign!
            Me.btnMinus.Enabled = False
        End If

    End Sub

    Private Sub UpdateTextAndValue()
        ' Marks the source as being edited and copies its current text into the display.
        _numericInput.IsSelected = True
        txtDisplay.Text = _numericInput.Text

        ' A prompt supplied by the source takes priority over the one chosen by unit, and in that
        ' case the text is left unmasked here.
        If _numericInput.Prompt IsNot Nothing Then
            lblPrompt.Text = _numericInput.Prompt
            txtDisplay.PasswordChar = Nothing
        Else

            txtDisplay.PasswordChar = Nothing

            Select Case _numericInput.Units

                Case CoreEnum.StdUnitsEnum.Number, CoreEnum.StdUnitsEnum.None
                    lblPrompt.Text = LanguageI18N.I18N_EnterValue
                Case CoreEnum.StdUnitsEnum.Distance
                    lblPrompt.Text = LanguageI18N.I18N_EnterDistance

                Case CoreEnum.StdUnitsEnum.Secs
                    lblPrompt.Text = LanguageI18N.I18N_EnterTimeScale
                Case CoreEnum.StdUnitsEnum.Speed
                    lblPrompt.Text = LanguageI18N.I18N_EnterVelocity
                Case CoreEnum.StdUnitsEnum.Pressure
                    lblPrompt.Text = LanguageI18N.I18N_EnterPressure
                Case CoreEnum.StdUnitsEnum.Temperature
                    lblPrompt.Text = LanguageI18N.I18N_EnterTemperature
                Case CoreEnum.StdUnitsEnum.MasterPassword
                    lblPrompt.Text = LanguageI18N.I18N_MasterPwd
                    txtDisplay.PasswordChar = "*"c
                Case CoreEnum.StdUnitsEnum.ProductionPassword
                    lblPrompt.Text = LanguageI18N.I18N_ProductionPwd
                    txtDisplay.PasswordChar = "*"c
                Case CoreEnum.StdUnitsEnum.SetupPassword
                    lblPrompt.Text = LanguageI18N.I18N_SetupPwd
                    txtDisplay.PasswordChar = "*"c
                Case CoreEnum.StdUnitsEnum.Password
                    lblPrompt.Text = LanguageI18N.I18N_EnterPwd
                    txtDisplay.PasswordChar = "*"c
                Case Else
                    lblPrompt.Text = LanguageI18N.I18N_EnterValue

            End Select


        End If

    End Sub

    ''' <summary>
    ''' Raised from the shared Language class whenever the language changes; it refreshes the
    ''' captions.
    ''' </summary>
    Private Sub Language_LanguageChanged()
        _I18NUpdate()
    End Sub

    Private Sub KeyPad_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        RemoveHandler Language.LanguageChanged, AddressOf Language_LanguageChanged
    End Sub

    ''' <summary>
    ''' Refreshes the captions that depend on the language, including the separator on the dot
    ''' button, which inputButton_Click inserts as text.
    ''' </summary>
    Private Sub _I18NUpdate()
        btnDot.Text = Language.NumberDecimalSeparator
        btYes.Text = LanguageI18N.I18N_OK
        btX.Text = LanguageI18N.I18N_Cancel
    End Sub

    ''' <summary>
    ''' Cancel only raises KeyPadCancel; the display text is left unchanged and nothing is
    ''' validated.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btX.Click
        RaiseEvent KeyPadCancel()
    End Sub

End Class
