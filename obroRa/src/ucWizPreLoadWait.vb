Imports RALBETO.Framework.Core.UI

''' <summary>
''' Waits while the controller applies the preload: Next is enabled once the controller has taken
''' the command (HmiChanged back to 0); the closed positions the preload found are read back, and
''' motors whose preload failed are listed.
''' </summary>
Public Class ucWizPreLoadWait
    Inherits WizardForm.WizardStepControl

    Private ReadOnly lblMessage As New Label

    Public Sub New()
        BackColor = UiStyles.PaleBackgroundColor
        Size = New Size(1920, 870)
        lblMessage.AutoSize = True
        lblMessage.Font = New Font("Source Sans Pro", 25)
        Controls.Add(lblMessage)
    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_PerformPreload
        End Get
    End Property

    ''' <summary>
    ''' The same handler both subscribes and unsubscribes. Leaving the wizard page (parent Nothing)
    ''' stops it from receiving poll events.
    ''' </summary>
    Private Sub ucWizPreLoadWait_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent Is Nothing Then
            RemoveHandler PMAC.PollCompleted, AddressOf OnPollCompleted
            Return
        End If
        lblMessage.Text = LanguageI18N.I18N_PerformPreload
        Helper.CenterInParent(lblMessage)
        ' Next and Back are disabled while waiting. On completion, DisableButtons is called with
        ' BackButton only.
        CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton)
        AddHandler PMAC.PollCompleted, AddressOf OnPollCompleted
    End Sub

    Private Sub OnPollCompleted(sender As Object, e As EventArgs)
        ' Poll events may come from another thread. The call is posted to the UI thread and
        ' re-enters this method there.
        If InvokeRequired Then
            BeginInvoke(Sub() OnPollCompleted(sender, e))
            Return
        End If
        ' The page may have been removed between the post and its execution, so a detached or
        ' handle-less page does nothing.
        If Not IsHandleCreated OrElse Parent Is Nothing Then Return
        ' Polling continues until the controller reports HmiChanged back at 0.
        If Globals.Controller.HmiChanged.PendingIoValue <> 0 Then Return

        ' Unsubscribing first means later polls no longer start this work.
        RemoveHandler PMAC.PollCompleted, AddressOf OnPollCompleted
        Globals.Controller.ReadClosePosForEnabledTaperedPin()
        Dim lines As New List(Of String)
        For i = 0 To Globals.giNumMotorsMinusOne
            ' Each motor's status is checked. Only the three failure statuses add a line; any
            ' other status adds nothing.
            Select Case CType(Globals.Controller._preload_status(i).IoValue, PMAC_Commands.PreLoad_Status)
                Case PMAC_Commands.PreLoad_Status.k_preload_failed_to_find_gate
                    ' Motors are numbered from 1 for display, so index 0 shows as "1: ...".
                    lines.Add($"{i + 1}: {LanguageI18N.I18N_CalibPreLoadDidnotFindGate}")
                Case PMAC_Commands.PreLoad_Status.k_preload_failed_to_move_back
                    lines.Add($"{i + 1}: {LanguageI18N.I18N_CalibPreloadFiletoMoveBack}")
                Case PMAC_Commands.PreLoad_Status.k_preload_reached_max_travel
                    lines.Add($"{i + 1}: {LanguageI18N.I18N_CalibPreloadReachedMaxTravel}")
            End Select
        Next
        ' No failure lines shows OK; otherwise there is one line per failed motor.
        lblMessage.Text = If(lines.Count = 0, LanguageI18N.I18N_OK, String.Join(Environment.NewLine, lines))
        Helper.CenterInParent(lblMessage)
        CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton)
    End Sub
End Class
