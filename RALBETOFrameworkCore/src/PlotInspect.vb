''' <summary>
''' Lets the user choose how plots react to touch (show an inspector, zoom, pan or none) and whether
''' the inspector cursor covers all plots or a single plot. On load it fills the option controls
''' from two stores: the located ISettingsSvc holds the common-cursor flag, and the injected
''' ICoreSettings holds the three interaction flags as strings. Each option's CheckedChanged handler
''' writes its value back at once. Closing through the Close button or a workspace navigation click
''' saves both stores and closes the popup with OK. The public property getters read control state,
''' while their setters write only to the stores.
''' </summary>
Public Class PlotInspect
    Implements IImmediate

    ''' <summary>
    ''' Resolved through the Splat locator in the constructor, so it stays Nothing in design mode.
    ''' </summary>
    Private _settingsSvc As ISettingsSvc
    Private _coreSettings As ICoreSettings
    ''' <summary>
    ''' Becomes True only through the reset button and is never cleared for the life of this
    ''' instance.
    ''' </summary>
    Private _resetPlotInteractionVal As Boolean

    Sub New(settings As ICoreSettings)

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then
            UI.Helper.CenterInParent(Me)

            _coreSettings = settings

            ' The service is looked up with no contract, and the indexer calls below depend on it
            ' being registered.
            _settingsSvc = CType(Splat.Locator.Current.GetService(GetType(ISettingsSvc), Nothing), ISettingsSvc)

            AddHandler ResetPlotInteractionButton.Click, AddressOf _ResetPlotInteraction
            AddHandler ApplyToAllPlotsOption.CheckedChanged, AddressOf _DisplayPlotCommonInspector
            AddHandler ApplyToSinglePlotOption.CheckedChanged, AddressOf _DisplayPlotCommonInspector
            AddHandler DisplayPlotInspectorOption.CheckedChanged, AddressOf _DisplayPlotInspector
            AddHandler EnablePlotZoomOption.CheckedChanged, AddressOf _EnablePlotZoom
            AddHandler EnablePlotPanOption.CheckedChanged, AddressOf _EnablePlotPan
            AddHandler Language.LanguageChanged, Sub() _I18NUpdate()
            ' This is a shared event, so each close path removes the handler to react to
            ' navigation only once.
            AddHandler UI.BaseWorkspaceForm.NavigationClicked, AddressOf _NavigationClicked
        End If
    End Sub

    Private Sub _NavigationClicked(sender As String)
        RemoveHandler UI.BaseWorkspaceForm.NavigationClicked, AddressOf _NavigationClicked
        _ClosePopup()
    End Sub

    ''' <summary>
    ''' Both stores are saved because the common-cursor flag and the interaction flags live in
    ''' different ones.
    ''' </summary>
    Public Sub Save()
        _settingsSvc.Save()
        _coreSettings.SettingsSave()
    End Sub
    Private Sub _ClosePopup()
        Save()
        UI.BaseWorkspaceForm.ClosePopup(DialogResult.OK)
    End Sub
    Public ReadOnly Property ResetPlotZoom As Boolean
        Get
            Return _resetPlotInteractionVal
        End Get
    End Property
    ''' <summary>
    ''' The setter stores "True" or "False" under the key but neither changes the checkbox nor
    ''' saves.
    ''' </summary>
    Public Property Zoomable As Boolean
        Get
            Return EnablePlotZoomOption.Checked
        End Get
        Set(value As Boolean)
            _coreSettings.SettingsSet("EnablePlotZoom", $"{value}")
        End Set
    End Property
    Public Property Pan As Boolean
        Get
            Return EnablePlotPanOption.Checked
        End Get
        Set(value As Boolean)
            _coreSettings.SettingsSet("EnablePlotPan", $"{value}")
        End Set
    End Property
    Public Property DisplayPlotInspector As Boolean
        Get
            Return DisplayPlotInspectorOption.Checked
        End Get
        Set(value As Boolean)
            _coreSettings.SettingsSet("DisplayPlotInspector", $"{value}")
        End Set
    End Property
    ''' <summary>
    ''' Assigning False does nothing. Assigning True stores "False" for all three flags and saves
    ''' the core settings, but the checkboxes keep their state.
    ''' </summary>
    Public Property InteractionModeNone As Boolean
        Get
            Return (Not DisplayPlotInspectorOption.Checked And
                    Not EnablePlotZoomOption.Checked And Not EnablePlotPanOption.Checked)
        End Get
        Set(value As Boolean)
            If value Then
                Zoomable = Not value
                Pan = Not value
                DisplayPlotInspector = Not value
                _coreSettings.SettingsSave()
            End If
        End Set
    End Property
    Public Property DisplayPlotCommonInspector As Boolean
        Get
            Return ApplyToAllPlotsOption.Checked
        End Get
        Set(value As Boolean)
            ' This store takes the Boolean itself, while core settings take strings.
            _settingsSvc("DisplayPlotCommonCursor") = value
        End Set
    End Property
    Public ReadOnly Property IsImmediate As Boolean Implements IImmediate.IsImmediate
        Get
            Return True
        End Get
    End Property
    Public Sub ResetZoomPan()
        ' The interpolation stores the string "0" under each key, and the core settings are saved
        ' at once.
        _coreSettings.SettingsSet("ZoomPanPosition", $"{0}")
        _coreSettings.SettingsSet("ZoomPanSize", $"{0}")
        _coreSettings.SettingsSave()
    End Sub
    Private Sub _ResetPlotInteraction(s As Object, e As EventArgs)
        NonePlotInteractionOption.Checked = True
        ' CheckedChanged fires only on a real change, so a common-cursor write happens only if
        ' single-plot was selected.
        ApplyToAllPlotsOption.Checked = True
        _resetPlotInteractionVal = True
    End Sub

    Private Sub _DisplayPlotCommonInspector(s As Object, e As EventArgs)
        If ApplyToAllPlotsOption.Checked Then
            _settingsSvc("DisplayPlotCommonCursor") = True
        ElseIf ApplyToSinglePlotOption.Checked Then
            _settingsSvc("DisplayPlotCommonCursor") = False
        End If
    End Sub
    Private Sub _DisplayPlotInspector(s As Object, e As EventArgs)
        ' NameOf yields "DisplayPlotInspector", the same key the property setter and _Initialize
        ' use.
        _coreSettings.SettingsSet(NameOf(DisplayPlotInspector), $"{DisplayPlotInspectorOption.Checked}")
    End Sub

    Private Sub _EnablePlotZoom(s As Object, e As EventArgs)
        _coreSettings.SettingsSet("EnablePlotZoom", $"{EnablePlotZoomOption.Checked}")
    End Sub

    Private Sub _EnablePlotPan(s As Object, e As EventArgs)
        _coreSettings.SettingsSet("EnablePlotPan", $"{EnablePlotPanOption.Checked}")
    End Sub

    ''' <summary>
    ''' Texts are set before values, so checkbox changes in _Initialize fire the write-back handlers
    ''' with the values just loaded.
    ''' </summary>
    Private Sub PlotInspect_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not Me.DesignMode Then
            _I18NUpdate()
            _Initialize()
        End If
    End Sub

    Private Sub _I18NUpdate()
        ApplyToAllPlotsOption.Text = LanguageI18N.I18N_ApplyToAllPlots
        ApplyToSinglePlotOption.Text = LanguageI18N.I18N_ApplyToSinglePlot
        NonePlotInteractionOption.Text = LanguageI18N.I18N_NoneCamel
        SelectTouchInteractionModeLabel.Text = LanguageI18N.I18N_SelectTouchInteractionMode
        SelectOneInteractionLabel.Text = LanguageI18N.I18N_SelectOneInteraction
        ResetPlotInteractionButton.Text = LanguageI18N.I18N_Reset
        DisplayPlotInspectorOption.Text = LanguageI18N.I18N_DisplayPlotInspector
        EnablePlotZoomOption.Text = LanguageI18N.I18N_EnablePlotZoom
        EnablePlotPanOption.Text = LanguageI18N.I18N_EnablePlotPan
        CloseButton.Text = LanguageI18N.I18N_Close
    End Sub

    Private Sub _Initialize()

        ' The stored value is used directly as the If condition.
        If _settingsSvc("DisplayPlotCommonCursor") Then
            ApplyToAllPlotsOption.Checked = True
        Else
            ApplyToSinglePlotOption.Checked = True
        End If
        Dim conf = _coreSettings.SettingsGet("DisplayPlotInspector")
        ' The checkbox is passed ByRef, so VB copies the result back. A missing or unparsable
        ' value such as "yes" makes TryParse return False, which unchecks the option.
        [Boolean].TryParse(conf, DisplayPlotInspectorOption.Checked)

        conf = _coreSettings.SettingsGet("EnablePlotZoom")
        [Boolean].TryParse(conf, EnablePlotZoomOption.Checked)

        conf = _coreSettings.SettingsGet("EnablePlotPan")
        [Boolean].TryParse(conf, EnablePlotPanOption.Checked)

        ' For example, stored "False", "False" and "False" (or three unparsable values) select the
        ' None option.
        If Not DisplayPlotInspectorOption.Checked And Not EnablePlotZoomOption.Checked _
            And Not EnablePlotPanOption.Checked Then
            NonePlotInteractionOption.Checked = True
        End If

    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' This mirrors the navigation path so that a later navigation cannot save and close a
        ' second time.
        RemoveHandler UI.BaseWorkspaceForm.NavigationClicked, AddressOf _NavigationClicked
        _ClosePopup()
    End Sub
End Class
