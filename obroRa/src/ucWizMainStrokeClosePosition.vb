' A pin settings wizard step that rebuilds its ucCloseAndStrokePosition child every time it gets a
' parent. The old child is removed and disposed, and a new one is sized, added, given its language
' text and parented. PerformAction calls KillMe on the child for every action, after rolling back
' the wizard's changes on Cancel.
Imports obroRa.WizardForm

Public Class ucWizMainStrokeClosePosition
    Inherits WizardStepControl

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_TitlePinSettings
        End Get
    End Property

    Public Overrides Sub PerformAction(ByVal e As CompletedEventArgs)
        If e.Action = Action.Cancel Then
            frmMainWizard.RollbackChanges(Me)
        End If
        UcCloseAndStrokePosition1.KillMe()
        MyBase.PerformAction(e)
    End Sub

    Private Sub ucWizMainStrokeClosePosition_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent Is Nothing Then
            Return
        End If
        ' Removing and disposing the previous instance first ensures that only the new child
        ' remains among Controls and that it starts from fresh state.
        If UcCloseAndStrokePosition1 IsNot Nothing Then
            Me.Controls.Remove(UcCloseAndStrokePosition1)
            UcCloseAndStrokePosition1.Dispose()
        End If
        UcCloseAndStrokePosition1 = New ucCloseAndStrokePosition()
        Me.UcCloseAndStrokePosition1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.UcCloseAndStrokePosition1.Location = New System.Drawing.Point(4, 0)
        Me.UcCloseAndStrokePosition1.Name = "UcCloseAndStrokePosition1"
        Me.UcCloseAndStrokePosition1.Size = New System.Drawing.Size(1750, 870)
        Me.UcCloseAndStrokePosition1.TabIndex = 0

        Me.Controls.Add(UcCloseAndStrokePosition1)
        UcCloseAndStrokePosition1.updateLanguageJoginc()
        UcCloseAndStrokePosition1.Parent = Me

    End Sub
End Class
