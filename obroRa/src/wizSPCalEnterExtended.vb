' Takes the screw position for this step from the keypad and stages it as the pending
' AnalogInputSPMin, along with a stroke derived from it, for Next to commit. It must be bounded by
' EnterRetracted.MaxPosition, so EnterRetracted has to be assigned before the step is parented. In
' live mode each keypad change runs UpdateValue. In the new simulator a one-second timer types the
' simulated screw's position into the textbox instead.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

''' <summary>
''' Display the screw position and let the user enter it on the keypad.
''' Save screw position.
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.ToolboxItem(False)>
Public Class wizSPCalEnterExtended
    Inherits WizardForm.WizardSPStepControl

    Private WithEvents _simulationDelay As New Timer
    Private _simulatedImm As Networking.Models.Imm = Nothing
    Private _simulatedScrew As Networking.Models.Screw = Nothing
    Public EnterRetracted As wizSPCalEnterRetracted = Nothing


    Private ReadOnly Property _MaxPosition As Single
        Get
            Return EnterRetracted.MaxPosition
        End Get
    End Property

    Public Overrides ReadOnly Property Title As String
        Get
            Return String.Format("({0}) {1}", SPID, LanguageI18N.I18N_ScrewPositionCalibration)
        End Get
    End Property


    Private Sub UpdateLanguage()
        lblMessage.Text = LanguageI18N.I18N_EnterScrewPosition
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        If Me.Parent IsNot Nothing Then
            UpdateLanguage()

            BackColor = UiStyles.PaleBackgroundColor

            ' Allow PMAC mode to update the sp value
            tboxScrewPosition.Enabled = TheRunMode <> RunMode.NewSimulator

            ' The stored value is clamped to the maximum. For example, a stored 15 with a maximum
            ' of 10 shows 10, and the live-mode check below then keeps Next disabled because 10 >=
            ' 10.
            tboxScrewPosition.sValue = Math.Min(_MaxPosition, Imm._ScrewData(SPID - 1).AnalogInputSPMin.UserValue).ToString()

            Dim buttonsToDisable As WizardForm.ButtonFlags
            ' In simulation, both Next and Back stay blocked until the simulated entry finishes.
            ' Live mode blocks Next only while the shown value is not below the maximum.
            If TheRunMode = RunMode.NewSimulator Then
                buttonsToDisable = WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton
                _simulatedImm = CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
                _simulatedScrew = _simulatedImm.Screws(SPID - 1)
                _simulationDelay.Interval = 1000
                _simulationDelay.Start()
            Else
                buttonsToDisable = WizardForm.ButtonFlags.BackButton
                If CSng(tboxScrewPosition.sValue) >= _MaxPosition Then buttonsToDisable = buttonsToDisable Or WizardForm.ButtonFlags.NextButton

                ' Listen for change of value from the keypad.
                AddHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged
            End If

            CType(Me.TopLevelControl, WizardForm).DisableButtons(buttonsToDisable)
        End If
    End Sub


    Private Sub _simulationDelay_Tick(sender As Object, e As EventArgs) Handles _simulationDelay.Tick
        _simulationDelay.Stop()

        ' This types the simulated screw's position through the keypad, and the callback then
        ' passes only the Back flag to DisableButtons. No keypad handler is attached in this mode,
        ' so nothing is staged before PerformAction.
        KeyPadForm.Simulate(tboxScrewPosition, _simulatedScrew.Position.ToString, 1000, 500, Sub() _
                                                    CType(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton))
    End Sub


    ''' <summary>
    ''' With a maximum of 10, entering 3 stages SPMin 3 and stroke |10 - 3| = 7. Entering 10 or more
    ''' stages nothing: it shows the limit, disables Next and Back, and reopens the keypad.
    ''' </summary>
    Private Sub UpdateValue()
        Dim newScrewPosition As Single = tboxScrewPosition.sValue
        If newScrewPosition >= _MaxPosition Then
            MessageBox.Show(String.Format(LanguageI18N.I18N_ValueMustBeLessThan, _MaxPosition.ToString))
            CType(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton)
            KeyPadForm.ShowKeypad(tboxScrewPosition)
            Return
        End If

        CType(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton)

        Imm._ScrewData(SPID - 1).AnalogInputSPMin.PendingUserValue = newScrewPosition

        Imm._ScrewData(SPID - 1).AnalogInputSPstroke.PendingUserValue = 
            Math.Abs(_MaxPosition - Imm._ScrewData(SPID - 1).AnalogInputSPMin.PendingUserValue)
    End Sub


    Private Sub KeyPadValueChanged(ByRef ucSource As INumericInput)
        UpdateValue()
    End Sub


    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        If e.Action = WizardForm.Action.Cancel Then
            CommittableVarBase.ResetPendingUserValues()
            If _simulatedImm IsNot Nothing Then _simulatedImm.InjectionInhibit = False
        ElseIf e.Action = WizardForm.Action.NextStep Then
            ' The value is re-staged from the textbox here so that the commit includes simulated
            ' entries, which never reached the keypad handler.
            UpdateValue()
            CommittableVarBase.Commit()
        End If

        ' Remove handler if there was one.
        RemoveHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged

        MyBase.PerformAction(e)
    End Sub

End Class
