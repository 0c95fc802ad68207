Imports System.Threading
Imports RALBETO.Framework.Core.UI
Imports Splat

Public Class ErrorViewerActiveErrors
    Implements BaseWorkspaceForm.IAmSpecial, IOutOfWorkspace, ICoreSettings

    Private WithEvents _alarmManager As IHardwareAlarmManager

    Private _alarms As New List(Of HardwareAlarmBase)
    Private _alarmsTask As Task

    Private _alarmsCts As CancellationTokenSource

    Private _alarmsLock As New Object

    Public Property AllowClear As Boolean
        Get
            Return ClearErrorsButton.Visible
        End Get
        Set(value As Boolean)
            ClearErrorsButton.Visible = value
        End Set
    End Property

    Public ReadOnly Property ClientId As String Implements ICoreSettings.ClientId
        Get
            Return "ReportViewer"
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CloseButton.Text = LanguageI18N.I18N_Close
        ReportButton.Text = LanguageI18N.I18N_Report
        ClearErrorsButton.Text = LanguageI18N.I18N_ClearErrors

        _alarmManager = Locator.Current.GetService(Of IHardwareAlarmManager)()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' Parent must already be set when the control loads.
        Size = Parent.Size

        _LoadAlarms(True)
        AddHandler _alarmManager.AlarmsChanged, AddressOf _AlarmsChangedHandler

        Dim appEnv = Locator.Current.GetService(Of IAppEnv)()
        Me.SettingsSetDefault("ReportPath", appEnv.ReportsPath)

        _alarmsCts = New CancellationTokenSource
        ' Polls every 1000 ms on a pool thread. The token is checked only at the top of each pass,
        ' so stopping can lag by up to one second.
        _alarmsTask = Task.Run(Sub()
                                   Try
                                       Do
                                           _alarmsCts.Token.ThrowIfCancellationRequested()

                                           ' The list is loaded on the control's own thread. The
                                           ' first pass runs while the control is still being
                                           ' created, when Mono's InvokeRequired still answers
                                           ' False off that thread, so the call is always posted.
                                           BeginInvoke(Sub() _LoadAlarmsTable(_alarms))

                                           Threading.Thread.Sleep(1000)
                                       Loop
                                   Catch ex As OperationCanceledException
                                   End Try
                               End Sub,
                               _alarmsCts.Token)
    End Sub

    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        ' Removal from the parent stops polling and unsubscribes. Polling is started only in
        ' OnLoad.
        If Parent Is Nothing Then
            _alarmsCts?.Cancel()
            RemoveHandler _alarmManager.AlarmsChanged, AddressOf _AlarmsChangedHandler
        End If
    End Sub

    Private Sub ErrorViewerActiveErrors_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' A viewer on a form of its own is disposed with the form and keeps its Parent, so it
        ' stops polling and unsubscribes here too.
        _alarmsCts?.Cancel()
        RemoveHandler _alarmManager.AlarmsChanged, AddressOf _AlarmsChangedHandler
    End Sub

    Private Sub _AlarmsChangedHandler(sender As Object, e As EventArgs)
        ' The event may arrive off the UI thread, also while the control is still being created
        ' (InvokeRequired False there), and Visible and the alarm list are read on the UI thread.
        BeginInvoke(Sub() _LoadAlarms())
    End Sub

    Private Sub _LoadAlarmsTable(alarms As IEnumerable(Of HardwareAlarmBase))
        If InvokeRequired Then
            BeginInvoke(Sub() _LoadAlarmsTable(alarms))
            Exit Sub
        End If

        ' Redraw only when the alarm set differs. Both sides are sorted by HashCode, so a
        ' reordered but equal list causes no reload on the one-second poll.
        If ErrorViewer.Items.OrderBy(Function(a) a.HashCode).SequenceEqual(alarms.OrderBy(Function(a) a.HashCode), New ErrorViewItemEqualityComparer) = True Then Return

        SyncLock _alarmsLock
            ErrorViewer.LoadAlarms(alarms)
        End SyncLock
    End Sub

    ''' <summary>
    ''' This returns silently when hidden, without a manager, or on a null result. Any exception is
    ''' swallowed, and the previous list stays shown.
    ''' </summary>
    Private Sub _LoadAlarms(Optional forceUpdate As Boolean = False)
        Try
            'Ensure we are actually visible, no point in doing anything else if we're not really visible
            If Not Visible Then Return
            'Ensure we actually have the manager we are using to query
            If _alarmManager Is Nothing Then Return
            'queue background task to get alarms
            Dim alarms As IEnumerable(Of HardwareAlarmBase) = _alarmManager.GetActiveAlarms()
            If alarms Is Nothing Then Return

            ' The clear and refill happen under the same lock that ErrorViewer.LoadAlarms runs
            ' under, so a half-filled list is never loaded.
            SyncLock _alarmsLock
                _alarms.Clear()
                _alarms.AddRange(alarms)
            End SyncLock
        Catch
        End Try
    End Sub

    Public Event Close(sender As Object, e As EventArgs) Implements IOutOfWorkspace.Close

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' Inside the workspace, return to the previous tab. Otherwise the host handles Close.
        If BaseWorkspaceForm.IsInWorkspace = True Then
            BaseWorkspaceForm.LoadTab(BaseWorkspaceForm.LastTab)
        Else
            RaiseEvent Close(Me, New EventArgs)
        End If
    End Sub

    Private Sub ClearErrorsButton_Click(sender As Object, e As EventArgs) Handles ClearErrorsButton.Click
        ' The view is emptied only when the manager reports success. A missing manager counts as
        ' failure.
        If _alarmManager?.ClearActiveAlarms Then ErrorViewer.Clear()
    End Sub

    Private Sub ReportButton_Click(sender As Object, e As EventArgs) Handles ReportButton.Click
        Dim rw As New ReportViewer With {.InitialDirectory = Me.SettingsGet("ReportPath")}
        ' Each folder the viewer finishes in becomes the next starting folder and is saved at
        ' once.
        AddHandler rw.FinalDirectory, Sub(path As String)
                                          Me.SettingsSet("ReportPath", path)
                                          Me.SettingsSave()
                                      End Sub
        rw.LoadReport("ActiveErrorsReport", _GetReportContent, $"{LanguageI18N.I18N_ActiveErrors} - {Now.ToString("d")}")
        AddHandler rw.CloseDialog, Sub(result As DialogResult) BaseWorkspaceForm.ClosePopup(result)

        If BaseWorkspaceForm.IsInWorkspace = True Then
            BaseWorkspaceForm.ShowPopup(rw, Sub(popup As Control, result As DialogResult, context As Object) Exit Sub)
        Else
            OutOfWorkspaceFormHelpers.CreateForm(rw, ParentForm)
        End If
    End Sub

    Private Function _GetReportContent() As String
        Dim _Report As New Reporting : With _Report
            .Css = My.Settings.ReportingCss
            .WriteDocumentStart(LanguageI18N.I18N_ActiveErrors)
            .WriteReportHeader(LanguageI18N.I18N_ActiveErrors, String.Empty, String.Empty, My.Resources.JaldenexLogo)
            'Create Table with Columns
            'Body
            .WriteTableStart({LanguageI18N.I18N_ErrorDescription, LanguageI18N.I18N_User, LanguageI18N.I18N_DateTime}, 1)

            ' The report queries the manager afresh rather than using the displayed list.
            Dim result As IEnumerable(Of HardwareAlarmBase) = _alarmManager.GetActiveAlarms
            If result IsNot Nothing Then
                ' Alarms without text are left out of the report.
                For Each text As HardwareAlarmBase In result.Where(Function(a) String.IsNullOrEmpty(a.Text) = False)
                    .WriteTableLineStart()
                    .WriteTableCell(text.Text)
                    .WriteTableCell(text.User.Name)
                    .WriteTableCell(text.TimeStamp.ToString("g"))
                    .WriteTableLineEnd()
                Next
            End If
            .WriteTableEnd()

            .WriteDocumentEnd()
            Return .ToString
        End With
    End Function

    Public Function WantFill() As Boolean Implements BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function

End Class
