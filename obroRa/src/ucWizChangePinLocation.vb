' Hosts a mold-map editing control as one step of the new-recipe wizard. The child is disposed and
' rebuilt in wizard mode each time the page gets a parent, so its edits start over on every
' showing. Next or Finish saves the child's changes. Cancel reverts them and has frmMainWizard
' roll back this page. The base wizard handling runs afterwards in every case.
Imports RALBETO.Framework.Core.UI

Public Class ucWizChangePinLocation

    Public Overrides Sub Initialize()

        MyBase.Initialize()

    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_MoldEditor
        End Get
    End Property

    Dim userControl As ucSetupRecipesMoldMap = Nothing
    Public Sub New()

        InitializeComponent()

    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        If e.Action = WizardForm.Action.NextStep Or e.Action = WizardForm.Action.Finish Then

            ' userControl exists only after ParentChanged has run with a parent, so an action that
            ' arrives before the page is first shown finds it Nothing.
            userControl.SaveChanges()

        ElseIf e.Action = WizardForm.Action.Cancel Then
            userControl.RevertChanges()
            'rollback changes who ever touched this.
            frmMainWizard.RollbackChanges(Me)

        End If

        MyBase.PerformAction(e)

    End Sub

    Private Sub ucWizMainMoldMap_ParentChanged(sender As Object, e As EventArgs) Handles MyBase.ParentChanged

        If Me.Parent Is Nothing Then
            ' the control is being invisible
            Exit Sub
        End If

        If Me.DesignMode Then Exit Sub

        If userControl IsNot Nothing Then
            userControl.Dispose()
        End If

        Me.Controls.Clear()
        userControl = New ucSetupRecipesMoldMap
        userControl.isWizard = True

        If IsNothing(userControl) Then
            Exit Sub
        End If

        With userControl
            Me.Controls.Add(userControl)
            .Visible = True
        End With

        userControl.UpdateLanuage()

        Helper.CenterInParent(userControl)
        userControl.Update()


    End Sub

End Class
