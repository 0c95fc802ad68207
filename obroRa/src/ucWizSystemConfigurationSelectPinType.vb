' Presents the pin-type selection control as a new-recipe wizard step. The single child made in
' the constructor is re-added and centred whenever the page gets a parent, and IsWizard is set
' each time. Only Cancel does work here: it calls frmMainWizard.RollbackChanges for this page
' before the base wizard handling.
Imports RALBETO.Framework.Core.UI

Public Class ucWizSystemConfigurationSelectPinType

    Public Overrides Sub Initialize()

        MyBase.Initialize()

    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_TitleSelectPinType
        End Get
    End Property

    Dim userControl As ucSetPinType = Nothing
    Public Sub New()

        InitializeComponent()

        If Not Me.DesignMode Then
            userControl = New ucSetPinType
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
