' Presents the injector-assignment control as a new-recipe wizard step. The child is created once
' in the constructor. Each time the page gets a parent, the child is set to wizard mode, added and
' centred, so it keeps its state across showings. Cancel asks frmMainWizard to roll back what this
' page touched before the base handling. Next and Finish commit nothing here.
Imports RALBETO.Framework.Core.UI

Public Class ucWizSystemConfigurationSelectInj

    Public Overrides Sub Initialize()

        MyBase.Initialize()

    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_injAssignment
        End Get
    End Property

    Dim userControl As ucSetPinAssignments = Nothing
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        If Not Me.DesignMode Then
            userControl = New ucSetPinAssignments

        End If

    End Sub


    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        If e.Action = WizardForm.Action.Cancel Then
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

        If IsNothing(userControl) Then
            Exit Sub
        End If

        With userControl
            .IsWizard = True
            Me.Controls.Add(userControl)
            .Visible = True
            Helper.CenterInParent(userControl)
        End With

    End Sub

End Class
