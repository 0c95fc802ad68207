''' <summary>
''' Wizard page that shows a localized calibration notice under a "Pressure Calibration" style
''' title. Cancelling sets the wizard dialog result to Cancel before the base action runs.
''' </summary>
Public Class ucWizAIMessageBox

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_Pressure & " " & LanguageI18N.I18N_Calibration
        End Get
    End Property
    Private Sub UpdateLanguage()


        lblmessage.Text = LanguageI18N.I18N_msgCalibration + Environment.NewLine + Environment.NewLine +
            LanguageI18N.I18N_AiCalibMessage + Environment.NewLine + Environment.NewLine +
            LanguageI18N.I18N_continueCalibration


    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        If e.Action = WizardForm.Action.Cancel Then
            ' The cast assumes the top-level control is a WizardForm.
            DirectCast(Me.TopLevelControl, WizardForm).DialogResult = DialogResult.Cancel
        End If

        MyBase.PerformAction(e)
    End Sub

    Private Sub ucWizAIMessageBox_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Me.Parent Is Nothing Then Return
        ' The label is filled only at run time and only once the page is parented.
        If Not Me.DesignMode Then UpdateLanguage()

    End Sub

End Class
