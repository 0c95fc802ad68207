' Shows the recipe-naming control as a step of the new-recipe wizard. The child is created in the
' constructor outside design mode and placed on the page at Load. On Next or Finish it creates the
' recipe from the name it holds. If its success flag is False, the method returns and the base
' wizard handling is skipped. Cancel passes straight to the base with no rollback.
Imports RALBETO.Framework.Core.UI

Public Class ucWizNewRecipeName

    Public Overrides Sub Initialize()

        MyBase.Initialize()

    End Sub


    Public Overrides ReadOnly Property Title As String
        Get

            Return LanguageI18N.I18N_TitleNewRecipe

        End Get
    End Property

    Dim userControl As ucSetupRecipesNew = Nothing
    Public Sub New()

        InitializeComponent()

        If Not Me.DesignMode Then
            Me.userControl = New ucSetupRecipesNew
            userControl.isWizard = True
        End If

    End Sub


    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        If e.Action = WizardForm.Action.NextStep Or e.Action = WizardForm.Action.Finish Then
            With userControl
                .OnCreate(.recipeNamevalue)

                If .success = False Then
                    Exit Sub
                End If
            End With
        End If

        MyBase.PerformAction(e)

    End Sub


    Private Sub ucWizMainMoldMap_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If IsNothing(userControl) Then
            Exit Sub
        End If

        With userControl
            Me.Controls.Add(userControl)
            .Visible = True
            Helper.CenterInParent(userControl)
        End With

    End Sub

End Class
