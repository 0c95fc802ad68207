' Main menu shown after login: it fills a flow panel with large option tiles for the active user
' group and localizes them. Clicking a tile opens either a workspace form or the setup wizard. The
' tiles are shared instances built once for the class and grouped per user type by the shared
' constructor, so each load re-adds and re-hooks them, and logout removes them again. Opening
' manual mode raises a pending pendant IO flag, which is cleared when the sub-form closes.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class frmMainMenu

#Region "Private structures plus lists, constants and instance variables"

    ''' <summary>
    ''' Clickable tile holding a form-type key, a title key and description keys; its display text
    ''' is resolved from these keys each time Localize runs, so a tile can follow language changes.
    ''' </summary>
    Private Class MenuOption : Inherits WorkStartUserControl

        ''' <summary>
        ''' Applied to both the left and right margins, so neighbouring tiles sit 40 pixels apart.
        ''' </summary>
        Private Const InterButtonHalfSpacing = 20

        Public ReadOnly FormType As String
        Public ReadOnly TitleKey As String
        Public ReadOnly DescriptionKeys() As String

        Public Sub New(ByVal formType As String, ByVal titleKey As String, ByVal descriptionKeys() As String,
                       ByVal image As Image)

            Me.FormType = formType
            Me.TitleKey = titleKey
            Me.DescriptionKeys = descriptionKeys
            Me.Image = image

            Anchor = AnchorStyles.Top
            ForeColor = SystemColors.ControlText
            Margin = New Padding(InterButtonHalfSpacing, 0, InterButtonHalfSpacing, 0)
            Size = New Size(236, 420)

        End Sub

        Public Sub Localize()

            Title = Language.sTxt(TitleKey)
            Dim descs As New List(Of String)
            For Each sk In DescriptionKeys
                descs.Add(Language.sTxt(sk))
            Next
            ' Each translated description becomes its own line led by the prefix: keys
            ' {"LoadRecipes","RunProduction"} give "- text1", a newline, then "- text2", and an
            ' empty key array leaves just "- ".
            Description = DescriptionPrefix & String.Join(Environment.NewLine & DescriptionPrefix, descs)
        End Sub
    End Class

#End Region

#Region "Public methods"
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

        ' Checked through LicenseManager because the constructor also runs in the designer, where
        ' the helper, colours and icon below are skipped.
        _myDesignMode = (System.ComponentModel.LicenseManager.CurrentContext.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime)

        If Not _myDesignMode Then
            'Add any initialization after the InitializeComponent() call.
            _helper = New StandardFormHelper(Me, True)

            Me.BackColor = UiStyles.DarkBackgroundColor
            Me.ForeColor = Color.White

            Me.Icon = My.Resources.eGate
        End If
    End Sub

#End Region

#Region "Private methods"

    Const DescriptionPrefix As String = "- "
    Const ManualModeType As String = "manualMode"

    ''' <summary>
    ''' Keyed by user group; only Production and Setup are filled, so OnLoad's dictionary lookup
    ''' throws KeyNotFoundException for any other group.
    ''' </summary>
    Private Shared _menus As New Dictionary(Of CoreEnum.UserTypeEnum, MenuOption())

    ' Initializing these variables inline using the "With {}" syntax made the flow layout
    ' "Add()" function fail when .Margin and/or .MinimumSize properties were set.
    ' The source of the problem may be a circular dependency between these FlowLayoutPanel
    ' properties and one or more properties set by the compiler.

    Private Shared ReadOnly _optManualMode As New MenuOption(ManualModeType, "ManualMode",
            {"OpenClosePins", "Purge", "Home", "Calibration"},
            My.Resources.btManualMode)
    Private Shared ReadOnly _optProductionAutomaticMode As New MenuOption("automaticMode", "AutomaticMode",
            {"LoadRecipes", "RunProduction", "MonitorProduction"},
            My.Resources.btAutomaticMode)
    Private Shared ReadOnly _optSetupRecipes As New MenuOption("recipes", "Recipes",
            {"CreateRecipes", "EditRecipes", "RecallRecipes"},
            My.Resources.btRecipes)
    Private Shared ReadOnly _optSetupSettings As New MenuOption("systemSettings", "Settings",
            {"ConfigureIMM", "ConfigureController", "ManageUsers"},
            My.Resources.btSettings)
    Private Shared ReadOnly _optSetupWizardMode As New MenuOption("SystemSetupWizardTitle", "SystemSetupWizardTitle",
                {"SystemSetupWizardDescription"},
                My.Resources.btAutomaticMode)
    ''' <summary>
    ''' Runs once, after the shared fields above are built. The manual-mode tile appears in both
    ''' groups, and the wizard tile stays out of the dictionary because OnLoad adds it separately
    ''' for Setup users with its own handler.
    ''' </summary>
    Shared Sub New()
        _menus.Add(CoreEnum.UserTypeEnum.Production, New MenuOption() {_optManualMode, _optProductionAutomaticMode})
        _menus.Add(CoreEnum.UserTypeEnum.Setup, New MenuOption() {_optManualMode, _optSetupRecipes, _optSetupSettings})
    End Sub

    Private WithEvents _helper As StandardFormHelper = Nothing
    Private _myDesignMode As Boolean

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        If _myDesignMode Then Exit Sub

        lblUserName.Text = Globals.gActiveUserName
        UpdateLanguage()

        ' Emptied first so the panel holds only the tiles for the current user.
        flpMenu.Controls.Clear()

        ' Disposed tiles are skipped because every menu form reuses the same shared instances.
        If Globals.gActiveUserGroup = CoreEnum.UserTypeEnum.Setup AndAlso Not _optSetupWizardMode.IsDisposed Then
            flpMenu.Controls.Add(_optSetupWizardMode)
            _optSetupWizardMode.Localize()
            AddHandler _optSetupWizardMode.Click, AddressOf Wizard_Click
        End If

        flpMenu.Controls.AddRange(_menus(Globals.gActiveUserGroup).Where(Function(m) Not m.IsDisposed).ToArray)

        For Each m In _menus(Globals.gActiveUserGroup)
            m.Localize()
            AddHandler m.Click, AddressOf Me.option_Click
        Next

        ' Unsubscribed again in btLogout_Click.
        AddHandler Language.LanguageChanged, AddressOf UpdateLanguage

        Helper.CenterInParent(flpMenu)
        ucStatusBar.Dock = DockStyle.Bottom
    End Sub

    ''' <summary>
    ''' Runs on load and on each LanguageChanged event; a user group other than Production or Setup
    ''' leaves lblUserGroup as it was.
    ''' </summary>
    Private Sub UpdateLanguage()
        Select Case Globals.gActiveUserGroup
            Case CoreEnum.UserTypeEnum.Production
                lblUserGroup.Text = LanguageI18N.I18N_UserTypeEnum_Production

            Case CoreEnum.UserTypeEnum.Setup
                lblUserGroup.Text = LanguageI18N.I18N_UserTypeEnum_Setup

        End Select

        btLogout.Text = LanguageI18N.I18N_LogOut

        ' Casts every panel child to MenuOption, which holds because OnLoad adds only tiles.
        For Each m As MenuOption In flpMenu.Controls
            m.Localize()
        Next m
    End Sub

    Private Sub flpMenu_SizeChanged(sender As Object, e As EventArgs) Handles flpMenu.SizeChanged

        Helper.CenterInParent(flpMenu)
        ' Pins the panel 210 pixels from the top after centring, whatever vertical position the
        ' centring gave.
        flpMenu.Top = 210

    End Sub

    Private Sub btLogout_Click(sender As Object, e As EventArgs) Handles btLogout.Click

        ' Handlers are detached before the tiles leave the panel because the shared tiles outlive
        ' this form; removing a handler that was never attached does nothing.
        For Each mnu As MenuOption In flpMenu.Controls
            RemoveHandler mnu.Click, AddressOf option_Click
            RemoveHandler mnu.Click, AddressOf Wizard_Click
        Next
        ' Clearing takes the shared tiles out of this form's control tree, so disposing the form
        ' does not dispose them.
        flpMenu.Controls.Clear()
        RemoveHandler Language.LanguageChanged, AddressOf UpdateLanguage
        Globals.JaldenexLogin = False

        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub option_Click(sender As Object, e As EventArgs)
        Dim workspace As New frmWorkspace
        Dim mnuOpt = CType(sender, MenuOption)
        ' Manual mode sets the pendant flag before the workspace opens; _helper_SubFormClosed sets
        ' it back to False.
        If mnuOpt.FormType = ManualModeType Then
            'for mold protection so air can preheat mold since robot may not
            'have moved nozzle up to a safe level
            Globals.Controller.HMI_Pendant_Activated.PendingIoValue = True
        End If
        ' The workspace is configured by the clicked tile's form-type key, e.g. "recipes" for the
        ' recipes tile.
        workspace.SetFormType(CType(sender, MenuOption).FormType)
        _helper.ShowSubForm(workspace)

    End Sub

    Private Sub Wizard_Click(sender As Object, e As EventArgs)
        Dim workspace As New frmMainWizard

        ' The wizard is modal and disposed right after; only an OK result continues into the
        ' recipes workspace.
        Dim result = workspace.ShowDialog()
        workspace.Dispose()

        If (result = DialogResult.OK) Then
            option_Click(_optSetupRecipes, e)
            ' Selects the sequence overview tab by name once the recipes workspace has been
            ' opened.
            Call BaseWorkspaceForm.LoadTab("ucSetupRecipesSeqOverview")
        End If

    End Sub

    ''' <summary>
    ''' Restores the menu after any sub-form closes: it clears the pendant flag, shows the form,
    ''' repaints it and every child, refreshes production info and brings the form forward.
    ''' </summary>
    Private Sub _helper_SubFormClosed(sender As Object, e As EventArgs) Handles _helper.SubFormClosed
        Globals.Controller.HMI_Pendant_Activated.PendingIoValue = False
        Me.Show()
        Me.Invalidate()

        Dim lstControls As IEnumerable(Of Control) = ControlsHelpers.GetChildren(Me).OfType(Of Control)
        For Each ctrl In lstControls.Where(Function(n) n IsNot Nothing)
            ctrl.Invalidate()
        Next

        ' Update forces the queued repaints to run at once instead of waiting for the message
        ' loop.
        Me.Update()
        CommonHeader.UpdateProductionInfo()
        Me.BringToFront()
    End Sub

    Private Sub ucStatusBar_ErrorBarClicked(sender As Object, e As ucStatusBar.ErrorBarClickedArgs) Handles ucStatusBar.ErrorBarClicked
        ' Sets FullScreen on the event args, so the status bar's error display is requested full
        ' screen.
        e.FullScreen = True
    End Sub

#End Region

End Class
