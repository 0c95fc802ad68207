Imports RALBETO.Framework.Core.UI

''' <summary>
''' One page of the junction box calibration. The pages are alike; each takes the next number from
''' the shared currentStep when it is created.
''' </summary>
Public Class ucWizJBCalibration
    Inherits WizardForm.WizardStepControl

    Public Shared currentStep As Integer = 1

    Private ReadOnly _step As Integer
    Private ReadOnly lblMessage As New Label

    Public Sub New()
        _step = currentStep
        currentStep += 1
        BackColor = UiStyles.PaleBackgroundColor
        Size = New Size(1920, 870)
        lblMessage.AutoSize = True
        lblMessage.Font = New Font("Source Sans Pro", 25)
        Controls.Add(lblMessage)
    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_JunctionBoxCalibration
        End Get
    End Property

    Private Sub ucWizJBCalibration_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent Is Nothing Then Return
        lblMessage.Text = $"{LanguageI18N.I18N_JunctionBoxCalibration} {_step}"
        Helper.CenterInParent(lblMessage)
    End Sub
End Class
