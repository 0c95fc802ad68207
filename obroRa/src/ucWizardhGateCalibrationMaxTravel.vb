' Wizard step for actuator calibration that shows a localized message and the current maximum
' travel. Outside the designer, construction first clears pending user values and then reads the
' first maximum-travel entry of the controller.
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Networking.Peer
Public Class ucWizardhGateCalibrationMaxTravel
    Inherits WizardForm.WizardStepControl


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        If Not Me.DesignMode Then
            CommittableVarBase.ResetPendingUserValues()
            _UpdateLanguage()
            maxTravel.sValue = Globals.Controller._max_travel(0).UserValue.ToString()
        End If

    End Sub
    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_ActuatorCalibration
        End Get
    End Property


    Private Sub _UpdateLanguage()
        lblMessage.Text = LanguageI18N.I18N_Themaxstrokeis
    End Sub

    ''' <summary>
    ''' Re-applies the message text each time the step is attached to a parent; detaching leaves the
    ''' text unchanged.
    ''' </summary>
    Private Sub ucWizardhGateCalibrationMaxTravel_ParentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ParentChanged
        If Me.Parent Is Nothing Then Return
        _UpdateLanguage()
    End Sub


End Class
