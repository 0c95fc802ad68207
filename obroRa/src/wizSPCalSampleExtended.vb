' This step samples the live screw position and shows the running average. When sampling ends, it
' stores the average as the pending forward count. Next and Back are both disabled, so the step
' advances itself by calling PerformAction once the back and forward counts differ. Cancel
' discards pending values and, in simulation, clears the injection inhibit.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

''' <summary>
''' Samples the screw position and averages the value.
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.ToolboxItem(False)>
Public Class wizSPCalSampleExtended
    Inherits WizardForm.WizardSPStepControl

    Private _simulatedImm As Networking.Models.Imm = Nothing


    Public Overrides ReadOnly Property Title As String
        Get
            Return String.Format("({0}) {1}", SPID, LanguageI18N.I18N_ScrewPositionCalibration)
        End Get
    End Property


    Private Sub UpdateLanguage()
        lblMessage.Text = LanguageI18N.I18N_CalibratingForwardPosition
    End Sub


    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        If Me.Parent IsNot Nothing Then
            BackColor = UiStyles.PaleBackgroundColor
            UpdateLanguage()

            ' Each sample reads this screw's position from _pmac, or 0 while _pmac is missing or
            ' disconnected.
            Sampler.StartSampling(Function() If(_pmac IsNot Nothing AndAlso ConnectionMgr.Current.IsConnected, _pmac.ScrewPositions(SPID - 1), 0))

            CType(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton)
            If TheRunMode = RunMode.NewSimulator Then _
                _simulatedImm = CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
        End If
    End Sub


    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        If e.Action = WizardForm.Action.Cancel Then
            CommittableVarBase.ResetPendingUserValues()
            If _simulatedImm IsNot Nothing Then _simulatedImm.InjectionInhibit = False
        End If
        MyBase.PerformAction(e)
    End Sub


    Private Sub UpdateCalResults(sender As Object, e As EventArgs) Handles Sampler.SamplingDone
        ' SPFwd & SPstroke calibrations
        Imm._ScrewData(SPID - 1).AnalogInputSpFwdCnts.PendingUserValue = Sampler.Average

        ' The range uses whatever SpBackCnts already holds pending. For example, back 3000 and
        ' forward 1200 give 1800 and the step advances. Equal counts give 0, so the message is
        ' shown and no action is taken.
        Dim Range = Math.Abs(Imm._ScrewData(SPID - 1).AnalogInputSpBackCnts.PendingUserValue -
                                 Imm._ScrewData(SPID - 1).AnalogInputSpFwdCnts.PendingUserValue)
        If Range = 0 Then
            MessageBox.Show(LanguageI18N.I18N_dlgIMMInvalidRange & Environment.NewLine &
               LanguageI18N.I18N_NotCalibrated & Environment.NewLine & Environment.NewLine &
               LanguageI18N.I18N_RecalibrateAgain, MessageBoxButtons.OK)
        Else
            PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.NextStep))
        End If
    End Sub

    Private Sub UpdateSPValue(sender As Object, e As EventArgs) Handles Sampler.SamplesUpdated
        tboxScrewPosition.sValue = Sampler.Average.ToString
    End Sub


End Class
