' Confirmation step of a preload wizard. On load it copies the preload amount from frmWizPreLoad,
' picks a message based on the homing state, and shows it in a centered panel. Next or Finish
' stages that amount on each selected motor and commits; any other action deselects all motors and
' discards pending values.
Imports System.Windows.Forms
Imports RALBETO.Framework.Core

Public Class ucWizPreLoadMessageBox
    Inherits WizardForm.WizardStepControl

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_ConfirmPreloadProcess
        End Get
    End Property
    ''' <summary>
    ''' Captured once in the Load handler, so later changes on frmWizPreLoad are not seen by
    ''' PerformAction.
    ''' </summary>
    Private Value As Single = 0
    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)
        If e.Action = WizardForm.Action.NextStep Or e.Action = WizardForm.Action.Finish Then
            Dim homeFlag As Boolean = False
            ' Set for every state except waiting_to_home; only then is a home command staged.
            If Not _pmac.SystemState = PMAC_Commands.ActiveState.waiting_to_home Then
                homeFlag = True
            End If
            For i = 0 To Globals.giNumMotorsMinusOne
                If Controller(i) = True Then
                    Controller._pre_load(i).PendingUserValue = Value
                    If homeFlag = True Then
                        ' The same value is written once per selected motor, so one selected motor
                        ' is enough to stage it.
                        Controller.HmiChanged.PendingUserValue = PMAC_Commands.k_HMI_New_Parameters.k_motor_home
                    End If
                End If
            Next
            ' Runs after all values are staged, so the preloads and the home command are committed
            ' together.
            CommittableVarBase.Commit()
        Else
            For i = 0 To Globals.giNumMotorsMinusOne
                Controller(i) = False
            Next
            CommittableVarBase.ResetPendingUserValues()
        End If
        MyBase.PerformAction(e)
    End Sub

    Private stepPanel As New Panel
    Private lblmessage As New Label
    Private Sub EnableShowUpdatedControls()
        stepPanel.BorderStyle = BorderStyle.None
        stepPanel.BackColor = UI.UiStyles.PaleBackgroundColor
        stepPanel.Width = Me.Width
        stepPanel.Height = 700
        ' Integer division centers the panel, which is 700 high: a 900-high control gives Top =
        ' 100.
        stepPanel.Top = (Me.Height - stepPanel.Height) \ 2
        stepPanel.Left = (Me.Width - stepPanel.Width) \ 2
        Me.Controls.Add(stepPanel)

        stepPanel.Controls.Add(lblmessage)
        lblmessage.BackColor = UI.UiStyles.PaleBackgroundColor
        lblmessage.ForeColor = Color.Black
        lblmessage.Font = New Font("Source Sans Pro", 25)
        lblmessage.TextAlign = ContentAlignment.MiddleCenter
        lblmessage.AutoSize = True
        UI.Helper.CenterInParent(stepPanel)
        UI.Helper.CenterInParent(lblmessage)
    End Sub
    Private Sub ucWizPreLoadMessageBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not DesignMode Then
            Value = frmWizPreLoad.value
            If Not _pmac.SystemState = PMAC_Commands.ActiveState.waiting_to_home Then
                lblmessage.Text = LanguageI18N.I18N_msgPreloadWillApplytoSelectPin
            Else
                lblmessage.Text = LanguageI18N.I18N_msgPreloadWillApplyAfterHome
            End If
            lblmessage.AutoSize = True
            EnableShowUpdatedControls()
        End If
    End Sub
End Class
