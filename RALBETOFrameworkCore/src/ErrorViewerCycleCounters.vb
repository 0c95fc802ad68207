' Shows the machine's global cycle counters and the alarm counters of one selected motor, read
' from an ICounterManager resolved through Splat's Locator. Loading fills the counters for motor
' index 0, builds the motor navigation bar and subscribes to the alarm manager's PollCompleted
' event, so each poll refreshes the motor currently selected. The report button writes the same
' values into a Reporting document and shows it in a ReportViewer popup, saving the chosen folder
' under the "ReportPath" setting. Clicking the navigation bar's selection opens a temporary list
' box of motor numbers that sets the selection and removes itself.
Imports System.ComponentModel
Imports System.Reflection
Imports RALBETO.Framework.Core.UI.BaseWorkspaceForm
Imports Splat

Public Class ErrorViewerCycleCounters
    Implements IEnableLogger
    Implements IAmSpecial
    Implements ICoreSettings

    Private _connectionManager As ICounterManager
    Private _alarmManager As IHardwareAlarmManager
    ''' <summary>
    ''' Set False while _ConfigureNavBar replaces the options and resets the index, so
    ''' SelectionChanged does not refresh counters during that setup.
    ''' </summary>
    Private _processNavBarChanges As Boolean

    ''' <summary>
    ''' The list box currently open for picking a motor; each navigation click replaces it.
    ''' </summary>
    Private _zonesListBox As ListBox


    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        CloseButton.Text = I18N_Close
        ReportButton.Text = I18N_Report
        ClearCountersButton.Text = I18N_ClearCounters
        ControllerTurnedOnLabel.Text = I18N_ControllerTurnedOn
        MoldClampedLabel.Text = I18N_MoldClamped
        InjectionCycleOnBarrel1Label.Text = $"{I18N_InjectionCycleOnBarrel} 1"
        InjectionCycleOnBarrel2Label.Text = $"{I18N_InjectionCycleOnBarrel} 2"
        InjectionCycleOnBarrel3Label.Text = $"{I18N_InjectionCycleOnBarrel} 3"

        SequenceNotCompletedLabel.Text = I18N_SequenceNotCompleted
        PinLeftOpenedLabel.Text = I18N_PinLeftOpenedAtEndOfSequence
        PinForcedClosedLabel.Text = I18N_PinForcedClosedAtEndOfSequence
        FatalFollowingErrorLabel.Text = I18N_FatalFollowingError
        FatalFollowingErrorsRecoveredLabel.Text = I18N_FatalFollowingErrorsRecovered
        FatalFollowingErrorsFailedRecoveriesLabel.Text = I18N_FatalFollowingErrorsFailedRecoveries

        ' Resolve the counter and alarm managers
        _connectionManager = DirectCast(Locator.Current.GetService(GetType(ICounterManager)), ICounterManager)

        ' Load skips all setup when the counter manager resolved to Nothing.
        _alarmManager = DirectCast(Locator.Current.GetService(GetType(IHardwareAlarmManager)), IHardwareAlarmManager)

    End Sub

    ''' <summary>
    ''' Also called again by ClearCountersButton_Click, which is why the handler is removed before
    ''' being added: a second call would otherwise subscribe it twice and refresh twice per poll.
    ''' Each call shows motor index 0 again and rebuilds the navigation bar.
    ''' </summary>
    Private Sub ErrorViewerCycleCounters_Load(sender As Object, e As EventArgs) _
        Handles MyBase.Load

        If _connectionManager Is Nothing Then Return
        _UpdateIndexedCounters(0)
        _ConfigureNavBar()

        RemoveHandler _alarmManager.PollCompleted, AddressOf _AlarmManager_PollCompleted
        AddHandler _alarmManager.PollCompleted, AddressOf _AlarmManager_PollCompleted
        Dim service = Locator.Current.GetService(Of IAppEnv)()
        Me.SettingsSetDefault("ReportPath", service.ReportsPath)
    End Sub

    ''' <summary>
    ''' PollCompleted may arrive on any thread; _UpdateIndexedCounters moves the work onto the UI
    ''' thread itself.
    ''' </summary>
    Private Sub _AlarmManager_PollCompleted(s As Object, ev As EventArgs)
        _UpdateIndexedCounters(MotorNavBar.SelectionIndex)
    End Sub

    ''' <summary>
    ''' Detaches from the alarm manager so later polls no longer call into a disposed form.
    ''' </summary>
    Private Sub ErrorViewerCycleCounters_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        If _alarmManager IsNot Nothing Then
            RemoveHandler _alarmManager.PollCompleted, AddressOf _AlarmManager_PollCompleted
        End If
    End Sub

    ''' <summary>
    ''' The font was created for this list box alone in _CreateZonesListBox, so it is disposed with
    ''' it. The IsDisposed check turns a second call into a no-op, for example a MouseLeave arriving
    ''' after a Click has already closed the box.
    ''' </summary>
    Private Sub _CloseZonesListBox(listBox As ListBox)
        If listBox Is Nothing OrElse listBox.IsDisposed Then Return
        Me.Controls.Remove(listBox)
        Dim listFont = listBox.Font
        listBox.Dispose()
        listFont.Dispose()
    End Sub

    ''' <summary>
    ''' When called off the UI thread, it queues itself with the same index through BeginInvoke and
    ''' returns. The five summary counters are global. The six alarm counters use the zero-based
    ''' motor index, so index 0 is the motor shown as "(1)" in the navigation bar.
    ''' </summary>
    Public Sub _UpdateIndexedCounters(index As Integer)
        If Me.InvokeRequired Then
            BeginInvoke(New MethodInvoker(Sub() _UpdateIndexedCounters(index)))
            Return
        End If

        ControllerTurnedOn.Text = _connectionManager.ControllerTurnedOnCount
        MoldClamped.Text = _connectionManager.MoldClampedCount
        InjectionCycleOnBarrel1.Text = _connectionManager.InjectionCycleOnBarrel1Ccount
        InjectionCycleOnBarrel2.Text = _connectionManager.InjectionCycleOnBarrel2Ccount
        InjectionCycleOnBarrel3.Text = _connectionManager.InjectionCycleOnBarrel3Ccount

        SequenceNotCompleted.Text = _connectionManager.SequenceNotCompleted(index)
        PinLeftOpened.Text = _connectionManager.PinLeftOpened(index)
        PinForcedClosed.Text = _connectionManager.PinForcedClosed(index)
        FatalFollowingError.Text = _connectionManager.FatalFollowingError(index)
        FatalFollowingErrorsRecovered.Text = _connectionManager.FatalFollowingErrorsRecovered(index)
        FatalFollowingErrorsFailedRecoveries.Text = _connectionManager.FatalFollowingErrorsFailedRecoveries(index)
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' Closing returns to the previously shown tab instead of disposing the form.
        LoadTab(LastTab)
    End Sub

    ''' <summary>
    ''' The viewer starts in the saved "ReportPath" folder. When it reports a final folder, that
    ''' folder is stored and saved for the next report. The title carries today's date with the
    ''' month name in the current culture. The popup is closed through the viewer's CloseDialog
    ''' event, so the ShowPopup callback does nothing.
    ''' </summary>
    Private Sub ReportButton_Click(sender As Object, e As EventArgs) Handles ReportButton.Click
        Dim reportViewer = New ReportViewer() With {.InitialDirectory = CStr(Me.SettingsGet("ReportPath"))}
        AddHandler reportViewer.FinalDirectory, Sub(path As String)
                                                    Me.SettingsSet("ReportPath", path)
                                                    Me.SettingsSave()
                                                End Sub

        reportViewer.LoadReport("CycleReport", _GetReportContent(),
                                $"{I18N_CycleCounters} - {Now.ToString("dd MMMM yyyy")}")

        AddHandler reportViewer.CloseDialog, Sub(result) ClosePopup(result)
        ShowPopup(reportViewer, Sub(popup, result, context)
                                End Sub)
    End Sub

    Private Sub ClearCountersButton_Click(sender As Object, e As EventArgs) Handles ClearCountersButton.Click
        If _connectionManager Is Nothing Then Return
        ' Counters are cleared only after the user confirms with OK.
        If UI.MessageBox.Show(I18N_QClearCounters, MessageBoxButtons.OKCancel) <> DialogResult.OK Then Return
        _connectionManager.ClearCounters()
        ' Reloading refreshes the display and resets the navigation bar to the first motor.
        ErrorViewerCycleCounters_Load(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Builds the report from two tables. The summary rows reuse the on-screen label texts, so they
    ''' match the UI language. The alarm table has one row per motor.
    ''' </summary>
    Private Function _GetReportContent() As String
        Dim report = New Reporting() With _
            {.Css = My.Settings.ReportingCss}

        report.WriteDocumentStart(I18N_CycleCounters)

        report.WriteReportHeader(I18N_CycleCounters, String.Empty, String.Empty, My.Resources.JaldenexLogo)

        ' Summary counters
        report.WriteTableStart({I18N_Counter, I18N_Count}, 1)
        report.WriteTableLine(ControllerTurnedOnLabel.Text, $"{_connectionManager.ControllerTurnedOnCount}")
        report.WriteTableLine(MoldClampedLabel.Text, $"{_connectionManager.MoldClampedCount}")
        report.WriteTableLine(InjectionCycleOnBarrel1Label.Text, $"{_connectionManager.InjectionCycleOnBarrel1Ccount}")
        report.WriteTableLine(InjectionCycleOnBarrel2Label.Text, $"{_connectionManager.InjectionCycleOnBarrel2Ccount}")
        report.WriteTableLine(InjectionCycleOnBarrel3Label.Text, $"{_connectionManager.InjectionCycleOnBarrel3Ccount}")
        report.WriteTableEnd()

        report.WriteBreak()

        ' Add alarm details for each motor

        report.WriteTableStart({I18N_Motor,
                                I18N_SequenceNotCompleted,
                                I18N_PinLeftOpenedAtEndOfSequence,
                                I18N_PinForcedClosedAtEndOfSequence,
                                I18N_FatalFollowingError,
                                I18N_FatalFollowingErrorsRecovered,
                                I18N_FatalFollowingErrorsFailedRecoveries}, 1)
        ' Rows run from index 0 to NumberOfMotorsMinusOne inclusive and are numbered from 1. With
        ' NumberOfMotorsMinusOne = 3, the rows are motors 1 to 4.
        For ix = 0 To _connectionManager.NumberOfMotorsMinusOne
            report.WriteTableLine({
                                  $"{ix + 1}",
                                  _connectionManager.SequenceNotCompleted(ix),
                                  _connectionManager.PinLeftOpened(ix),
                                  _connectionManager.PinForcedClosed(ix),
                                  _connectionManager.FatalFollowingError(ix),
                                  _connectionManager.FatalFollowingErrorsRecovered(ix),
                                  _connectionManager.FatalFollowingErrorsFailedRecoveries(ix)
                                  })
        Next
        report.WriteTableEnd()
        report.WriteDocumentEnd()
        Return report.ToString()
    End Function

    Private Sub MotorNavBar_SelectionChanged(sender As Object, e As EventArgs) _
        Handles MotorNavBar.SelectionChanged
        If _processNavBarChanges Then _UpdateIndexedCounters(MotorNavBar.SelectionIndex)
    End Sub

    ''' <summary>
    ''' Load has already shown index 0, so changes are ignored while the options and index are set.
    ''' </summary>
    Private Sub _ConfigureNavBar()
        _processNavBarChanges = False
        MotorNavBar.Options = ZoneLabel.CreateList(_connectionManager.NumberOfMotorsMinusOne)
        MotorNavBar.SelectionIndex = 0
        _processNavBarChanges = True
    End Sub

    ' required by ICoreSettings
    Public ReadOnly Property ClientId As String Implements ICoreSettings.ClientId
        Get
            Return "ReportViewer"
        End Get
    End Property

    ''' <summary>
    ''' A navigation bar option holding a one-based motor number, displayed as "(n)".
    ''' </summary>
    Private Class ZoneLabel
        Public ReadOnly ZoneNumber As Integer

        Sub New(zoneNumber As Integer)
            Me.ZoneNumber = zoneNumber
        End Sub

        Public Overrides Function toString() As String
            Return $"({ZoneNumber})"
        End Function

        ''' <summary>
        ''' VB arrays are declared by upper bound, so zoneCountMinusOne = 2 gives three labels
        ''' numbered 1, 2 and 3. A value of -1 gives an empty array.
        ''' </summary>
        Public Shared Function CreateList(zoneCountMinusOne As Integer) As ZoneLabel()
            Dim list(zoneCountMinusOne) As ZoneLabel
            For ix = 0 To zoneCountMinusOne
                list(ix) = New ZoneLabel(ix + 1)
            Next
            Return list
        End Function
    End Class

    ''' <summary>
    ''' The items are taken from the navigation bar options in the same order, so a list index
    ''' equals a navigation bar index.
    ''' </summary>
    Private Sub _CreateZonesListBox()
        ' Start suspended.
        Try
            Me.SuspendLayout()

            ' Create a new ListBox
            _zonesListBox = New ListBox()

            ' Need to set the items
            _zonesListBox.Items.AddRange(MotorNavBar.Options.Select(Function(o) (DirectCast(o, ZoneLabel)).ZoneNumber.ToString()).ToArray)

            ' Placed 20 pixels above and left of the cursor, so the pointer starts inside the box
            ' and MouseLeave fires only once the user moves out of it.
            Dim mousePoint = PointToClient(Cursor.Position)
            mousePoint.X = mousePoint.X - 20
            mousePoint.Y = mousePoint.Y - 20
            _zonesListBox.Location = mousePoint

            _zonesListBox.Font = New Font("Microsoft Sans Serif", 27.75!, FontStyle.Regular, GraphicsUnit.Pixel, CType(0, Byte))
            _zonesListBox.ForeColor = Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))


            _zonesListBox.Width = 100

            ' Adjust the height to the number of items we're storing.
            Using g = Me.CreateGraphics()
                Dim itemSize = g.MeasureString("1234567890", _zonesListBox.Font)
                ' Height is one measured text line per item. Four items give four times the line
                ' height, so no scrolling is needed.
                _zonesListBox.Height = CInt(itemSize.Height * (_zonesListBox.Items.Count()))
            End Using

            ' add the listBox
            Me.Controls.Add(_zonesListBox)

            ' put it at the front of the z-order.
            _zonesListBox.BringToFront()
        Finally
            ' Done... resume form layout.
            Me.ResumeLayout()
        End Try
    End Sub


    Private Sub _NavigationSelectorClicked(s As Object, e As EventArgs) Handles MotorNavBar.SelectionClicked
        _CreateZonesListBox()

        ' Setting SelectionIndex raises SelectionChanged, which refreshes the counters for the
        ' chosen motor.
        AddHandler _zonesListBox.Click,
            Sub(sender As Object, ev As EventArgs)
                ' On click get its index
                MotorNavBar.SelectionIndex = _zonesListBox.SelectedIndex
                ' and hide it from view
                _CloseZonesListBox(_zonesListBox)
            End Sub

        AddHandler _zonesListBox.MouseLeave,
            Sub(sender As Object, ev As EventArgs)
                _CloseZonesListBox(_zonesListBox)
            End Sub

    End Sub

    ''' <summary>
    ''' Always True for this form.
    ''' </summary>
    Public Function WantFill() As Boolean Implements IAmSpecial.WantFill
        Return True
    End Function
End Class
