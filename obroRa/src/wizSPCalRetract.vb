' Wizard step in screw position calibration that asks the user to move screw SPID to its retracted
' position. Under the new simulator it inhibits injection, sends the simulated screw to position 1
' and disables Next. It then polls every second until the screw stops moving before enabling the
' buttons. Cancel lifts the inhibit and discards pending values, and any action stops polling.
Imports obroRa.Networking.Models
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Core


Partial Public Class wizSPCalRetract
    Inherits WizardForm.WizardSPStepControl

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

        Me.lblMessage.Text = LanguageI18N.I18N_MoveScrewToRetracted

    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)

        If Me.Parent Is Nothing Then Return

        Me.BackColor = UiStyles.PaleBackgroundColor

        UpdateLanguage()


        If TheRunMode = RunMode.NewSimulator Then

            _simulatedImm = DirectCast(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
            _simulatedScrew = _simulatedImm.Screws(SPID - 1)

            ' The inhibit stays set through the later calibration steps, and only a Cancel in this
            ' step or a later one clears it.
            _simulatedImm.InjectionInhibit = True
            _simulatedScrew.MoveTo(1)
            _simulationDelay.Interval = 1000
            _simulationDelay.Start()

            DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton)
        End If

    End Sub
    ' ==================================================
    '                             Timer
    ' ==================================================
    Private WithEvents _simulationDelay As New Timer()
    ' ==================================================
    '                       Simulation
    ' ==================================================
    Private _simulatedImm As Imm = Nothing
    Private _simulatedScrew As Screw = Nothing

    Private Sub _simulationDelay_Tick(sender As System.Object, e As System.EventArgs) Handles _simulationDelay.Tick
        ' The timer keeps ticking while the screw moves, so Next stays disabled until the screw
        ' has stopped.
        If _simulatedScrew.IsMoving Then Return
        _simulationDelay.Stop()
        ' Passing None clears every disabled flag, which enables both Back and Next.
        DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.None)
    End Sub

    ' ==================================================
    '                       Wizard Actions
    ' ==================================================
    Public Overrides Sub PerformAction(ByVal e As WizardForm.CompletedEventArgs)

        If (e.Action = WizardForm.Action.Cancel) Then
            If _simulatedImm IsNot Nothing Then
                _simulatedImm.InjectionInhibit = False
            End If

            obroRa.CommittableVarBase.ResetPendingUserValues()

        End If
        If TheRunMode = RunMode.NewSimulator Then
            ' Stopping the timer here keeps a late tick from changing the buttons after the step
            ' has been left.
            _simulationDelay.Stop()

        End If

        MyBase.PerformAction(e)
    End Sub
End Class
