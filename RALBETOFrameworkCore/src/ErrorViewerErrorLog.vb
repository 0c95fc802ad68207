' Shows the hardware error log in an embedded viewer and builds HTML-style summary and detailed
' reports from it in a popup. The alarm manager comes from the Splat locator; when it is missing,
' loading shows nothing and clearing is skipped. Alarms are loaded on Load and reloaded after a
' clear. Each report button makes a ReportViewer that starts in the saved report directory and
' writes the user's final choice back to settings. Both reports go through _GetReportContent,
' which chooses which table writers run.
Imports RALBETO.Framework.Core.UI
Imports Splat

Public Class ErrorViewerErrorLog
    Inherits UserControl
    Implements UI.BaseWorkspaceForm.IAmSpecial
    Implements ICoreSettings

    Public ReadOnly Property ClientId() As String Implements ICoreSettings.ClientId
        Get
            Return "ReportViewer"
        End Get
    End Property

#Region "Properties"
    Private WithEvents _alarmManager As IHardwareAlarmManager
    Private WithEvents _appEnv As IAppEnv
#End Region

#Region "Constructors"
    Public Sub New()

        InitializeComponent()

        CloseButton.Text = LanguageI18N.I18N_Close
        DetailedReportButton.Text = LanguageI18N.I18N_DetailedReport
        SummaryReportButton.Text = LanguageI18N.I18N_SummaryReport
        ClearLogButton.Text = LanguageI18N.I18N_ClearLog

        _alarmManager = CType(Splat.Locator.Current.GetService(GetType(IHardwareAlarmManager), Nothing), IHardwareAlarmManager)
        _appEnv = Splat.Locator.Current.GetService(Of IAppEnv)(Nothing)
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub ErrorViewerErrorLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fills the parent's area, so the control must already be parented when Load fires.
        Me.Size = Me.Parent.Size
        ' Passing True hides the control while the viewer is filled.
        _LoadAlarms(True)
        Dim appEnv = Splat.Locator.Current.GetService(Of IAppEnv)(Nothing)
        ' Sets a default report folder that the report buttons read back through SettingsGet.
        Me.SettingsSetDefault("ReportPath", appEnv.ReportsPath)
    End Sub

    Private Sub _AlarmsChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Alarm changes can be raised off the UI thread, so the handler queues itself onto the UI
        ' thread before touching the viewer.
        If InvokeRequired Then
            BeginInvoke(Sub() _AlarmsChangedHandler(sender, e))
        Else
            _LoadAlarms()
        End If
    End Sub
#End Region

