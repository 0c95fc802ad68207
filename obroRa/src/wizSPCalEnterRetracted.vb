' Wizard step in screw position calibration where the user enters the screw position at the
' retracted point. On attach it prefills the box with the configured minimum plus stroke for screw
' SPID. On a real machine it then listens for keypad changes. Under the simulator it waits one
' second and simulates keypad entry of the simulated screw's position. Accepted values must be
' positive and are kept in MaxPosition.
Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Core


Partial Public Class wizSPCalEnterRetracted
    Inherits WizardForm.WizardSPStepControl

    Public MaxPosition As Single
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Overrides ReadOnly Property Title() As String
        Get
            Return String.Format("({0}) {1}", SPID, LanguageI18N.I18N_ScrewPositionCalibration)
        End Get
    End Property

    Private Sub UpdateLanguage()

        Me.lblMessage.Text = LanguageI18N.I18N_EnterScrewPosition

    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)

        If Me.Parent Is Nothing Then Return

        UpdateLanguage()

        Me.BackColor = UiStyles.PaleBackgroundColor

        ' SPID is 1-based while _ScrewData is 0-based; for example, a minimum of 10 and a stroke
        ' of 150 prefill 160.
        MaxPosition = Globals.Imm._ScrewData(SPID - 1).AnalogInputSPMin.UserValue + Globals.Imm._ScrewData(SPID - 1).AnalogInputSPstroke.UserValue

        tboxScrewPosition.Enabled = Not (TheRunMode = RunMode.NewSimulator)
        tboxScrewPosition.sValue = MaxPosition.ToString

        Dim wButtonFlags As WizardForm.ButtonFlags

        ' In the simulator both buttons stay disabled until the simulated entry finishes. On a
        ' real machine only Back is disabled, and keypad edits are checked as they arrive.
        If (TheRunMode = RunMode.NewSimulator) Then
            wButtonFlags = WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton
        Else

            wButtonFlags = WizardForm.ButtonFlags.BackButton

            AddHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged
        End If

        DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(wButtonFlags)

        If (TheRunMode = RunMode.NewSimulator) Then
            _simulatedImm = DirectCast(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
            _simulatedScrew = _simulatedImm.Screws(SPID - 1)

            _simulationDelay.Interval = 1000
            _simulationDelay.Start()
        End If
    End Sub

    '====================================================
    '           Simulation
    '====================================================
    Private _simulatedImm As Networking.Models.Imm = Nothing
    Private _simulatedScrew As Networking.Models.Screw = Nothing
    Private WithEvents _simulationDelay As New Timer()

    Private Sub _simulationDelay_Tick(sender As System.Object, e As System.EventArgs) Handles _simulationDelay.Tick
        _simulationDelay.Stop()

        ' The simulated screw's current position is typed into the box, and the callback then
        ' leaves only Back disabled, which enables Next.
        KeyPadForm.Simulate(tboxScrewPosition, _simulatedScrew.Position.ToString, 1000, 500, Sub()
                                                                                                DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton)
                                                                                            End Sub)
    End Sub

    Private Sub CheckTheInputValue()

        ' CSng fails on text that is not a number. Zero and negative values are rejected, and the
        ' keypad reopens so the user must enter a new value.
        Dim wSingle = CSng(tboxScrewPosition.sValue)

        If wSingle <= 0 Then
            MessageBox.Show(LanguageI18N.I18N_ValueMustBeGreater0)
            KeyPadForm.ShowKeypad(tboxScrewPosition)
            Return

        End If

        MaxPosition = wSingle

        ' Writing the parsed value back normalises the shown text, so "0150" is displayed as 150.
        tboxScrewPosition.sValue = MaxPosition.ToString

        DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton)

    End Sub

    Private Sub KeyPadValueChanged(ByRef ucSource As INumericInput)
        CheckTheInputValue()
    End Sub

    Public Overrides Sub PerformAction(ByVal e As WizardForm.CompletedEventArgs)

        If (e.Action = WizardForm.Action.Cancel) Then
            If _simulatedImm IsNot Nothing Then _simulatedImm.InjectionInhibit = False
            obroRa.CommittableVarBase.ResetPendingUserValues()
        End If
        ' The keypad handler is removed on every action, including Next and Back, so keypad edits
        ' made after leaving this step no longer reach it.
        RemoveHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged

        MyBase.PerformAction(e)

    End Sub

 
End Class
