''' <summary>
''' Shows whether the HPU motor is running as a localized On/Off label, refreshed when the embedded
''' switch reports a change and when the control gets a parent.
''' </summary>
Public Class ucHPUOnOff
    Public Event HPUON()

    Private _myDesignMode As Boolean

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        _myDesignMode = System.ComponentModel.LicenseManager.CurrentContext.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime
    End Sub

    Public Sub UpdateUI()
        lblMotorRunning.Text = LanguageI18N.I18N_MotorRuning
        If HPUSwitch.MotorState Then
            lblMotorRunningState.Text = LanguageI18N.I18N_On
            ' Raised on every refresh that finds the motor on, including the one when a parent is
            ' set, not only when the motor turns on.
            RaiseEvent HPUON()
        Else
            lblMotorRunningState.Text = LanguageI18N.I18N_Off
        End If

    End Sub

    Private Sub HPUSwitch_MotorStateChanged(sender As Object, e As EventArgs) Handles HPUSwitch.MotorStateChanged
        UpdateUI()
    End Sub

    Private Sub ucHPUOnOff_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' Skips the refresh when the control is removed from its parent.
        If Me.Parent Is Nothing Then Return
        UpdateUI()
    End Sub
End Class
