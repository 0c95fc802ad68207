' Hosts the global user settings control, built with argument 1, as a wizard step with the
' startup-options title. The control is created in the constructor only at run time. Each time the
' step's parent changes, it is added to this step, its language text is refreshed, and it is shown
' and centred.
Imports RALBETO.Framework.Core.UI

Public Class ucWizSystemConfigurationUsePassword
    Inherits WizardForm.WizardStepControl

    Public Overrides Sub Initialize()
        MyBase.Initialize()
    End Sub

    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_TitleStartupOptions
        End Get
    End Property

    Private userControl As ucSetupSettingsUsersGlobal = Nothing

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.        
        If Not DesignMode Then
            userControl = New ucSetupSettingsUsersGlobal(1)
        End If
    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)
        MyBase.PerformAction(e)

    End Sub


    Private Sub ucWizMainMoldMap_ParentChanged(sender As Object, e As EventArgs) _
                                                        Handles Me.ParentChanged        
        ' This runs on every parent change, including removal from the wizard, so the add,
        ' language refresh and centring repeat each time.
        If Not IsNothing(userControl) Then
            With userControl
                Me.Controls.Add(userControl)
                Call userControl.UpdateLanguage()
                .Visible = True
                Helper.CenterInParent(userControl)
            End With
        End If
    End Sub

End Class
