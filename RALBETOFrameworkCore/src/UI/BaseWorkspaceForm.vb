Imports System.Reflection

Namespace UI
''' <summary>
''' Base to inherit from for Workspace Forms
''' </summary>
''' <remarks></remarks>
Public Class BaseWorkspaceForm
	Implements IMessageBoxManager

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' Message helper
	Public ReadOnly Property MessageBoxParent As Control Implements IMessageBoxManager.MessageBoxParent
		Get
			' Message boxes are hosted inside the main area, not over the whole form.
			Return MainPanel
		End Get
	End Property
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''' <summary>
	''' Event that is raised when Navigation is clicked on a WorkspaceForm
	''' </summary>
	''' <param name="sender">the name of the UserControl clicked</param>
	''' <remarks></remarks>
	Public Delegate Sub NavigationClickedEventHandler(ByVal sender As String)

	''' <summary>
	''' Event that is raised when Navigation is clicked on a WorkspaceForm
	''' </summary>
	''' <remarks></remarks>
	Public Shared Event NavigationClicked As NavigationClickedEventHandler
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' Title, Footer, Header Extras
	Public Property TitleControl As Control
		Get
			Return GetPanelControl(pnlTitle)
		End Get
		Set(value As Control)
			SetPanelControl(pnlTitle, value)
		End Set
	End Property

	Public Property HeaderExtraControl As Control
		Get
			Return GetPanelControl(pnlHeaderExtras)
		End Get
		Set(value As Control)
			SetPanelControl(pnlHeaderExtras, value)
		End Set
	End Property

	Public Property FooterControl As Control
		Get
			Return GetPanelControl(pnlFooter)
		End Get
		Set(value As Control)
			SetPanelControl(pnlFooter, value)
		End Set
	End Property

	Private Function GetPanelControl(ByVal panel As Panel) As Control
		' Only the first child is treated as the panel's control.
		If panel.Controls.Count = 0 Then
			Return Nothing
		Else
			Return panel.Controls(0)
		End If
	End Function

	Private Sub SetPanelControl(ByVal panel As Panel, ByVal control As Control)
		panel.Controls.Clear()
		If control IsNot Nothing Then
			' Colours are copied once, when the control is set. Later calls to SetUiStyle do not
			' reach it.
			control.BackColor = panel.BackColor
			control.ForeColor = panel.ForeColor
			panel.Controls.Add(control)
		End If
		' A panel is visible only while it holds a control, so setting Nothing hides it. The old
		' control is removed, not disposed.
		panel.Visible = panel.Controls.Count > 0
	End Sub

	Public Property HomeButtonWidth As Integer
		Get
			Return btHome.Width
		End Get
		Set(value As Integer)
			btHome.Width = value
		End Set
	End Property

	Public Property HeaderHeight As Integer
		Get
			' Returns the laid-out height, which can differ from a value just set until layout
			' runs.
			Return tlpMain.GetRowHeights()(0)
		End Get
		Set(value As Integer)
			' Replaces row 0's style with a fixed pixel height.
			tlpMain.RowStyles(0) = New RowStyle(SizeType.Absolute, value)
		End Set
	End Property

	Public Property LanguageModule As Type
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	Private _menu As UserFunction.Menu = Nothing

	''' <summary>
	''' Determine if a Form needs to be re-created each time, or if it can be cached and just made visible
	''' Forms will be cached if they are derived from <see cref="ICachedForm"/>
	''' </summary>
	''' <param name="c"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function IsCachedForm(ByVal c As Control) As Boolean
		Return GetType(ICachedForm).IsAssignableFrom(c.GetType)
	End Function

	''' <summary>
	''' Forms should all be derived from <see cref="ICachedForm"/>
	''' If Forms are cached, then hide them
	''' If Forms are not cached, then call KillMe to close any timers or other background tasks for that Form, and then remove it from the UI
	''' </summary>
	''' <remarks></remarks>
	Private Sub KillUserControls()
		'Kill all userControls
		Dim notCached As New List(Of Control)
		For Each control As Control In MainPanel.Controls
			' Cached screens are only hidden and stay in _cachedForms for reuse. Other
			' UserControls get KillMe, and non-cached controls are disposed after Clear removes them.
			If IsCachedForm(control) Then
				DirectCast(control, ICachedForm).Hide()
				control.Visible = False
			Else
				control.Visible = False
				If TypeOf control Is UserControl Then
					KillUserControl(control)
				End If
				notCached.Add(control)
			End If
		Next
		MainPanel.Controls.Clear()
		For Each killed As Control In notCached
			killed.Dispose()
		Next
	End Sub


	''' <summary>
	''' This assumes that if the Form type has a Key{It: UserControl name}, that it implements the method Killme. 
	''' If it does have the method, then we call it. If it doesn't, just let it go away.
	''' </summary>
	''' <param name="uc"></param>
	''' <remarks></remarks>
	Private Sub KillUserControl(ByVal uc As UserControl)
		' GetMethod finds only public methods by this name. The method is invoked with no
		' arguments.
		Dim killMethod = uc.GetType.GetMethod("KillMe")
		If killMethod IsNot Nothing Then
			killMethod.Invoke(uc, New Object() {})
		End If
	End Sub

	''' <summary>
	''' Raise the <see cref="NavigationClicked"/> Event 
	''' And Close the Form
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub btHome_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btHome.Click
		' Listeners hear "Home" before the screens are torn down and the form closes.
		RaiseEvent NavigationClicked("Home")
		KillUserControls()
		DialogResult = Windows.Forms.DialogResult.OK
		Close()
		_workspace = Nothing
	End Sub

	Private Sub TabButton_Click(ByVal sender As Object, ByVal e As EventArgs)
		Dim ucName As String = CType(sender, TabButton).ucName
		_LoadTab(ucName)
	End Sub

	Private Sub MenuButton_Click(ByVal sender As Object, ByVal e As EventArgs)
		Dim ucName As String = CType(sender, MenuButton).Tab.UIElement
		_LoadTab(ucName)
	End Sub

	Public Shared Property LastTab As String

	Private Sub _LoadTab(ByVal name As String)
		'Code to find and destroy existing popup form if any
		Dim ImmediateControl As Control
		' NavigationClicked is raised even when the tab is not loaded. The tab loads only when no
		' child of MainPanel reports IsImmediate as True.
		ImmediateControl = ControlsHelpers.GetChildren(MainPanel).Where(Function(c) TypeOf c Is IImmediate AndAlso CType(c, IImmediate).IsImmediate).FirstOrDefault()
		RaiseEvent NavigationClicked(name)
		If ImmediateControl Is Nothing Then
			LoadTabInt(name)
		End If
	End Sub

	Private _cachedForms As New Dictionary(Of Type, Control)
	Private _lastMajorTabIndex As Integer = -1
	Private Sub LoadTabInt(ByVal ucName As String)
		' Current screens are hidden or killed first. An unknown name therefore leaves MainPanel
		' empty.
		KillUserControls()
		'Find index of Tab / Menu item to be displayed
		Dim majorTabIndex As Integer = -1
		Dim minorTabIndex As Integer = -1
		' A top-level tab match wins over its children, and the first match in menu order is used.
		' For example, a name found as child 2 of tab 1 gives majorTabIndex 1 and minorTabIndex 2.
		For i As Integer = 0 To _menu.Tabs.Count - 1
			'Tab
			If _menu.Tabs(i).UIElement = ucName Then
				majorTabIndex = i
				Exit For
			End If
			'Any Menu item
			For k As Integer = 0 To _menu.Tabs(i).Children.Count - 1
				If _menu.Tabs(i).Children(k).UIElement = ucName Then
					majorTabIndex = i
					minorTabIndex = k
					Exit For
				End If
			Next
			If majorTabIndex <> -1 Then
				Exit For
			End If
		Next

		'This find whether we are loding the Parent tab -> add menus -> select 1st menu
		If majorTabIndex <> -1 Then
			Dim majorTab As UserFunction.Tab = _menu.Tabs(majorTabIndex)
			' Choosing a parent tab loads its first IsDefault child, or child 0 when none is
			' marked.
			If minorTabIndex = -1 AndAlso majorTab.Children.Count > 0 Then
				minorTabIndex = 0
				For i As Integer = 0 To majorTab.Children.Count - 1
					If majorTab.Children(i).IsDefault Then
						minorTabIndex = i
						Exit For
					End If
				Next
				ucName = majorTab.Children(minorTabIndex).UIElement
			End If
			' The submenu is rebuilt and LastTab updated only when the major tab changes.
			' Otherwise only the submenu selection moves.
			If _lastMajorTabIndex <> majorTabIndex Then
				_lastMajorTabIndex = majorTabIndex
				' Relies on flpMenuBar holding one TabButton per entry in _menu.Tabs, in the same
				' order, as AddTabButton builds them.
				DirectCast(flpMenuBar.Controls(majorTabIndex), TabButton).IsSelected = True
				flpSubmenu.Controls.Clear()
				For Each child As UserFunction.Tab In majorTab.Children
					AddMenuButton(child)
				Next
				flpSubmenu.Visible = flpSubmenu.Controls.Count > 0

				'setting LastTab to the Tab to load
				LastTab = ucName
			End If
			If minorTabIndex <> -1 Then
				' Submenu buttons line up with majorTab.Children by index, as AddMenuButton adds
				' them.
				DirectCast(flpSubmenu.Controls(minorTabIndex), MenuButton).IsSelected = True
			End If
		End If


		Dim ucType As Type = GetUserControlType(ucName)
		If ucType Is Nothing Then Exit Sub


		Dim visibleForm As Control
		Dim fromCache As Boolean = False
		' One instance per type is kept for ICachedForm types. Only a reused instance is made
		' visible and gets Reload; a new one does not.
		If _cachedForms.ContainsKey(ucType) Then
			visibleForm = _cachedForms(ucType)
			fromCache = True
		Else
			visibleForm = Activator.CreateInstance(ucType)
			If IsCachedForm(visibleForm) Then
				_cachedForms.Add(ucType, visibleForm)
			End If
		End If

		MainPanel.Controls.Add(visibleForm)
		Dim centerNewForm = True
		' Screens asking for fill are docked; all others keep their own size and are centred.
		If TypeOf visibleForm Is IAmSpecial AndAlso DirectCast(visibleForm, IAmSpecial).WantFill Then
			visibleForm.Dock = DockStyle.Fill
			visibleForm.AutoSize = False
			centerNewForm = False
		End If
		If centerNewForm Then
			visibleForm.CenterInParent()
		End If
		If fromCache Then
			visibleForm.Visible = True
			DirectCast(visibleForm, ICachedForm).Reload()
		End If

		visibleForm.Focus()
	End Sub


	Private Shared ReadOnly _controlType As Type = GetType(Control)
	'Create a list of assemblies to search through for the User Control Name
	Private Shared _ucLookup As New Dictionary(Of String, Type)


	''' <summary>
	''' This goes through a list of object to find the Form whose name matches the User Control name
	''' So we have one place with the actual list of Forms and their Names, from which we can control what is going to be opened
	''' </summary>
	''' <param name="name"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function GetUserControlType(ByVal name As String) As Type
		' Misses are stored too, as Nothing, so an unknown name is searched only once. The lookup
		' is Shared across all workspaces.
		If _ucLookup.ContainsKey(name) Then
			Return _ucLookup(name)
		End If

		' Matching on "." plus the name means "Foo" matches "App.Foo" but not "App.BarFoo". Nested
		' types print as "Outer+Inner", so they never match.
		Dim qualifiedName As String = "." + name

		Dim assList As New List(Of Assembly)
		For Each ass In {Assembly.GetEntryAssembly(), Assembly.GetCallingAssembly(), Assembly.GetExecutingAssembly()}
			' The same assembly can appear more than once in this list; it is scanned only once.
			' The first matching Control type wins.
			If assList.Contains(ass) Then Continue For
			assList.Add(ass)
			For Each candidate In ass.GetTypes()
				If _controlType.IsAssignableFrom(candidate) AndAlso candidate.ToString.EndsWith(qualifiedName) Then
					_ucLookup.Add(name, candidate)
					Return candidate
				End If
			Next
		Next
		'not found
		_ucLookup.Add(name, Nothing)
		Return Nothing
	End Function


	''' <summary>
	''' Hide the current visible form, and show the new form, which gets added to the stack.
	''' When the new form's time is done, it will be popped off and the Form that launched it will get re-activated, with the new form's DialogResult. 
	''' So we set the DialogResult on the popup.
	''' </summary>
	''' <param name="popup">User Control to show</param>
	''' <param name="resumeSub">Callback for when User Control is dismissed</param>
	''' <param name="context">object set by the calling Form, is returned back as raised in the resumeSub</param>
	''' <remarks></remarks>
	Private _popupResumeSubs As New Stack(Of ResumeInfo)
	Public Shared Sub ShowPopup(ByVal popup As UserControl, ByVal resumeSub As ResumeFromPopup)
		ShowPopup(popup, resumeSub, Nothing)
	End Sub

	Public Shared Sub ShowPopup(ByVal popup As UserControl, ByVal resumeSub As ResumeFromPopup, ByVal context As Object)
		If _workspace IsNot Nothing Then
			_workspace.ShowPopupInt(popup, resumeSub, context)
		Else
			' Without an active workspace the popup is never shown. The callback runs at once with
			' DialogResult.None.
			If resumeSub IsNot Nothing Then
				resumeSub(popup, DialogResult.None, context)
			End If
		End If
	End Sub


	''' <summary>
	''' We just show the popup controls and add to the stack.
	''' When the new form's time is done, it will be popped off and the Form that launched it will get re-activated, with the new form's DialogResult. 
	''' So we set the DialogResult on the popup.
	''' </summary>
	''' <param name="popup">Control to be displayed as popup</param>
	''' <param name="resumeSub">Delegate to call when popup is done</param>
	''' <param name="context">Context data from Parent when invoking the popup</param>
	''' <remarks></remarks>
	Private Sub ShowPopupInt(ByVal popup As UserControl, ByVal resumeSub As ResumeFromPopup, ByVal context As Object)
		' Assumes MainPanel already holds a screen. The last control added is the one on top, and
		' only that one is hidden.
		MainPanel.Controls(MainPanel.Controls.Count - 1).Visible = False
		MainPanel.Controls.Add(popup)
		' The stack holds one ResumeInfo per popup, in the same order the popups sit above the
		' base screen in MainPanel.
		_popupResumeSubs.Push(New ResumeInfo(resumeSub, context))
		Dim punchDone As Boolean = True
		If TypeOf popup Is IAmSpecial AndAlso DirectCast(popup, IAmSpecial).WantFill Then
			popup.Dock = DockStyle.Fill
			popup.AutoSize = False
			punchDone = False
		End If

		If punchDone Then
			popup.CenterInParent()
		End If
		popup.Focus()
	End Sub

	''' <summary>
	''' Class to Encapsulate data for opening User Control as popup
	''' </summary>
	''' <remarks></remarks>
	Private Class ResumeInfo
		Public ReadOnly ResumeSub As ResumeFromPopup
		Public ReadOnly Context As Object
		Public Sub New(resumeSub As ResumeFromPopup, context As Object)
			Me.ResumeSub = resumeSub
			Me.Context = context
		End Sub
	End Class

	Public Delegate Sub ResumeFromPopup(
		 ByVal popup As UserControl,
		 ByVal result As DialogResult,
		 ByVal context As Object
		 )

	Public Shared Sub ClosePopup(ByVal result As DialogResult)
		If _workspace IsNot Nothing Then
			_workspace.ClosePopupInt(result)
		End If
	End Sub

	''' <summary>
	''' 1. Get the current visible form on the stack, and close it.
	''' 2. pop back into the form just beneath it
	''' 3. set is back visible
	''' </summary>
	''' <param name="result">Result to resume with</param>
	''' <remarks></remarks>
	Private Sub ClosePopupInt(ByVal result As DialogResult)
		' With fewer than two controls only the base screen is left. Nothing is popped and no
		' callback runs.
		If MainPanel.Controls.Count < 2 Then Exit Sub

		Dim popup As UserControl = MainPanel.Controls(MainPanel.Controls.Count - 1)
		MainPanel.Controls.Remove(popup)
		KillUserControl(popup)
		' The screen beneath is shown again before the callback runs, so the callback can act on
		' its launcher.
		CType(MainPanel.Controls(MainPanel.Controls.Count - 1), UserControl).Visible = True

		Dim resumeInfo = _popupResumeSubs.Pop
		If resumeInfo.ResumeSub IsNot Nothing Then
			resumeInfo.ResumeSub(popup, result, resumeInfo.Context)
		End If
	End Sub

	Public Sub CloseAllPopups()
		' Closes popups from the top down, so callbacks run newest first. Each gets this form's
		' own DialogResult. The base screen stays.
		While MainPanel.Controls.Count > 1
			ClosePopupInt(DialogResult)
		End While
	End Sub

	''' <summary>
	''' A single shared active workspace, set in OnLoad and cleared on closing. All the Shared
	''' LoadTab, ShowPopup, ClosePopup and UpdateMenu calls go through it, and they do nothing when
	''' it is Nothing.
	''' </summary>
	Private Shared _workspace As BaseWorkspaceForm = Nothing
	Public Shared ReadOnly Property IsInWorkspace() As Boolean
		Get
			Return _workspace IsNot Nothing
		End Get
	End Property

	Protected Overridable Function GetUserName() As String
		Return "Setup User"
	End Function

	Protected Overridable Function GetRestrictions() As String()
		Return Nothing
	End Function

	Protected Overridable Function GetMenu(ByVal menuID As String) As UserFunction.Menu
		Return UserFunction.GetMenu(GetUserName, menuID, GetRestrictions())
	End Function

	Public Sub SetFormType(ByVal menuID As String)
		Try
			Dim menu As UserFunction.Menu = GetMenu(menuID)
			If menu Is Nothing Then Throw New KeyNotFoundException(menuID)
			_menu = menu    'to avoid cyclic reference back into a setformtype below

			Dim title As Control = TitleControl
			If title IsNot Nothing Then
				title.Text = GetLanguageString(menu.Name)
			End If
			flpMenuBar.Controls.Clear()

			For Each tab As UserFunction.Tab In menu.Tabs
				AddTabButton(tab)
			Next

			' Uses the first tab marked IsDefault, else tab 0. A menu with no tabs throws here,
			' and the error goes to MessageBox.WillContinue.
			Dim defaultTabIndex As Integer = 0
			For i As Integer = 0 To menu.Tabs.Count - 1
				If menu.Tabs(i).IsDefault Then
					defaultTabIndex = i
					Exit For
				End If
			Next
			' Forces LoadTabInt to rebuild the submenu for the new menu.
			_lastMajorTabIndex = -1
			LoadTabInt(menu.Tabs(defaultTabIndex).UIElement)
		Catch ex As Exception
			MessageBox.WillContinue(ex)
		End Try
	End Sub

	Public Shared Sub LoadTab(ByVal ucName As String)
		If _workspace IsNot Nothing Then
			_workspace.LoadTabInt(ucName)
		End If
	End Sub

	Public Shared Sub LoadTab(Of T As {UserControl})()
		LoadTab(GetType(T).Name)
	End Sub

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Interface ICachedForm
		Sub Hide()
		Sub Reload()
	End Interface

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Interface IAmSpecial
		Function WantFill() As Boolean
	End Interface

	Public Sub _updateMenu()
		' A menu without an ID is left unchanged.
		If _menu.ID Is Nothing Then Exit Sub
		Dim menu = GetMenu(_menu.ID)
		If menu Is Nothing Then Throw New KeyNotFoundException(_menu.ID)
		' Only the menu data and the submenu state are replaced. The tab buttons stay as
		' SetFormType built them.
		_lastMajorTabIndex = -1
		_menu = menu
	End Sub

	Public Shared Sub UpdateMenu()
		If _workspace IsNot Nothing Then
			_workspace._updateMenu()
		End If
	End Sub

	''' <summary>
	''' Change the UI Style for BaseWorkspaceForm
	''' </summary>
	''' <remarks></remarks>
	Protected Overridable Sub SetUiStyle()
		With btHome
			.BackColor = UiStyles.HomeButtonBackgroundColor
		End With
		For Each panel As Panel In {MainPanel, pnlFooter}
			With panel
				.BackColor = UiStyles.PaleBackgroundColor
				.ForeColor = UiStyles.DarkTextColor
			End With
		Next
		For Each panel As Panel In {flpMenuBar, pnlTitle, pnlHeaderExtras}
			With panel
				.BackColor = UiStyles.DarkBackgroundColor
				.ForeColor = UiStyles.LightTextColor
			End With
		Next
	End Sub


	''' <summary>
	''' This should be overrided by each application to allow them to excute some actions on getting the value returned from a ucSTDNumericInput
	''' </summary>
	''' <param name="input">the ucSTDNumericInput control</param>
	''' <remarks></remarks>
	Protected Overridable Sub EditStdNumericInput(ByVal input As ucSTDNumericInput)

	End Sub

	''' <summary>
	''' General Actions applicable to all ucSTDNumericInput
	''' </summary>
	''' <param name="ucSource"></param>
	''' <remarks></remarks>
	Private Sub GetSTDNumericValue(ByRef ucSource As ucSTDNumericInput)
		'Can be used to handle some generic action on the value of ucSource for all applications
		Try
			' Errors from an override are reported here and do not propagate to the raising
			' control.
			EditStdNumericInput(ucSource)
		Catch ex As Exception
			MessageBox.WillContinue(ex)
		End Try
	End Sub

	Private _languageChanged As Language.LanguageChangedEventHandler

	Protected Overrides Sub OnLoad(ByVal e As EventArgs)
		MyBase.OnLoad(e)

		If DesignMode Then
			Return
		End If
		_workspace = Me

		' Panels never given a control through the properties stay hidden.
		pnlFooter.Visible = pnlFooter.Controls.Count > 0
		pnlHeaderExtras.Visible = pnlHeaderExtras.Controls.Count > 0

		SetUiStyle()

		' The events are Shared, so the handlers are removed again in OnClosing.
		AddHandler ucSTDNumericInput.STDNumericFieldClicked, AddressOf GetSTDNumericValue

		_languageChanged = Sub()
												 For Each tab As Control In flpMenuBar.Controls
													 ' Tag keeps the untranslated name, so relabelling
													 ' always starts from the key and not from the
													 ' current text.
													 tab.Text = GetLanguageString(CStr(tab.Tag))
												 Next
											 End Sub
		AddHandler Language.LanguageChanged, _languageChanged
	End Sub

	Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
		MyBase.OnClosing(e)
		_workspace = Nothing

		RemoveHandler ucSTDNumericInput.STDNumericFieldClicked, AddressOf GetSTDNumericValue
		RemoveHandler Language.LanguageChanged, _languageChanged
	End Sub

	Private Sub AddTabButton(ByVal tab As UserFunction.Tab)
		Dim button As New TabButton
		button.ucName = tab.UIElement.Trim
		button.BackColor = UiStyles.DarkBackgroundColor
		button.ForeColor = UiStyles.LightTextColor
		button.Tag = tab.Name
		button.Text = GetLanguageString(tab.Name)
		button.Visible = tab.Visible
		flpMenuBar.Controls.Add(button)

		AddHandler button.Click, AddressOf TabButton_Click
	End Sub

	Private Sub AddMenuButton(ByVal tab As UserFunction.Tab)
		Dim button As New MenuButton(tab)
		button.Margin = New Padding(15, 3, 3, 3)
		button.Size = New Size(280, 60)
		button.Text = GetLanguageString(tab.Name)
		flpSubmenu.Controls.Add(button)

		AddHandler button.Click, AddressOf MenuButton_Click
	End Sub

	''' <summary>
	''' Get the Language String from the Language Class
	''' </summary>
	''' <param name="entryName"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function GetLanguageString(ByVal entryName As String) As String
		Try
			' Reads a Public Shared property named after the entry. A missing property, or any
			' failure including LanguageModule being Nothing, shows the key itself, for example
			' "Settings".
			Dim prop As PropertyInfo = LanguageModule.GetProperty(entryName)
			If prop Is Nothing Then Return entryName
			Return CStr(prop.GetValue(Nothing))
		Catch e As Exception
			Return entryName
		End Try
	End Function

End Class
End Namespace
