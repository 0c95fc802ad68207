' This wizard step asks the user to move the screw fully forward. In live mode only Back is
' disabled, so the user confirms with Next. In the new simulator the simulated screw is sent to
' position 0, and Next stays disabled while a one-second timer polls until the screw stops moving.
' Cancel discards pending values and clears the simulator's injection inhibit. Other actions stage
' nothing and go straight to the base class.
Imports RALBETO.Framework.Core.UI

''' <summary>
''' Have user confirm screw is stuck fully extended.
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.ToolboxItem(False)>
Public Class wizSPCalExtend
    Inherits WizardForm.WizardSPStepControl


    Private WithEvents _simulationDelay As New Timer
    Private _simulatedImm As Networking.Models.Imm = Nothing
    Private _simulatedScrew As Networking.Models.Screw = Nothing


    Public Overrides ReadOnly Property Title As String
        Get
            Return String.Format("({0}) {1}", SPID, LanguageI18N.I18N_ScrewPositionCalibration)
        End Get
    End Property


    Private Sub UpdateLanguage()
        lblMessage.Text = LanguageI18N.I18N_MoveScrewFullyForward
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        If Me.Parent IsNot Nothing Then
            BackColor = UiStyles.PaleBackgroundColor
            UpdateLanguage()

            Dim buttonsToDisable As WizardForm.ButtonFlags = WizardForm.ButtonFlags.BackButton

            If TheRunMode = RunMode.NewSimulator Then
                _simulatedImm = CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
                _simulatedScrew = _simulatedImm.Screws(SPID - 1)
                ' Zero is the target here; the timer below waits for this move to finish.
                _simulatedScrew.MoveTo(0)
                _simulationDelay.Interval = 1000
                _simulationDelay.Start()
                buttonsToDisable = buttonsToDisable Or WizardForm.ButtonFlags.NextButton
            End If
            CType(Me.TopLevelControl, WizardForm).DisableButtons(buttonsToDisable)

        End If
    End Sub


    Private Sub _simulationDelay_Tick(sender As Object, e As EventArgs) Handles _simulationDelay.Tick
        ' The timer keeps running while the screw moves, so this check repeats every second until
        ' motion ends.
        If _simulatedScrew.IsMoving Then Return

        _simulationDelay.Stop()
        ' Only the Back flag is passed now, so Next leaves the disabled set.
        CType(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton)
    End Sub


    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)
        If e.Action = WizardForm.Action.Cancel Then
            CommittableVarBase.ResetPendingUserValues()
            If _simulatedImm IsNot Nothing Then _simulatedImm.InjectionInhibit = False
        End If

        MyBase.PerformAction(e)
    End Sub
End Class
