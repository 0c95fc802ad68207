''' <summary>
''' Wizard step that starts a manual nozzle purge. When the step is placed on a form, it disables
''' Back. Under the new simulator it also moves the first simulated screw to 0.1. On Next it queues
''' the purge-start HMI command and commits pending values. It then either queues a full-flow move
''' or opens the gate, depending on the controller's live capability. Cancel discards pending
''' values.
''' </summary>
Public Class wizPurgeNozzleStart
    Inherits WizardForm.WizardStepControl

    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_PurgeSelectedNozzle
        End Get
    End Property


    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)

        ' OnParentChanged also fires when the step is removed, and then there is no wizard form to
        ' cast TopLevelControl to.
        If Me.Parent Is Nothing Then Return

        DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton)

        If (TheRunMode = RunMode.NewSimulator) Then
            DirectCast(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm.Screws(0).MoveTo(0.1)
        End If


    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then

            Me.BackColor = RALBETO.Framework.Core.UI.UiStyles.PaleBackgroundColor
            lblMessage.Text = LanguageI18N.I18N_msgPurgeNozzleStart

        End If
    End Sub

    Public Overrides Sub PerformAction(ByVal e As WizardForm.CompletedEventArgs)
        If e.Action = WizardForm.Action.Cancel Then
            obroRa.CommittableVarBase.ResetPendingUserValues()

        ElseIf e.Action = WizardForm.Action.NextStep Then

            ' The purge-start command is assigned before Commit, and the full-flow command may
            ' replace PendingIoValue after it, so this order matters.
            Globals.Controller.HmiChanged.PendingIoValue = PMAC_Commands.k_HMI_New_Parameters.k_Manual_Purge_Start
            obroRa.CommittableVarBase.Commit()

            If (Globals.Controller.Capabilities.HasFullFlowPosition(ValueSelector.LiveValue)) Then
                Globals.Controller.HmiChanged.PendingIoValue = PMAC_Commands.k_HMI_New_Parameters.k_move_to_full_flow

            Else
                Globals.Controller.OpenGate()
            End If

        End If

        MyBase.PerformAction(e)
    End Sub
End Class
