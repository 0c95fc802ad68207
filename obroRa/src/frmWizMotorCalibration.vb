''' <summary>
''' Calibration wizard whose steps follow the controller's live actuator type: a hydraulic or motor
''' step chain, while any other type throws NotImplementedException.
''' </summary>
Public Class frmWizMotorCalibration
    Inherits WizardForm


    Protected Overrides Function GetWizardSteps() As WizardStep
        Select Case Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue)
            Case ControllerCapabilities.ActuatorType.Hydraulic
                Return CalibrationHelper.CreateHydraulicWizardSteps(Nothing).FirstStep
            Case ControllerCapabilities.ActuatorType.Motor
                Return CalibrationHelper.CreateMotorWizardSteps(Nothing).FirstStep
            Case Else
                Throw New NotImplementedException("Unknown actuator type")
        End Select
    End Function

    ''' <summary>
    ''' Empty body; this form adds no localization of its own.
    ''' </summary>
    Protected Overrides Sub LocalizeControls()

    End Sub
End Class
