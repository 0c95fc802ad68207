''' <summary>
''' This two-step wizard shows a message step and then the calibration step.
''' </summary>
Public Class frmWizAICalibration

    ''' <summary>
    ''' The array starts empty, not Nothing, so reading it before OK or after a cancel returns zero
    ''' elements.
    ''' </summary>
    Private _results() As Single = {}

    ''' <summary> Zero is the Sample 1 etc.
    ''' <para>Only good to read after 'DialogResult's OK is returned from ShowDialog</para>
    ''' </summary>
    Public ReadOnly Property SampleAverages() As Single()
        Get
            Return _results
        End Get
    End Property

    Protected Overrides Function GetWizardSteps() As WizardForm.WizardStep
        ' Define the steps
        Dim nextStep As WizardForm.WizardStep, [step] As WizardForm.WizardStep

        nextStep = New WizardStep(Of ucWizAICalibration)
        [step] = New WizardStep(Of ucWizAIMessageBox)()
        [step].NextStep = nextStep
        ' The calibration step is the last step.
        nextStep.NextStep = Nothing

        Return [step]
    End Function

    Protected Overrides Sub SetDialogResult(ByVal result As DialogResult)
        If result = Windows.Forms.DialogResult.OK Then
            ' This assumes OK comes only while the calibration step is current, because the cast
            ' requires a ucWizAICalibration.
            _results = CType(CurrentStep.StepControl, ucWizAICalibration).SampleAverages
        End If

        MyBase.SetDialogResult(result)
    End Sub

    Protected Overrides Sub LocalizeControls()
        'nothing to localize
    End Sub
End Class
