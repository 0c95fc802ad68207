' A user control for editing six screw configuration values kept in the application settings. On
' load it fills each numeric box from the settings, tags each box with a limit kind, applies
' numeric limits to all child controls and subscribes to the keypad's value-changed event. Each
' keypad change is parsed, written to the matching setting and saved at once. KillMe saves,
' unsubscribes and disposes the control.
Imports System.ComponentModel
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class ucSetupScrewConfiguration

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then
            lblTitle.Text = LanguageI18N.I18N_ScrewConfiguration
            lblShotSize.Text = LanguageI18N.I18N_ShotSize
            lblPackTime.Text = LanguageI18N.I18N_PackTIme
            ' The stage number is passed as the format argument, so one shared template yields the
            ' stage 1 and stage 2 captions.
            lblStage1InjectionSpeed.Text = String.Format(LanguageI18N.I18N_StageInjectionSpeed, "1")
            lblStage1InjectionTime.Text = String.Format(LanguageI18N.I18N_StageInjectionTime, "1")
            lblStage2InjectionSpeed.Text = String.Format(LanguageI18N.I18N_StageInjectionSpeed, "2")
            lblStage2InjectionTime.Text = String.Format(LanguageI18N.I18N_StageInjectionTime, "2")
            btnOK.Text = LanguageI18N.I18N_OK
        End If
    End Sub

    Public Sub KillMe()
        My.Settings.Save()
        'Unsub events
        RemoveHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged
        MyBase.Dispose()
    End Sub


    Private Sub _SetupValidation()
        'Set sender objects tag for validation logic
        tboxShotSize.Tag = NumericLimitsExtensions.Sp_dest
        tboxPackTime.Tag = NumericLimitsExtensions.TimeLimit
        tboxStage1InjectionTime.Tag = NumericLimitsExtensions.TimeLimit
        tboxStage1InjectionSpeed.Tag = NumericLimitsExtensions.Sp_speed
        tboxStage2InjectionTime.Tag = NumericLimitsExtensions.TimeLimit
        tboxStage2InjectionSpeed.Tag = NumericLimitsExtensions.Sp_speed
        NumericLimitsExtensions.SetupNumericLimits(ControlsHelpers.GetChildren(Me))
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        'Subscribe keypad events
        AddHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged

        tboxPackTime.sValue = My.Settings.PackTime.ToString
        tboxShotSize.sValue = My.Settings.ShotSize.ToString
        tboxStage1InjectionSpeed.sValue = My.Settings.Stage1InjectionSpeed.ToString
        tboxStage1InjectionTime.sValue = My.Settings.Stage1InjectionTime.ToString
        tboxStage2InjectionSpeed.sValue = My.Settings.Stage2InjectionSpeed.ToString
        tboxStage2InjectionTime.sValue = My.Settings.Stage2InjectionTime.ToString

        _SetupValidation()

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Values were already saved on each keypad change, so OK only closes the popup.
        BaseWorkspaceForm.ClosePopup(DialogResult.OK)
    End Sub

    Private Sub KeyPadValueChanged(ByRef ucSource As INumericInput)
        Try
            ' Sources are matched by reference; a source that is none of the six boxes changes no
            ' setting but still triggers a save.
            If ucSource Is tboxPackTime Then
                ' Single.Parse uses the current culture and throws on empty or non-numeric text,
                ' in which case the catch block runs and nothing is saved.
                My.Settings.PackTime = Single.Parse(ucSource.Text)
            ElseIf ucSource Is tboxShotSize Then
                My.Settings.ShotSize = Single.Parse(ucSource.Text)
            ElseIf ucSource Is tboxStage1InjectionSpeed Then
                My.Settings.Stage1InjectionSpeed = Single.Parse(ucSource.Text)
            ElseIf ucSource Is tboxStage1InjectionTime Then
                My.Settings.Stage1InjectionTime = Single.Parse(ucSource.Text)
            ElseIf ucSource Is tboxStage2InjectionSpeed Then
                My.Settings.Stage2InjectionSpeed = Single.Parse(ucSource.Text)
            ElseIf ucSource Is tboxStage2InjectionTime Then
                My.Settings.Stage2InjectionTime = Single.Parse(ucSource.Text)
            End If
            My.Settings.Save()
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try
    End Sub
End Class
