' Login screen that chooses between production and setup users, checks the password, and opens the
' next form as a sub-form through StandardFormHelper. On load it hides itself and may log in
' automatically, based on the DefaultStartupScreen setting. Production login is hidden whenever
' the connection needs the wizard, is not connected, or fails the compatibility check. After a
' login, a disconnected or unconfigured connection routes to the connection wizard; otherwise
' recipe mismatches are resolved before the main menu opens. The sub-form's close result decides
' whether this form closes with Abort or shows itself again.
Imports obroRa.Networking
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Plotting

Public Class frmLogin : Inherits Form

#Region "Declarations"

    ''' <summary>
    ''' Each description line starts with this prefix, so two items "A" and "B" join into "- A", a
    ''' new line, then "- B".
    ''' </summary>
    Private Const DescriptionPrefix As String = "- "
#End Region

#Region "Class Specific Code"


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode() Then
            ' The helper is only created at runtime, so Login and the sub-form handler depend on
            ' this constructor having run outside the designer.
            _helper = New StandardFormHelper(Me, True)

            BackColor = UiStyles.DarkBackgroundColor
            ForeColor = Color.White
            Icon = My.Resources.eGate

            ' Subscribing and then calling at once fills every caption before the form is first
            ' shown.
            AddHandler Language.LanguageChanged, AddressOf _UpdateLanguage
            _UpdateLanguage()

            For Each button In {btnProduction, btnSetup}
                With button
                    .Anchor = AnchorStyles.Top
                    .BackColor = Color.Transparent
                    .ForeColor = SystemColors.ControlText
                    .Margin = New Padding(20, 0, 20, 0)
                    .MinimumSize = New Size(236, 420)
                End With
            Next


        End If
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        ' The language handler is removed on any parent change, so captions stop following
        ' language switches from then on.
        RemoveHandler Language.LanguageChanged, AddressOf _UpdateLanguage
    End Sub

    Private Sub _UpdateLanguage()
        ' LanguageChanged may be raised off the UI thread; BeginInvoke re-enters on the UI thread
        ' without blocking the caller.
        If InvokeRequired Then
            BeginInvoke(Sub() _UpdateLanguage())
            Return
        End If
        btExit.Text = LanguageI18N.I18N_btExit
        Me.lblSetupUserOnly.Text = LanguageI18N.I18N_SetupUsersOnly
        Me.btnProduction.Title = LanguageI18N.I18N_ProductionUserTitle
        Me.btnProduction.Description = DescriptionPrefix & String.Join(Environment.NewLine & DescriptionPrefix, {LanguageI18N.I18N_OperateManualMode, LanguageI18N.I18N_OperateAutomaticMode})
        Me.btnSetup.Title = LanguageI18N.I18N_SetupUserTitle
        Me.btnSetup.Description = DescriptionPrefix & String.Join(Environment.NewLine & DescriptionPrefix, {LanguageI18N.I18N_OperateManualMode, LanguageI18N.I18N_DefineRecipes, LanguageI18N.I18N_SetUpSystem})
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        If Not Me.DesignMode Then

            ' Prevent login screen from appearing during the startup transition.
            ' We'll show it only if needed.
            Hide()

            ' This must run before the checks below, because lblSetupUserOnly.Visible is read
            ' there as the "production forbidden" flag.
            UpdateUI()

            Dim defaultUser = CType(My.Settings.DefaultStartupScreen, CoreEnum.UserTypeEnum)

            ' A production default logs in only when it is allowed and a setup default always logs
            ' in. Any other value, or a forbidden production user, falls through to showing the
            ' form.
            If defaultUser = CoreEnum.UserTypeEnum.ProductionUser Then
                If Not lblSetupUserOnly.Visible Then
                    ' Log in as production user if it is allowed
                    Login(defaultUser)
                    Return
                End If
            ElseIf defaultUser = CoreEnum.UserTypeEnum.SetupUser Then
                Login(defaultUser)
                Return
            End If

            Show()
            UcStatusBar1.Dock = DockStyle.Bottom
        End If
    End Sub

    Private Sub UpdateUI()
        Dim shouldForbidProdUser = ShouldForbidProductionUser()
        lblSetupUserOnly.Visible = shouldForbidProdUser
        btnProduction.Visible = Not shouldForbidProdUser
        ' A live controller offers Shutdown; any other run mode offers Exit.
        btExit.Text = If(Globals.TheRunMode = RunMode.LiveController, LanguageI18N.I18N_Shutdown, LanguageI18N.I18N_Exit)
        Me.CommonHeader.UpdateProductionInfo()
    End Sub

    Private Function ShouldForbidProductionUser() As Boolean
        ' Forbid production user if we need wizard, or if cannot start connecting, or if connection is invalid.
        Return (ConnectionMgr.Current.NeedsWizard _
                OrElse Not ConnectionMgr.Current.IsConnected _
                OrElse Not ConnectionMgr.Current.CheckCompatibility())
    End Function

