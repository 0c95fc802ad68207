' Wizard page that keeps the wizard from advancing until the controller's e-stop/safety-gate check
' and set-temperature check both pass. When the page is parented it disables Back, puts the
' controller's message in the label if either check fails, and lays out a centered panel that
' holds the label. On Next both checks run again; while either still fails, the label is updated
' and the step is not passed to the base. The title depends on the live actuator type.
Imports RALBETO.Framework
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class ucWizCheckEstopSafetyGate

    Private stepPanel As New Panel
    Private lblmessage As New Label
    Private messageFont As New Font("Source Sans Pro", 25)
    Private Const height1 As Integer = 700

    Public Overrides ReadOnly Property Title As String
        Get
            ' Uses the live value of the supported actuator type. Any type other than Hydraulic or
            ' Motor throws when the title is read.
            Select Case Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue)
                Case ControllerCapabilities.ActuatorType.Hydraulic
                    Return LanguageI18N.I18N_CalibrationSummary

                Case ControllerCapabilities.ActuatorType.Motor
                    Return LanguageI18N.I18N_TabHomeMotors
                Case Else
                    Throw New NotImplementedException
            End Select
        End Get
    End Property

    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)
        If Me.Parent Is Nothing Then Return
        DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton)
        ' Or evaluates both checks. When both pass, the label keeps whatever text it already had.
        If Not Globals.Controller.AreEstopAndSafetyGateOK() Or Not Globals.Controller.AreSetTemperatureOK() Then
            lblmessage.Text = Globals.Controller.GetEstopSafetyGateMessage(LanguageI18N.I18N_ClearerrorthenNext)
        End If
        EnableShowUpdatedControls()
    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)
        If e.Action = WizardForm.Action.NextStep Then
            If Not Globals.Controller.AreEstopAndSafetyGateOK() Or Not Globals.Controller.AreSetTemperatureOK() Then
                ' Joins the still-present error message, a blank line and the instruction to clear
                ' the error and press Next.
                lblmessage.Text = Globals.Controller.GetEstopSafetyGateMessage(LanguageI18N.I18N_Errorstillpresent) + vbCrLf + vbCrLf + LanguageI18N.I18N_ClearerrorthenNext
                ' Leaving before MyBase.PerformAction keeps the wizard on this page.
                Exit Sub
            End If
        End If
        MyBase.PerformAction(e)
    End Sub

    Private Sub EnableShowUpdatedControls()
        stepPanel.BorderStyle = BorderStyle.None
        stepPanel.BackColor = UiStyles.PaleBackgroundColor
        stepPanel.Width = 1200
        stepPanel.Height = height1
        ' Centers with integer division. For example, a page height of 900 with the 700-high panel
        ' gives Top = 100.
        stepPanel.Top = (Me.Height - stepPanel.Height) \ 2
        stepPanel.Left = (Me.Width - stepPanel.Width) \ 2
        Me.Controls.Add(stepPanel)

        stepPanel.Controls.Add(lblmessage)
        lblmessage.BackColor = UiStyles.PaleBackgroundColor
        lblmessage.ForeColor = Color.Black
        lblmessage.Font = messageFont
        lblmessage.TextAlign = ContentAlignment.MiddleCenter
        lblmessage.AutoSize = True
        ' Centering comes after AutoSize is set, so it uses the label's size for the current text.
        Helper.CenterInParent(lblmessage)

    End Sub

End Class
