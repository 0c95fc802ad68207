' Wizard page that shows a progress message. With EnableTimer, it disables Next, Back and Cancel,
' and TimerAddDot appends a dot on each tick. Each tick starts TimerStartStop, whose tick stops
' both timers and advances the wizard. A non-empty errorMessage is appended instead, Next and Back
' are disabled, and the dots stop. Without EnableTimer, MessageTitle doubles as the page title and
' only Back and Cancel are disabled.
Imports RALBETO.Framework.Core.UI

Public Class ucWizSavingNewRecipe


    Public Overrides ReadOnly Property Title As String
        Get
            If EnableTimer Then
                Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_CreateNewRecipe
            Else
                Return MessageTitle
            End If

        End Get
    End Property

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        MyBase.PerformAction(e)

    End Sub

    Private Sub ucWizApplyNewRecipe_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' Both properties are read here, so they must be set before the page is parented.
        If Me.Parent Is Nothing Then Return

        lblCreatingNewRecipe.Text = MessageTitle
        Helper.CenterInParent(lblCreatingNewRecipe)

        If EnableTimer Then
            DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton Or WizardForm.ButtonFlags.CancelButton)
            TimerAddDot.Start()
        Else
            DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton Or WizardForm.ButtonFlags.CancelButton)
        End If

    End Sub

    Private Sub TimerAddDot_Tick(sender As Object, e As EventArgs) Handles TimerAddDot.Tick

        ' While errorMessage is empty, only a dot is added. The label is centered again because
        ' its width grows.
        lblCreatingNewRecipe.Text &= "." & errorMessage
        Helper.CenterInParent(lblCreatingNewRecipe)
        If errorMessage <> "" Then
            DirectCast(Me.TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton)
            TimerAddDot.Stop()
        Else
            TimerStartStop.Start()
        End If

    End Sub

    Private Sub TimerStartStop_Tick(sender As Object, e As EventArgs) Handles TimerStartStop.Tick
        TimerAddDot.Stop()
        TimerStartStop.Stop()
        ' Advances through this page's own PerformAction, as if Next had been pressed.
        PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.NextStep))
    End Sub
    Public Property MessageTitle As String = LanguageI18N.I18N_CreatingNewRecipe
    ''' <summary>
    ''' Defaults to True, so the page runs the timed flow unless told otherwise.
    ''' </summary>
    Public Property EnableTimer As Boolean = True
    Private errorMessage As String = ""
End Class