#End Region


    Private Sub btnProduction_Click(sender As Object, e As EventArgs) Handles btnProduction.Click
        Login(CoreEnum.UserTypeEnum.ProductionUser)
    End Sub

    Private Sub btnSetup_Click(sender As Object, e As EventArgs) Handles btnSetup.Click
        Login(CoreEnum.UserTypeEnum.SetupUser)
    End Sub

    Private _firstTime As Boolean = True
    Private Sub Login(userType As CoreEnum.UserTypeEnum)
        Dim setupUserBtn As WorkStartUserControl
        ' The form may still be hidden from OnLoad's auto-login, so it is made visible when a
        ' password has to be entered in tboxPassword.
        If My.Settings.PasswordRequired Then
            Me.Visible = True
        End If

        If userType = CoreEnum.UserTypeEnum.ProductionUser Then
            setupUserBtn = btnProduction
        Else
            setupUserBtn = btnSetup
        End If
        ' On a failed validation the form stays as it is and no sub-form opens.
        If Not Globals.ValidateUserPassword(userType, setupUserBtn, Me.tboxPassword) Then Exit Sub

        _firstTime = False

        Dim frm As Form
        ' The wizard takes priority, so the main menu is only built once a connection exists and
        ' needs no wizard.
        If Not ConnectionMgr.Current.IsConnected OrElse
           ConnectionMgr.Current.NeedsWizard Then
            frm = New frmConnectionWizard
        Else
            frm = LaunchMainMenu()
        End If
        _helper.ShowSubForm(frm)
    End Sub

    Private Function LaunchMainMenu() As Form
        ResolveInconsistencies()

        ' Gather rate is not commanded unless requested to avoid enabling the always-gather cycle
        Globals.Controller._GatherRate.PendingUserValue = My.Settings.GatherRate
        ' Commit applies the pending gather rate together with any other pending values.
        CommittableVarBase.Commit()
        Return New frmMainMenu()
    End Function

    Private Sub ResolveInconsistencies()
        ' Without a connection there are no controller and stored recipes to compare.
        If Not ConnectionMgr.Current.IsConnected Then
            Return
        End If

        If ConnectionMgr.Current.RecipeIsDifferent Then
            ' Yes recalls and commits the stored setup; No rebuilds the default setup, makes it
            ' active, and checks compatibility again.
            Dim result = MessageBox.Show(String.Format(LanguageI18N.I18N_RecipeIsDifferent, ConnectionMgr.Current.SetupName), MessageBoxButtons.YesNo, Me)

            If result = Windows.Forms.DialogResult.Yes Then
                Setup.RecallAndCommit(ConnectionMgr.Current.SetupName, True, True)
            Else
                ' Load and apply default setup
                Dim defaultSetup = New Setup(ConnectionMgr.Current.SetupName)
                defaultSetup.Recall(True)
                CommittableVarBase.ResetPendingUserValues()
                CommittableVarBase.Commit()
                defaultSetup.Save(False)

                Globals.gActiveSetup = defaultSetup
                ConnectionMgr.Current.CheckCompatibility()
            End If

            ' The flag is cleared after either answer, so the question is asked only once.
            ConnectionMgr.Current.ClearRecipeIsDifferent()
        End If

        ' An incompatible recipe is only reported; the main menu still opens afterward.
        If ConnectionMgr.Current.RecipeIsIncompatible Then
            MessageBox.Show(LanguageI18N.I18N_ReconcileRecipe, MessageBoxButtons.OK, Me)
        End If
    End Sub

    Private WithEvents _helper As StandardFormHelper = Nothing

    ''' <summary>
    ''' If the wizard closes with OK, the main menu follows. Any other wizard result, or an Abort
    ''' from the main menu, closes this form with Abort. Any other main menu result returns the user
    ''' to the login screen.
    ''' </summary>
    Private Sub _helper_SubFormClosed(ByVal sender As Object, ByVal e As StandardFormHelper.SubFormClosedEventArgs) Handles _helper.SubFormClosed
        If e.SubFormType Is GetType(frmConnectionWizard) Then
            If e.DialogResult = Windows.Forms.DialogResult.OK Then
                _helper.ShowSubForm(LaunchMainMenu())
            Else
                DialogResult = Windows.Forms.DialogResult.Abort
                Close()
            End If
        Else
            If e.DialogResult = Windows.Forms.DialogResult.Abort Then
                ' No need to reset the current user because the _helper's subform shut down
                DialogResult = Windows.Forms.DialogResult.Abort

                Me.Close()
            Else
                ' User logged his way back to the login screen!
                Globals.gActiveUserGroup = CoreEnum.UserTypeEnum.None

                ' The connection state may have changed while the sub-form was open, so visibility
                ' and captions are recomputed.
                Show()
                UpdateUI()
            End If
        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btExit.Click
        ' Exit and shutdown confirmation is left to the helper.
        _helper.PromptOnExit()
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        If Not Me.DesignMode Then
            UpdateUI()
        End If
    End Sub

    Private Sub ucStatusBar1_ErrorBarClicked(sender As Object, e As ucStatusBar.ErrorBarClickedArgs) Handles UcStatusBar1.ErrorBarClicked
        ' The error bar opens full screen, and it is read-only when passwords are required.
        e.FullScreen = True
        e.ViewOnly = My.Settings.PasswordRequired
    End Sub
End Class
