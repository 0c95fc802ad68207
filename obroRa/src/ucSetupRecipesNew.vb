''' <summary>
''' A user control for creating a new recipe by name. On load it clears and focuses the name box,
''' and typing enables the create button. The create button or the on-screen keyboard's Enter runs
''' OnCreate, which calls PerformAction to validate, save and recall the recipe. OnCreate then shows
''' any error, sets success and opens the next tab. In wizard mode the buttons are hidden and no tab
''' is loaded, so the host reads success and recipeNamevalue itself.
''' </summary>
Public Class ucSetupRecipesNew
    Public Sub KillMe()
        MyBase.Dispose()
    End Sub

    Public ReadOnly Property recipeNamevalue As String
        Get
            Return tboxRecipeName.Text
        End Get

    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        If Not Me.DesignMode Then
            tboxRecipeName.Text = String.Empty

            ' we set the focus to the recipe name the user cannot get focus on the recipe name textbox 
            'otherwise the layout change and the textbox is hidden by the virtual keyboard
            SetFocusOnTextBox()

            ' setup title texts
            lblStaticNameRecipe.Text = LanguageI18N.I18N_EnterTheNewName
            ' Reads Parent.Size, so outside design mode the control must already have a parent
            ' when it loads.
            Me.Size = Parent.Size
        End If
    End Sub

    Private _isWizard As Boolean = False

    Public Property isWizard() As Boolean
        Get
            Return _isWizard
        End Get
        Set(value As Boolean)
            _isWizard = value
            btnCancel.Visible = Not _isWizard
            btnCreateRecipe.Visible = Not _isWizard

        End Set
    End Property
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        OnCancel()
    End Sub

    Protected Overridable Sub OnCancel()
        RALBETO.Framework.Core.UI.BaseWorkspaceForm.LoadTab(GetManagementName())
    End Sub

    Private Sub tboxRecipeName_TextChanged(sender As Object, e As EventArgs) Handles tboxRecipeName.TextChanged
        ' Only the button is disabled here; Enter on the keyboard still reaches OnCreate with an
        ' empty name, which PerformAction rejects.
        btnCreateRecipe.Enabled = tboxRecipeName.Text.Length > 0
    End Sub


    Private Sub btnCreateRecipe_Click(sender As Object, e As EventArgs) Handles btnCreateRecipe.Click, UcKeyBoard1.EnterPressed
        OnCreate(tboxRecipeName.Text)
    End Sub

    Public Property success As Boolean

    Public Overridable Sub OnCreate(recipeName As String)
        ' Starts as the management screen and is replaced only on full success, so after an error
        ' a non-wizard control returns to management.
        Dim nextDialog As String = GetManagementName()
        Dim errorMessage As String = Nothing

        Me.PerformAction(recipeName, nextDialog, errorMessage)

        ' A null errorMessage is the only sign of success; no return value is used.
        If errorMessage IsNot Nothing Then
            RALBETO.Framework.Core.UI.MessageBox.Show(errorMessage)
            success = False
        Else
            success = True
        End If
        If Not isWizard Then
            RALBETO.Framework.Core.UI.BaseWorkspaceForm.LoadTab(nextDialog)
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order: empty, duplicate, save, recall. For an existing name "A", the formatted
    ''' duplicate message is set and nextDialog is unchanged.
    ''' </summary>
    Private Sub PerformAction(recipeName As String, ByRef nextDialog As String, ByRef errorMessage As String)
        If recipeName = "" Then
            errorMessage = LanguageI18N.I18N_EnterRecipeName
        ElseIf Setup.Exists(recipeName) Then
            errorMessage = String.Format(LanguageI18N.I18N_RecipeAlreadyExists, recipeName)
        ElseIf Setup.SaveDefault(recipeName) Then
            If Setup.RecallAndCommit(recipeName, True, False) Then
                nextDialog = "ucSetupRecipesSeqOverview"
            Else
                errorMessage = LanguageI18N.I18N_NewRecipeFailedToLoad 'failed to LOAD
            End If
        Else
            errorMessage = LanguageI18N.I18N_NewRecipeFailedToSave 'failed to SAVE
        End If
    End Sub

    Protected Sub SetFocusOnTextBox()
        tboxRecipeName.Focus()
    End Sub

    Private Function GetManagementName() As String
        ' The tab name depends only on the UseNewRecipeManager flag.
        If RALBETO.Framework.Core.UI.UserFunction.UseNewRecipeManager Then
            Return "ucSetupRecipeManagement"
        Else
            Return "ucSetupRecipesManagement2"
        End If
    End Function

End Class
