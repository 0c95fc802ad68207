' Sets up a connection wizard whose chain of steps depends on the active user group. Plain users
' get a power step followed by a summary, and all other groups get an address step followed by a
' summary. The most recently constructed form is kept in a shared field, so nested step panels can
' reach it without being handed a reference. The address is stored in application settings. Saving
' hands off to the connection manager and reports any failure in a message box instead of
' throwing.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports obroRa.Networking.Lib

Partial Public Class frmConnectionWizard
    Inherits obroRa.WizardForm

#Region "Field members"

    ''' <summary>
    ''' Each constructor call overwrites this, so the last wizard created is the one that the panels
    ''' see.
    ''' </summary>
    Private Shared Current As frmConnectionWizard

    Public Motors As Integer = 1

#End Region

#Region "Properties"

    Public Property Address As String
        Set(ByVal value As String)
            ' Writes and saves the settings only when the value actually changes.
            If value <> My.Settings.IPAddress Then
                My.Settings.IPAddress = value
                My.Settings.Save()
            End If
        End Set
        Get
            Return My.Settings.IPAddress
        End Get
    End Property

#End Region

#Region "Constructors"

    Public Sub New()
        InitializeComponent()
        Current = Me
    End Sub

#End Region

#Region "Args - Arguments"

    Protected Overrides Function GetWizardSteps() As WizardStep
        ' Only the User group gets the production chain; every other group gets the setup chain.
        If Globals.gActiveUserGroup = CoreEnum.UserTypeEnum.User Then
            Return _GetProductionWizardSteps()
        Else
            Return _GetSetupWizardSteps()
        End If
    End Function

    Private Function _GetProductionWizardSteps() As WizardStep
        Dim pStep As WizardStep = New WizardStep(Of ucConnectionWizardPower)
        Dim pSummaryStep As New WizardStep(Of ucConnectionWizardSummary)
        pStep.NextStep = pSummaryStep
        ' Nothing follows the summary, so the summary is the final step.
        pSummaryStep.NextStep = Nothing
        Return pStep
    End Function

    Private Function _GetSetupWizardSteps() As WizardStep
        Dim pStep As WizardStep = New WizardStep(Of ucConnectionWizardAddress)
        Dim pSummaryStep As New WizardStep(Of ucConnectionWizardSummary)
        pStep.NextStep = pSummaryStep
        pSummaryStep.NextStep = Nothing
        Return pStep
    End Function

    ''' <summary>
    ''' If CommitSetup throws, the error is shown to the user and the method returns False.
    ''' </summary>
    Public Function SaveConnectionSetup() As Boolean
        Try
            ConnectionMgr.Current.CommitSetup()
            Return True
        Catch ex As Exception
            MessageBox.WillContinue(ex)
            Return False
        End Try
    End Function

#End Region

#Region "UI - Windows Form Designer generated code"

    Protected Overrides Sub LocalizeControls()

    End Sub

#End Region

#Region "WizardPanel"

    Public Class WizardPanel
        Inherits obroRa.WizardForm.WizardStepControl

#Region "Properties"

        Protected ReadOnly Property ConnectionWizardForm() As frmConnectionWizard
            Get
                Return frmConnectionWizard.Current
            End Get
        End Property

        ''' <summary>
        ''' Each read of this property creates a new button with its own handler attached.
        ''' </summary>
        Public Overrides ReadOnly Property ExtraButtons() As ActionButton()
            Get
                Dim pExitToWinButton As ActionButton = frmConnectionWizard.Current.CreateButton(LanguageI18N.I18N_ExitToWin)
                AddHandler pExitToWinButton.Click, AddressOf _OnCloseForm
                Return New ActionButton() {pExitToWinButton}
            End Get
        End Property

        Private Sub _OnCloseForm(ByVal s As Object, ByVal ev As EventArgs)
            ' Works on the shared Current form, which is the most recently created wizard.
            Dim pHelper As New StandardFormHelper(frmConnectionWizard.Current, False)
            pHelper.ExitToWindows(True)
        End Sub

#End Region

    End Class

#End Region

End Class
