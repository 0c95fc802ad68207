' Shows a language-settings control as one wizard step. The constructor creates that control only
' at run time, and the Load handler adds it to this step, makes it visible and centres it.
' Initialize and PerformAction only call the base wizard step.
Imports RALBETO.Framework.Core.UI

Public Class ucWizSettingsLanguage
    Inherits WizardForm.WizardStepControl

    Public Overrides Sub Initialize()
        MyBase.Initialize()
    End Sub

    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_TitleLanguage
        End Get
    End Property

    Private userControl As UserControl = Nothing

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.        
        If Not DesignMode Then
            userControl = New ucSettingsLanguage()
        End If
    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)
        MyBase.PerformAction(e)

    End Sub


    Private Sub ucWizMainMoldMap_Load(sender As Object, e As EventArgs) _
                                                        Handles Me.Load
        ' In design mode the inner control is never created, so the designer shows an empty step.
        If Not IsNothing(userControl) Then
            With userControl
                Me.Controls.Add(userControl)
                .Visible = True
                Helper.CenterInParent(userControl)
            End With
        End If
    End Sub

End Class
