' Shows a wizard step with a centred message on a pale background: the title depends on the live
' controller's actuator type, and the text depends on whether the PMAC system is still waiting to
' home. All setup runs when the control gets a parent, after which the wizard's Back button is
' disabled.
Imports RALBETO.Framework.Core.UI

Public Class ucWizMessageBox
    Inherits WizardForm.WizardStepControl

    Public Overrides ReadOnly Property Title As String
        Get
            ' Only hydraulic and motor actuators have a title; any other type throws.
            Select Case Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue)
                Case ControllerCapabilities.ActuatorType.Hydraulic
                    Return I18N_CalibrationSummary
                Case ControllerCapabilities.ActuatorType.Motor
                    Return I18N_TabHomeMotors
                Case Else
                    Throw New NotImplementedException
            End Select
        End Get
    End Property

    Private Sub UpdateLanguage()
        ' Every state except waiting_to_home is reported as already homed.
        If _pmac.SystemState <> PMAC_Commands.ActiveState.waiting_to_home Then
            lblmessage.Text = I18N_SystemIsHomedMessage
        Else
            lblmessage.Text = I18N_continueCalibration
        End If
    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)
        MyBase.PerformAction(e)
    End Sub

    Private Sub EnableShowUpdatedControls()
        stepPanel.BackColor = UiStyles.PaleBackgroundColor
        lblmessage.BackColor = UiStyles.PaleBackgroundColor

        Helper.CenterInParent(stepPanel)
        Helper.CenterInParent(lblmessage)
    End Sub

    Private Sub ucWizMessageBox_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent Is Nothing Then Return ' Removing items from the defined collection calls this event when Parent may be nothing
        UpdateLanguage()
        lblmessage.AutoSize = True
        ' The cast throws unless this step is hosted inside a WizardForm.
        CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton)
        EnableShowUpdatedControls()
    End Sub
End Class
