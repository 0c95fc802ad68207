' Wizard step that samples the live position reading of screw SPID at the retracted point and
' stores the average as the back-count calibration value. On attach it clears the display, starts
' the sampler and disables Back and Next. Each update refreshes the shown average. When sampling
' ends, the average becomes the pending value and the step advances itself. Cancel discards
' pending values and lifts the simulator's injection inhibit.
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Core
Imports obroRa.Networking.Models.Controller
Imports obroRa.Networking.Models

Public Class wizSPCalSampleRetracted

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

        Me.lblMessage.Text = LanguageI18N.I18N_CalibratingRectractedPosition

    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)

        If Me.Parent Is Nothing Then Return


        Me.BackColor = UiStyles.PaleBackgroundColor

        UpdateLanguage()

        Me.tboxScrewPosition.sValue = String.Empty
        Me.Sampler.StartSampling(Function()
                                     ' _pmac and the connection are checked on every read, so a
                                     ' dropped link yields Nothing rather than a read through a
                                     ' missing device.
                                     If (_pmac Is Nothing = False) AndAlso ConnectionMgr.Current.IsConnected = True Then
                                         Return _pmac.ScrewPositions(SPID - 1)
                                     Else
                                         Return Nothing
                                     End If
                                 End Function)

        DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton)

        If TheRunMode = RunMode.NewSimulator Then
            _simulatedImm = DirectCast(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
        End If

    End Sub

    ' ==================================================
    '                       Wizard Actions
    ' ==================================================
    Private _simulatedImm As Imm = Nothing
    Public Overrides Sub PerformAction(ByVal e As WizardForm.CompletedEventArgs)

        If (e.Action = WizardForm.Action.Cancel) Then
            obroRa.CommittableVarBase.ResetPendingUserValues()
            If _simulatedImm IsNot Nothing Then
                _simulatedImm.InjectionInhibit = False
            End If
        End If

        MyBase.PerformAction(e)

    End Sub

    Private Sub UpdateCalResults(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sampler.SamplingDone

        ' SPID - 1 turns the 1-based screw number into the array index, and the value stays
        ' pending, so a Cancel can discard it.
        Globals.Imm._ScrewData(SPID - 1).AnalogInputSpBackCnts.PendingUserValue = Sampler.Average

        ' The step advances by calling PerformAction directly because both wizard buttons are
        ' disabled during sampling.
        PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.NextStep))
    End Sub
    Private Sub UpdateSPValue(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sampler.SamplesUpdated
        Me.tboxScrewPosition.sValue = Sampler.Average.ToString

    End Sub

End Class
