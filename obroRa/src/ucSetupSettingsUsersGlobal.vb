''' <summary>
''' Loads, shows and saves three user settings: whether a password is required, the default startup
''' screen and the production adjust process. The step constructor shows only one of the three group
''' boxes, centred in its parent. OnLoad fills the buttons from My.Settings and only then sets
''' _processChanges. The CheckedChanged handlers write each change to My.Settings and save it at
''' once. When a password is required, the startup screen is forced to login and the other two
''' choices are disabled.
''' </summary>
Public Class ucSetupSettingsUsersGlobal
    ''' <summary>
    ''' Stays False while OnLoad sets the first button states, so those programmatic CheckedChanged
    ''' events do not write settings back.
    ''' </summary>
    Private _processChanges As Boolean = False

    Public Sub UpdateLanguage()
        ChooseStartupScreen.Text = I18N_WizSysConfigChooseDefaultStartupScreen
        btnLogin.Text = I18N_Login
        btnSetupUser.Text = I18N_SetupUserTitle
        btnProductionUser.Text = I18N_ProductionUserTitle

        DoYouRequireUsers.Text = I18N_WizSysConfigDoYouRequirePassword
        btnPasswordYes.Text = I18N_Yes
        btnPasswordNo.Text = I18N_No

        GbProductionUsersAdjust.Text = I18N_ProductionAdjustProcess
        btnAdjustYes.Text = I18N_Yes
        btnAdjustNo.Text = I18N_No
    End Sub

    Public Sub New()
        InitializeComponent()

        If Not DesignMode Then UpdateLanguage()
    End Sub

    Public Sub New(ByVal stepNum As Integer)
        Me.New()
        'Hide all the group boxes
        Dim gbControlToShow As GroupBox
        DoYouRequireUsers.Visible = False
        ChooseStartupScreen.Visible = False
        GbProductionUsersAdjust.Visible = False

        ' Steps 1 to 3 pick a group box; any other value, such as 0 or 7, falls back to the
        ' password question.
        Select Case stepNum
            Case 1
                gbControlToShow = DoYouRequireUsers
            Case 2
                gbControlToShow = ChooseStartupScreen
            Case 3
                gbControlToShow = GbProductionUsersAdjust
            Case Else
                gbControlToShow = DoYouRequireUsers
        End Select

        UpdateLanguage()
        With gbControlToShow
            .Visible = True
            RALBETO.Framework.Core.UI.Helper.CenterInParent(gbControlToShow)
        End With
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        If Not DesignMode Then
            btnPasswordYes.Checked = My.Settings.PasswordRequired
            btnPasswordNo.Checked = Not btnPasswordYes.Checked
            ' A required password overrides the stored startup screen, so login is shown whatever
            ' DefaultStartupScreen holds.
            If btnPasswordYes.Checked Then
                btnLogin.Checked = True
                btnProductionUser.Enabled = False
                btnSetupUser.Enabled = False
            Else

                ' 3 is login, 1 is production user and 2 is setup user; an unknown value such as 0
                ' selects login.
                Select Case My.Settings.DefaultStartupScreen
                    Case 3
                        btnLogin.Checked = True
                    Case 1
                        btnProductionUser.Checked = True
                    Case 2
                        btnSetupUser.Checked = True
                    Case Else
                        btnLogin.Checked = True
                End Select
            End If

            btnAdjustYes.Checked = My.Settings.ProductionAdjustProcess
            btnAdjustNo.Checked = Not My.Settings.ProductionAdjustProcess
        End If

        RALBETO.Framework.Core.UI.Helper.CenterInParent(tlpMain)

        ' Set last, so only user changes made after loading reach the handlers.
        _processChanges = True
    End Sub

    Private Sub PasswordRequiredYes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPasswordYes.CheckedChanged
        If _processChanges Then

            My.Settings.PasswordRequired = btnPasswordYes.Checked
            My.Settings.Save()

            ' With _processChanges already True, checking btnLogin here also raises
            ' DefaultStartupScreen_CheckedChanged, which stores 3.
            If btnPasswordYes.Checked Then
                btnLogin.Checked = True
                btnProductionUser.Enabled = False
                btnSetupUser.Enabled = False
            Else
                btnProductionUser.Enabled = True
                btnSetupUser.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The setup button has no handler here; 2 is stored when a change leaves neither login nor
    ''' production checked.
    ''' </summary>
    Private Sub DefaultStartupScreen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductionUser.CheckedChanged, btnLogin.CheckedChanged
        If _processChanges Then
            If btnLogin.Checked Then
                My.Settings.DefaultStartupScreen = 3
            ElseIf btnProductionUser.Checked Then
                My.Settings.DefaultStartupScreen = 1
            Else
                My.Settings.DefaultStartupScreen = 2
            End If

            My.Settings.Save()
        End If
    End Sub

    Private Sub btnAdjustYes_CheckedChanged(sender As Object, e As EventArgs) Handles btnAdjustYes.CheckedChanged
        If _processChanges Then
            ' The saved value follows btnAdjustYes only, so it becomes False whenever Yes is
            ' unchecked.
            My.Settings.ProductionAdjustProcess = btnAdjustYes.Checked

            My.Settings.Save()
        End If
    End Sub

End Class
