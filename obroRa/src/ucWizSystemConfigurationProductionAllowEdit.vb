' Wraps the global user-settings control, built with argument 3, as a startup-options wizard step.
' Every ParentChanged adds the child, refreshes its language and centres it. There is no check for
' a Nothing parent, so this also runs when the page is removed. Actions go straight to the base.
Imports RALBETO.Framework.Core.UI

Public Class ucWizSystemConfigurationProductionAllowEdit

    Public Overrides Sub Initialize()

        MyBase.Initialize()

    End Sub


    Public Overrides ReadOnly Property Title As String
        Get

            Return LanguageI18N.I18N_TitleStartupOptions

        End Get
    End Property

    Dim userControl As ucSetupSettingsUsersGlobal = Nothing
    Public Sub New()

        InitializeComponent()

        If Not Me.DesignMode Then
            userControl = New ucSetupSettingsUsersGlobal(3)
        End If
    End Sub


    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        MyBase.PerformAction(e)

    End Sub


    Private Sub ucWizMainMoldMap_ParentChanged(sender As Object, e As EventArgs) Handles MyBase.ParentChanged

        If IsNothing(userControl) Then
            Exit Sub
        End If

        With userControl
            Me.Controls.Add(userControl)
            .Visible = True
            userControl.UpdateLanguage()
            Helper.CenterInParent(userControl)
        End With

    End Sub

End Class