#Region "Methods"
    Private Sub _LoadAlarms()
        _LoadAlarms(False)
    End Sub
    ''' <summary>
    ''' When loadOnly is True, the control is hidden for the load and shown again in Finally, even
    ''' on an early return or an exception.
    ''' </summary>
    Private Sub _LoadAlarms(ByVal loadOnly As Boolean)
        Dim currentCursor = Cursor.Current
        If loadOnly Then
            Visible = False
        End If
        Try
            If _alarmManager Is Nothing Then
                Return
            End If
            Dim alarms = _alarmManager.GetErrorLog()
            ' An empty or missing log leaves the viewer's current rows untouched, which is why the
            ' clear handler empties the viewer itself.
            If alarms Is Nothing OrElse alarms.Count() = 0 Then
                Return
            End If
            ErrorViewer.LoadAlarms(alarms)
        Finally
            Cursor.Current = currentCursor
            If loadOnly Then
                Visible = True
            End If
        End Try
    End Sub
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        UI.BaseWorkspaceForm.LoadTab(UI.BaseWorkspaceForm.LastTab)
    End Sub
    Private Sub DetailedReportButton_Click(sender As Object, e As EventArgs) Handles DetailedReportButton.Click
        Dim viewer = New ReportViewer() With {.InitialDirectory = CStr(Me.SettingsGet("ReportPath"))}
        ' Remembers the folder the user ends in and saves it at once, so the next report opens
        ' there.
        AddHandler viewer.FinalDirectory,
            Sub(path)
                Me.SettingsSet("ReportPath", path)
                Me.SettingsSave()
            End Sub
        ' The title joins the localized log and report names with today's date, in the form "dd
        ' MMMM yyyy".
        viewer.LoadReport("ErrorLogDetailedReport", _GetDetailedReportContent(), String.Format("{0} {1} - {2}",
                                                    LanguageI18N.I18N_ErrorLog, LanguageI18N.I18N_DetailedReport, Now.ToString("dd MMMM yyyy")))
        AddHandler viewer.CloseDialog, Sub(result) BaseWorkspaceForm.ClosePopup(result)
        BaseWorkspaceForm.ShowPopup(viewer, Sub(popup, result, context)
                                            End Sub)
    End Sub
    Private Sub SummaryReportButton_Click(sender As Object, e As EventArgs) Handles SummaryReportButton.Click
        Dim viewer = New ReportViewer() With {.InitialDirectory = CStr(Me.SettingsGet("ReportPath"))}
        AddHandler viewer.FinalDirectory,
            Sub(path)
                Me.SettingsSet("ReportPath", path)
                Me.SettingsSave()
            End Sub
        viewer.LoadReport("ErrorLogSummaryReport", _GetSummaryReportContent(), String.Format("{0} - {1}",
                                                    LanguageI18N.I18N_ErrorLog, Now.ToString("dd MMMM yyyy")))
        AddHandler viewer.CloseDialog, Sub(result) BaseWorkspaceForm.ClosePopup(result)
        BaseWorkspaceForm.ShowPopup(viewer, Sub(popup, result, context)
                                            End Sub)
    End Sub
    Private Sub ClearLogButton_Click(sender As Object, e As EventArgs) Handles ClearLogButton.Click
        ' AndAlso keeps the order: confirm only when a manager exists, and clear only after OK.
        ' The view is reset only when ClearErrorLog returns True.
        If _alarmManager IsNot Nothing AndAlso UI.MessageBox.Show(LanguageI18N.I18N_ClearErrorLog, MessageBoxButtons.OKCancel) =
            DialogResult.OK AndAlso _alarmManager.ClearErrorLog() Then
            ' Needed because the reload below returns early on an empty log and would otherwise
            ' leave the old rows visible.
            ErrorViewer.Clear()
            _AlarmsChangedHandler(Nothing, Nothing)
        End If
    End Sub
    Private Function _GetDetailedReportContent() As String
        ' The detailed report puts the summary table first and then the per-alarm table.
        Return _GetReportContent(AddressOf _WriteSummaryReportTable, AddressOf _WriteDetailedReportTable)
    End Function

    Private Function _GetSummaryReportContent() As String
        Return _GetReportContent(AddressOf _WriteSummaryReportTable, Nothing)
    End Function

    ''' <summary>
    ''' A Nothing action skips that table. The header, CSS and document end are always written.
    ''' </summary>
    Private Function _GetReportContent(ByVal summaryAction As Action(Of Reporting, IEnumerable(Of HardwareAlarmBase)),
                                       ByVal detailedAction As Action(Of Reporting, IEnumerable(Of HardwareAlarmBase))) As String
        Dim report = New Reporting
        report.Css = My.Settings.ReportingCss
        report.WriteDocumentStart(LanguageI18N.I18N_ErrorLog)
        report.WriteReportHeader(LanguageI18N.I18N_ErrorLog, String.Empty, String.Empty, My.Resources.JaldenexLogo)
        ' The log is read once, so both tables describe the same alarms.
        Dim alarms = _alarmManager.GetErrorLog()
        If summaryAction IsNot Nothing Then summaryAction(report, alarms)
        If detailedAction IsNot Nothing Then detailedAction(report, alarms)
        report.WriteDocumentEnd()
        Return report.ToString()
    End Function

    Private Sub _WriteSummaryReportTable(ByVal report As Reporting, ByVal alarms As IEnumerable(Of HardwareAlarmBase))
        report.WriteTableStart({LanguageI18N.I18N_ErrorDescription, LanguageI18N.I18N_Count}, 1)
        If alarms IsNot Nothing Then
            ' One row per distinct alarm text with its count. For example, texts A, A, B give the
            ' rows A 2 and B 1, in order of first appearance.
            For Each group In alarms.GroupBy(Function(a) a.Text)
                report.WriteTableLineStart()
                report.WriteTableCell(group.Key)
                report.WriteTableCell(CStr(group.Count()))
                report.WriteTableLineEnd()
            Next
        End If
        report.WriteTableEnd()
        ' The break separates the summary from any detailed table that follows.
        report.WriteBreak()
    End Sub

    Private Sub _WriteDetailedReportTable(ByVal report As Reporting, ByVal alarms As IEnumerable(Of HardwareAlarmBase))
        report.WriteTableStart({LanguageI18N.I18N_ErrorDescription, LanguageI18N.I18N_User,
                                LanguageI18N.I18N_DateTime}, 1)
        If alarms IsNot Nothing Then
            ' One row per alarm, in the order the manager returned them.
            For Each alarm In alarms
                report.WriteTableLineStart()
                report.WriteTableCell(alarm.Text)
                report.WriteTableCell(alarm.User.Name)
                report.WriteTableCell(alarm.TimeStamp.ToString())
                report.WriteTableLineEnd()
            Next
        End If
        report.WriteTableEnd()
    End Sub

    ''' <summary>
    ''' Always asks the workspace to let this control fill its area.
    ''' </summary>
    Public Function WantFill() As Boolean Implements UI.BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function
#End Region

End Class
