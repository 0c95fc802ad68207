' Shows one shared, always-on-top modal keypad next to a numeric input and writes the entered
' value back into that input. Callers use ShowKeypad or Simulate, which work out a horizontal band
' around the input control to keep clear. PositionAndShow then places the form beside that band
' within the host form, loads the input's text, masking and decimal settings, and blocks in
' ShowDialog. The shared field holding the current input links positioning, commit, cancel and the
' three shared events, so each event reports the input the keypad was last shown for. Simulate
' disables the keypad and lets a timer type a string one character at a time, then commits it by
' the same path as a real entry.
Imports System.ComponentModel

Public Partial Class KeyPadForm

    ''' <summary>
    ''' Per-call state for Simulate: the text to type, the wait before the first step, the wait
    ''' between steps and an optional action run when the form closes.
    ''' </summary>
    Private Class SimulatorContext
        ''' <summary>
        ''' Starts at -1 so the first tick moves it to 0 and shows an empty display before any
        ''' character appears.
        ''' </summary>
        Public Index As Integer = -1
        Public Input As String
        Public InitialDelay As Integer
        Public TypingDelay As Integer
        Public CompletionHandler As Action
        Public WithEvents _simulationTimer As Timer
    End Class

    Public Delegate Sub KeyPadValueChangedEventHandler(ByRef ucSource As INumericInput)
    Public Shared Event KeyPadValueChanged As KeyPadValueChangedEventHandler

    Public Delegate Sub KeyPadClosedEventHandler(ByRef ucSource As INumericInput)
    Public Shared Event KeyPadClosed As KeyPadClosedEventHandler

    Public Delegate Sub KeyPadOpenedEventHandler(ByRef ucSource As INumericInput)
    Public Shared Event KeyPadOpened As KeyPadOpenedEventHandler


    ''' <summary>
    ''' Shared across shows so the next PositionAndShow can deselect the input edited before, and so
    ''' commit, cancel and the events all act on the current input.
    ''' </summary>
    Private Shared _numericInput As INumericInput = Nothing
    ''' <summary>
    ''' Per-instance, so the cancel handler is attached once per form and reshowing it does not
    ''' stack handlers; a recreated form starts false and attaches its own.
    ''' </summary>
    Private _keyPadCancelAttached As Boolean = False
    Private Shared _theKeyPadForm As KeyPadForm = Nothing
    Private Shared ReadOnly _zeroPoint As Point = New Point(0, 0)

    Public Sub New()


        InitializeComponent()


    End Sub

    Private Shared Function ObtainKeyPad() as KeyPadForm
        ' Get the KeyPad form if not already created/shown.

        If _theKeyPadForm Is Nothing OrElse _theKeyPadForm.IsDisposed Then
            _theKeyPadForm = New KeyPadForm()
            ' Keeps the keypad above the host form it is placed over.
            _theKeyPadForm.TopMost = True
        End If

        Return _theKeyPadForm

    End Function

    Public Shared Function ShowKeypad(ucSource As INumericInput) As DialogResult
        Return _ShowKeypad(ucSource, DirectCast(ucSource, Control), Nothing)
    End Function
    Public Shared Function ShowKeypad(ucSource As INumericInput, inputControl As Control) As DialogResult
        Return _ShowKeypad(ucSource, inputControl, Nothing)
    End Function

    Public Shared Function Simulate(ByVal ucSource As INumericInput, ByVal input As String, Optional initialDelay As Integer = 1000, Optional typingDelay As Integer = 500, Optional completionHandler As Action=Nothing) As DialogResult
        Dim simContext as SimulatorContext = New SimulatorContext()
        simContext.Input = input
        simContext.InitialDelay = initialDelay
        simContext.TypingDelay = typingDelay
        simContext.CompletionHandler = completionHandler
        Return _ShowKeypad(ucSource, DirectCast(ucSource, Control), simContext)
    End Function

    Private Shared Function _ShowKeypad(ucSource As INumericInput, inputControl As Control, simContext As SimulatorContext) As DialogResult
        ' Screen pos.
        Dim screenPos As Point = inputControl.PointToScreen(_zeroPoint)

        ' Keeps a band from 20 pixels left to 20 pixels right of the control clear; for a control
        ' at screen X 300 and 100 wide, the keypad goes right of 420 or ends at 280.
        Return ObtainKeyPad().PositionAndShow(ucSource, screenPos.X - 20, screenPos.X + inputControl.Width + 20, screenPos.Y, simContext)
    End Function

    Public Shared Function ShowKeypad(ucSource As INumericInput, x As Integer, y As Integer) As DialogResult
        ' Both edges equal x, so the keypad either starts at x or ends at x.
        Return ObtainKeyPad().PositionAndShow(ucSource, x, x, y, Nothing)
    End Function

    Private WithEvents _simulationTimer As New Timer
    Private _simulationContext As SimulatorContext = Nothing

    ''' <summary>
    ''' Each tick reveals one more character: for "12" the display shows "", "1", "12", then on the
    ''' fourth tick Index 3 exceeds length 2, so the timer stops and the full text is committed.
    ''' </summary>
    Private Sub _simulationTimer_Tick(sender As Object, e As EventArgs) Handles _simulationTimer.Tick
        _simulationContext.Index += 1
        If _simulationContext.Index > _simulationContext.Input.Length Then
            _simulationTimer.Stop()
            UcKeyPad1.Enabled = True
            UcKeyPad1_KeyPadValueChanged(_simulationContext.Input)
        Else
            UcKeyPad1.txtDisplay.Text = _simulationContext.Input.Substring(0, _simulationContext.Index)
            ' Only the first tick waits InitialDelay; later ticks use TypingDelay.
            _simulationTimer.Interval = _simulationContext.TypingDelay
        End If
    End Sub

    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        ' The context is replaced on every show, so the completion handler runs only when the
        ' session being closed came from Simulate.
        If _simulationContext IsNot Nothing AndAlso _simulationContext.CompletionHandler IsNot Nothing Then
            _simulationContext.CompletionHandler()
        End If
        MyBase.OnClosing(e)
    End Sub

    Private Function PositionAndShow(ucSource As INumericInput, leftExclusion As Integer, rightExclusion As Integer, desiredTop As Integer, simContext as SimulatorContext) As DialogResult
        ' If the numeric input control has changed, whether because of a different input control or
        ' because the occurance of a window switch made the window change, then de-select the previous numeric input 
        ' control.
        If _numericInput IsNot Nothing AndAlso _numericInput IsNot ucSource Then
            _numericInput.IsSelected = False
        End If

        'Locate the closest form in which the source control is nested, otherwise, make sure the desired point is on the main form.
        Dim form As Form = DirectCast(DirectCast(ucSource, Control).TopLevelControl, Form)
        If form Is Nothing Then
            form = Application.OpenForms("BaseWorkspaceForm")
        End If
        If form Is Nothing Then
            form = Application.OpenForms("frmMainWizard")
        End If

        'Obtain the location of the form in which the source control is nested.
        Dim screenPos As Point = form.PointToScreen(_zeroPoint)

        ' Goes right of the band when the host form has more than the keypad's width left past
        ' rightExclusion, less 10 pixels; for a form at X 0 and 1024 wide with rightExclusion 420,
        ' 594 remain, so a 300-wide keypad starts at 420.
        If screenPos.X + form.Width - rightExclusion - 10 > Width Then
            Left = rightExclusion
        Else
            Left = leftExclusion - _theKeyPadForm.Width
        End If
        ' Same test vertically: desiredTop is kept if the keypad fits below it inside the host
        ' form.
        If screenPos.Y + form.Height - desiredTop - 10 > Height Then
            Top = desiredTop
        Else
            ' Fit the dialog near the very bottom of the work space form, if it fits inside it
            Top = screenPos.Y + form.Height - _theKeyPadForm.Height - 10
        End If

        _numericInput = ucSource
        _numericInput.IsSelected = True

        ' A simulated session disables the keypad so only the timer changes the display.
        UcKeyPad1.Enabled = (simContext Is Nothing) 
        UcKeyPad1.txtDisplay.Text = _numericInput.Text
        UcKeyPad1.NumericInputSource = _numericInput

        Select Case _numericInput.Units
            Case CoreEnum.StdUnitsEnum.MasterPassword, CoreEnum.StdUnitsEnum.ProductionPassword, CoreEnum.StdUnitsEnum.SetupPassword, CoreEnum.StdUnitsEnum.Password
                UcKeyPad1.txtDisplay.PasswordChar = "*"c
            Case Else

                UcKeyPad1.txtDisplay.PasswordChar = ControlChars.NullChar
        End Select

        ' Inputs with no decimal places get no decimal point button.
        UcKeyPad1.btnDot.Enabled = (_numericInput.DecimalPlaces > 0)

        If Not _keyPadCancelAttached Then
            AddHandler UcKeyPad1.KeyPadCancel, Sub()
                                                   _numericInput.IsSelected = False
                                                   Me.DialogResult = DialogResult.Cancel
                                                   Me.Close()
                                               End Sub
            _keyPadCancelAttached = True
        End If
        ' Always overwritten, so a context from an earlier Simulate does not carry into a manual
        ' show.
        _simulationContext = simContext
        If simContext Is Nothing Then
            _simulationTimer.Enabled = False
        Else
            _simulationTimer.Interval = _simulationContext.InitialDelay
            _simulationTimer.Start()
        End If
        ' Blocks until the form closes; the result is OK after a commit and Cancel from the cancel
        ' handler.
        Return _theKeyPadForm.ShowDialog()

    End Function

    ''' <summary>
    ''' Runs for real entries and at the end of a simulation; it reads the display text, not the
    ''' passed argument.
    ''' </summary>
    Private Sub UcKeyPad1_KeyPadValueChanged(numericInputText As String) Handles UcKeyPad1.KeyPadValueChanged


        ' Validate numeric entry.
        If Not IsNumeric(UcKeyPad1.txtDisplay.Text) Then
            ' The keypad stays open and the input stays selected so the entry can be corrected.
            UI.MessageBox.Show(LanguageI18N.I18N_EnterValidNumeric)
            _numericInput.IsSelected = True
            Return
        End If

        ' Parsing to Single and back normalizes the text, for example "007.50" becomes "7.5".
        ' The current culture's format is used in both directions.
        ' Password entries are committed exactly as typed.
        If KeyPad.IsPasswordUnits(_numericInput.Units) Then
            _numericInput.Text = UcKeyPad1.txtDisplay.Text
        Else
            _numericInput.Text = Single.Parse(UcKeyPad1.txtDisplay.Text).ToString()
        End If
        _numericInput.IsSelected = False


        ' Listeners receive the input after its Text was updated.
        RaiseEvent KeyPadValueChanged(_numericInput)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tied to HandleDestroyed, so KeyPadClosed follows the window handle going away.
    ''' </summary>
    Private Sub KeyPadForm_Closed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        RaiseEvent KeyPadClosed(_numericInput)
    End Sub

    Protected Overrides Sub OnActivated(e As EventArgs)
        MyBase.OnActivated(e)
        UcKeyPad1.txtDisplay.Focus()
        UcKeyPad1.txtDisplay.Select(0, UcKeyPad1.txtDisplay.Text.Length)
        ' Raised on each activation, which can happen more than once per show.
        RaiseEvent KeyPadOpened(_numericInput)
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        ' Mono raises no Activated where no window manager activates the form, so the text is
        ' focused and selected on every show as well.
        UcKeyPad1.txtDisplay.Focus()
        UcKeyPad1.txtDisplay.SelectAll()
    End Sub

End Class
