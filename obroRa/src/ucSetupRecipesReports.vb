' Shows reports of the current recipe's settings in an embedded report viewer. Each button passes
' a report generator and file name to _ProcessReport, which builds the report, remembers the
' folder the user picks, and loads the content into the viewer. OnLoad wires language updates and
' viewer close events, and opens the process report by default. Closing clears the global
' selected-recipe fields, resets pending user values, recalls the mold map image and closes the
' hosting popup. State shared across calls is limited to those globals, the saved ReportPath
' setting and the one-time hook flag.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Threading

Public Class ucSetupRecipesReports
    Implements ICoreSettings

    ''' <summary>
    ''' A fixed identifier returned through ICoreSettings for this control.
    ''' </summary>
    Public ReadOnly Property ClientId As String Implements ICoreSettings.ClientId
        Get
            Return "ReportViewer"
        End Get
    End Property
    '
    Private _finalDirectoryHooked As Boolean = False
    '
    Public Sub New()
        InitializeComponent()
    End Sub
    '
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Runtime wiring is skipped in the designer, so hosting the control there does not
        ' subscribe to events or query the controller.
        If Not DesignMode Then
            '
            'Subscribing to Language Changed Event
            AddHandler Language.LanguageChanged, AddressOf _I18NUpdate
            ' Called once right away so the button texts are set before any language change is
            ' raised.
            _I18NUpdate()
            ' The analog-input button appears only when the capabilities report analog inputs for
            ' the pending value.
            Me.btAnalogInputs.Visible = (Controller.Capabilities.HasAnalogInputDefined(ValueSelector.PendingValue))
            '
            ' Setting Dockstyle 
            Dock = DockStyle.Fill
            '
            'Handling Close  from Report ViewerCtrl
            AddHandler Me.ReportViewer1.Close, AddressOf _Close
            ' Both viewer events go to _Close, so either way of closing clears the recipe
            ' selection and pending values.
            AddHandler Me.ReportViewer1.CloseDialog, AddressOf _Close
            '
            'Setting Default Path for Reports Directory
            Me.SettingsSetDefault("ReportPath", sSystemActiveReports)
            '
            'Initialize States
            btProcessSettings_Click(Nothing, Nothing)
        End If
    End Sub
    '
    Private Sub _ClearSelectedRecipe()
        ' Reset together so that later report generation does not reuse this recipe's name,
        ' external location or loaded content.
        gSelectedRecipe = String.Empty
        gSelectedRecipeExternalDirectory = String.Empty
        gSelectedRecipeIsExternal = False
        gSelectedRecipeContent = Nothing
    End Sub
    '
    Private Sub _I18NUpdate()
        btMotorSettings.Text = LanguageI18N.I18N_MotorSettings
        btSwSettings.Text = LanguageI18N.I18N_SystemOptions
        btMoldSettings.Text = LanguageI18N.I18N_MoldSettings
        btImmSettings.Text = LanguageI18N.I18N_InstalledSignals
        btProcessSettings.Text = LanguageI18N.I18N_ProcessSettings
        btAnalogInputs.Text = LanguageI18N.I18N_zAnalogInput

    End Sub
    '
    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        ' A null parent means the control was removed from its container, so pending values and
        ' the mold map are cleaned up even without _Close; the selected recipe is not cleared on
        ' this path.
        If (Me.Parent Is Nothing) Then
            'Cleaning Up Pending User Values on Close
            CommittableVarBase.ResetPendingUserValues()
            '
            RecallMoldMapImage()
        End If
        '
        MyBase.OnParentChanged(e)
    End Sub
    '
    Public Sub KillMe()
        ' _Close runs before Dispose so the cleanup and popup close happen while the control still
        ' exists.
        Me._Close()
        Me.Dispose()
    End Sub
    '
    Private Sub _Close()
        '
        _ClearSelectedRecipe()
        '
        'Cleaning Up Pending User Values on Close
        CommittableVarBase.ResetPendingUserValues()
        RecallMoldMapImage()
        '
        UI.BaseWorkspaceForm.ClosePopup(DialogResult.OK)
    End Sub
    '
    Private Sub btProcessSettings_Click(sender As System.Object, e As System.EventArgs) Handles btProcessSettings.Click
        ' OnLoad calls this handler with Nothing arguments, which makes the process report the one
        ' shown on opening.
        _ProcessReport(gSelectedRecipe, AddressOf MotorParameters.GenerateProcessReport, MotorParameters.ProcessReportFileName)
    End Sub
    Private Sub btImmSettings_Click(sender As System.Object, e As System.EventArgs) Handles btImmSettings.Click
        _ProcessReport(gSelectedRecipe, AddressOf ImmParameters.GenerateReport, ImmParameters.ReportFileName)
    End Sub
    '
    Private Sub btMoldSettings_Click(sender As System.Object, e As System.EventArgs) Handles btMoldSettings.Click
        _ProcessReport(gSelectedRecipe, AddressOf MoldReport.GenerateReport, MoldReport.ReportFileName)
    End Sub
    '
    Private Sub btSwSettings_Click(sender As System.Object, e As System.EventArgs) Handles btSwSettings.Click
        _ProcessReport(gSelectedRecipe, AddressOf ControllerParameters.GenerateSetupOptionsReport, ControllerParameters.SetupOptionsReportFileName)
    End Sub
    '
    Private Sub btMotorSettings_Click(sender As System.Object, e As System.EventArgs) Handles btMotorSettings.Click
        _ProcessReport(gSelectedRecipe, AddressOf MotorParameters.GenerateMotorReport, MotorParameters.MotorReportFileName)
    End Sub
    '
    Private Sub btAnalogInputs_Click(sender As System.Object, e As System.EventArgs) Handles btAnalogInputs.Click
        _ProcessReport(gSelectedRecipe, AddressOf AiObject.GenerateReport, AiObject.ReportFileName)
    End Sub
    '
    Private Sub _ProcessReport(ByVal recipe As String, generateAction As Func(Of String, ReportWriter), reportFileName As String)
        Try
            ' The generator receives the globally selected recipe name, which may be empty; a
            ' Nothing result means there is nothing to show.
            Dim report As ReportWriter = generateAction.Invoke(recipe)
            '
            If (report Is Nothing) Then
                Return
            End If
            '
            'Handling FinalDirectory
            If Not _finalDirectoryHooked Then
            ' The flag keeps this lambda from being added once per button click, which would save
            ' the setting several times for a single folder choice.
            AddHandler ReportViewer1.FinalDirectory, Sub(path As String)
                                                         '
                                                         'Updating LK With New Path to Reports
                                                         Me.SettingsSet("ReportPath", path)
                                                         ' Saved immediately so the next report starts in the
                                                         ' folder the user last chose.
                                                         Me.SettingsSave()
                                                         '
                                                     End Sub
                _finalDirectoryHooked = True
            End If
            '
            'Handling InitialDirectory
            ReportViewer1.InitialDirectory = CStr(Me.SettingsGet("ReportPath"))

            ' For a report of type T named N, the title becomes "T - N - " followed by the day,
            ' the full month name and the four-digit year in the current culture.
            ReportViewer1.LoadReport(reportFileName, report.Content, $"{report.ReportType} - {report.ReportName} - {Now.ToString("dd MMMM yyyy")}")

        Catch ex As Exception
            ' Any failure in generation or loading is shown to the user instead of escaping the
            ' click handler.
            UI.MessageBox.WillContinue(ex)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs)
        _Close()
    End Sub


End Class
