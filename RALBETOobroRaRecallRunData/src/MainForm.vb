' Shows recorded trace captures as waveform plots, one zone at a time. It also lets the operator
' pick, hide, drop and rename trace files, build a TraceMaster file, and export an HTML report.
' Picked files are parsed and checked, then kept in _plottingCaptures and listed in FilesList as
' "cycle  timestamp" strings, where an asterisk after the cycle marks the file as hidden. Each
' _Plot rebuilds the graph and axes, takes a snapshot of the zone's traces, sets axis ranges from
' settings or from the data, and then restyles and highlights the selected cycle. The nav bar
' offers zones 1 up to the largest zone index loaded. _processNavBarChanges must be False while
' code moves the nav bar without wanting a replot.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.ReportHtml
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Plotting
Imports Splat

Public Class MainForm
    Implements ICoreSettings
    Implements IMessageBoxManager

    ''' <summary>
    ''' Zone choice held by the nav bar. The number is 1-based, and ToString puts it in parentheses,
    ''' so zone 3 shows as "(3)".
    ''' </summary>
    Private Class ZoneLabel
        Public ReadOnly ZoneNumber As Integer

        Public Sub New(number As Integer)
            Me.ZoneNumber = number
        End Sub

        Public Overrides Function ToString() As String
            Return $"({ZoneNumber})"
        End Function

        ''' <summary>
        ''' Numbers the labels from 1: CreateList(3) gives (1), (2), (3), and a count of 0 gives an
        ''' empty array. _ConfigureNavBar always passes at least 1.
        ''' </summary>
        Public Shared Function CreateList(zoneCount As Integer) As ZoneLabel()
            Dim retVal(zoneCount - 1) As ZoneLabel
            For i = 0 To zoneCount - 1
                retVal(i) = New ZoneLabel(i + 1)
            Next
            Return retVal
        End Function
    End Class

    ''' <summary>
    ''' Every loaded capture, in load order. The constructor hooks its CollectionChanged event to
    ''' the Append and TraceMaster buttons. The report reads its first and last entries as the
    ''' "from" and "to" cycles.
    ''' </summary>
    Private WithEvents _plottingCaptures _
            As New System.Collections.ObjectModel.ObservableCollection(Of RALBETO.Framework.Core.PlottingCapture)

    ''' <summary>
    ''' Snapshot of the current zone's traces, made by _RefreshTraces. _Plot, _GetRange and
    ''' _ApplyOptions read this array rather than re-running the live query.
    ''' </summary>
    Private _plottingTraces() As RALBETO.Framework.Core.PlottingTrace

    ''' <summary>
    ''' Zone most recently passed to _Plot. _CurrentZoneTraces, the settings-saved handler and the
    ''' pressure axis colour read it.
    ''' </summary>
    Private _currentZoneNumber As Integer
    ''' <summary>
    ''' Cycle highlighted by the last list click, or -1 for none. Clicking the same cycle again
    ''' clears the highlight and puts this back to -1.
    ''' </summary>
    Private _lastSelectedCycle As Integer = -1
    ''' <summary>
    ''' Set to False while code resets or moves the nav bar itself, so PinNavBar_SelectionChanged
    ''' does not replot part way through.
    ''' </summary>
    Private _processNavBarChanges As Boolean
    ''' <summary>
    ''' Zoom state copied from the old graph before each rebuild and applied to the new one. It
    ''' stays NaN until the first plot.
    ''' </summary>
    Private _scrollSize As Double = Double.NaN
    Private _scrollPosition As Double = Double.NaN
    Private _appFactoryOptions As AppFactoryOptions
    Private _pressureUnitsFromConfig As Globals.PressureUnit
    ''' <summary>
    ''' Plots one sample in every this many. At 1 every sample is plotted. _Plot multiplies the
    ''' sample rate by the same factor.
    ''' </summary>
    Private _sampleInterval As Integer = 1
    ''' <summary>
    ''' Nav bar index to return to once the report has plotted every zone.
    ''' </summary>
    Private _savedPinSelectionIndex As Integer
    Private _zonesListBox As ListBox
    Private _traceMasterFileInfo As TraceMasterFileInfo
    Private WithEvents _settingsSvc As ISettingsSvc

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' The designer also builds this form, so the bootstrapper, the IAppEnv lookup and the
        ' button handler run only at run time.
        If Not UI.Helper.DesignMode Then
            Dim appBootStrapper = New AppBootstrapper(False, New SettingsOffline(), My.Settings, Nothing)
            _appEnv = Splat.Locator.Current.GetService(Of IAppEnv)()
            ' The Append button shows only once something is loaded. TraceMaster is enabled only
            ' from two captures on, since it combines several.
            AddHandler _plottingCaptures.CollectionChanged, Sub(S As Object, eV As Specialized.NotifyCollectionChangedEventArgs)
                                                                AppendFilesButton.Visible = _plottingCaptures.Count > 0
                                                                TraceMasterButton.Enabled = _plottingCaptures.Count > 1
                                                            End Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs the form's start-up. In order: resolve settings, build an empty graph, wire handlers,
    ''' place the form, settle the paths and options, then apply the language. The wait cursor is
    ''' restored whatever fails.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If UI.Helper.DesignMode Then Return
        Try
            Cursor = Cursors.WaitCursor
            ' With no Tag the form runs on its own, and its minimize and maximize boxes are turned
            ' off.
            If Tag Is Nothing Then
                MinimizeBox = False
                MaximizeBox = False
            End If
            ' Must come before _InitializeGraph, which reads DisplayShowPlotGrid from this
            ' service, and before _SetLanguage, which writes to it.
            _settingsSvc = Splat.Locator.Current.GetService(GetType(ISettingsSvc), Nothing)
            Language.ActiveLanguage = My.Settings.Language

            _InitializeGraph()

            ' After settings are saved, the current zone is replotted so new scales and display
            ' options show. This is skipped while the file explorer is open.
            AddHandler _settingsSvc.Saved,
                       Sub()
                           If _fileExplorer Is Nothing OrElse Not _fileExplorer.Visible Then _Plot(_currentZoneNumber)
                       End Sub

            ' Every list selection change highlights that cycle's traces. updateLastCycle lets a
            ' second click on the same cycle turn the highlight off.
            AddHandler FilesList.SelectedIndexChanged,
                       Sub(s As Object, ev As EventArgs)
                           _HighlightFile(_currentZoneNumber, updateLastCycle:=True)
                       End Sub

            _ConfigureNavBar()

            ' A form still at the origin is centred in the primary work area. For example, a
            ' 1920-pixel-wide area and a 1000-pixel-wide form give X = 460.
            If Me.Location = New Point(0, 0) Then
                Me.Location = New Point(CInt((Screen.PrimaryScreen.WorkingArea.Size.Width - Me.Width) / 2),
                                        CInt((Screen.PrimaryScreen.WorkingArea.Size.Height - Me.Height) / 2))
            End If

            ' A Tag carries options from the host. Missing report and trace paths default to
            ' Reports and Traces folders beside the executable, the pressure units are taken from
            ' the options, and the file explorer opens at once.
            If Not Me.Tag Is Nothing Then
                _appFactoryOptions = CType(Me.Tag, AppFactoryOptions)
                Dim basePath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
                If _appFactoryOptions.ReportsPath Is Nothing Then _appFactoryOptions.ReportsPath = System.IO.Path.Combine(basePath, "Reports")
                If _appFactoryOptions.TracesPath Is Nothing Then _appFactoryOptions.TracesPath = System.IO.Path.Combine(basePath, "Traces")
                If _appFactoryOptions.CurrentRecipe Is Nothing Then _appFactoryOptions.CurrentRecipe = "Recipe"
                _traceMasterFileInfo = TraceMasterFileInfo.Initialize()
                _traceMasterFileInfo.CurrentRecipieName = _appFactoryOptions.CurrentRecipe

                _SaveSettings()
                _SetLanguage()
                _pressureUnitsFromConfig = CType(_appFactoryOptions.PressureUnits, Globals.PressureUnit)
                OpenFileExplorer()
            Else
                ' Standalone: the options are built from defaults and the saved language.
                ' _pressureUnitsFromConfig is not set on this path and keeps its enum default.
                Dim basePath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
                _appFactoryOptions = New AppFactoryOptions With {
                    .ReportsPath = System.IO.Path.Combine(basePath, "Reports"),
                    .TracesPath = System.IO.Path.Combine(basePath, "Traces"),
                    .TraceMasterPath = System.IO.Path.Combine(basePath, "TraceMaster"),
                    .CurrentRecipe = "RecipieName",
                    .Language = CType(My.Settings.Language, LangIndex)
                }
                _traceMasterFileInfo = TraceMasterFileInfo.Initialize()
                _traceMasterFileInfo.CurrentRecipieName = _appFactoryOptions.CurrentRecipe
                _SaveSettings()
            End If
            ' Both branches have settled the paths by here, so the app environment always gets
            ' non-null report and trace folders.
            _appEnv.ReportsPath = _appFactoryOptions.ReportsPath
            _appEnv.TracesPath = _appFactoryOptions.TracesPath

            ' The report viewer later starts in this folder, so it is created up front.
            If Not System.IO.Directory.Exists(_appFactoryOptions.ReportsPath) Then
                System.IO.Directory.CreateDirectory(_appFactoryOptions.ReportsPath)
            End If
            _SetLanguage()
        Finally

            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Stores the report and trace folders in the form's settings and saves them. _SelectTraceFiles
    ''' and _DisplayReportViewer later read the same keys back.
    ''' </summary>
    Private Sub _SaveSettings()
        Me.SettingsSet("ReportPath", _appFactoryOptions.ReportsPath)
        Me.SettingsSet(_TRACE_FILES_PATH_SETTING, _appFactoryOptions.TracesPath)
        Me.SettingsSet(_TRACE_FILES_DEFAULT_PATH_SETTING, _appFactoryOptions.TracesDefaultPath)
        Me.SettingsSave()
    End Sub

    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        ' Puts the options, with any folders changed during the session, back into Tag, where
        ' whoever opened the form can read them after it closes.
        Me.Tag = _appFactoryOptions
        MyBase.OnClosing(e)
    End Sub

    Public ReadOnly Property ClientId As String Implements ICoreSettings.ClientId
        Get
            Return "RecallRunData.MainForm"
        End Get
    End Property

    ''' <summary>
    ''' Applies the language from the options, or none if no options exist yet. It stores the
    ''' language as an integer setting and relabels the buttons.
    ''' </summary>
    Private Sub _SetLanguage()
        Language.ActiveLanguage = _appFactoryOptions?.Language
        _settingsSvc("Language") = CInt(Language.ActiveLanguage)
        _UpdateI18N()
    End Sub

#Region "File Explorer Launcher"
    Public Sub OpenFileExplorer()
        ' Goes through the Select button so the same non-append load path runs as for a user
        ' click.
        SelectFilesButton.PerformClick()
    End Sub

#End Region

#Region "File Highlighting"
    ''' <summary>
    ''' Restyles every trace to its default look, then marks the selected cycle's traces in the
    ''' current zone pink with highlight lines and diamond markers, and refreshes their annotations.
    ''' With updateLastCycle set, picking the cycle that is already highlighted clears the selection
    ''' and the styling instead. The cursor in use on entry is restored on every exit.
    ''' </summary>
    Private Sub _HighlightFile(currentZone As Integer, Optional updateLastCycle As Boolean = False)
        Dim currentCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Try
            If FilesList.Items.Count = 0 Then Return

            ' With no selection, only the default styles are applied, so any earlier highlight
            ' disappears.
            If FilesList.SelectedItem Is Nothing Then
                _SetDefaultPlotStyles(currentZone)
                Return
            End If

            ' Reads the cycle before restyling, because the highlight below picks its traces by
            ' this number.
            Dim selectedCycle = GetTheCycleFromTheSelectedFile()


            _SetDefaultPlotStyles(currentZone)

            ' Only the current zone's traces are searched, so traces of the same cycle in other
            ' zones keep their default look.
            For Each trace As RALBETO.Framework.Core.PlottingTrace _
                In _CurrentZoneTraces.Where(Function(t) t.Cycle = selectedCycle)
                trace.Plot.LineColor = Color.Pink
                trace.Plot.LineStyle = LineStyle.Highlight
                trace.Plot.LineWidth = PlottingTraceWidths.GetWidth(trace.Name)

                ' Pressure Profile gets red markers and a red annotation marker in the custom
                ' property; every other trace gets white ones.
                Dim overrideAnnotationColor = If(trace.Name = "Pressure Profile", Color.Red, Color.White)
                ' Traces with no values get the line styling but no markers.
                If trace.Values.Count > 0 Then
                    trace.Plot.SetMarkers(Enumerable.Range(
                                               0, trace.Values.Count - 1),
                                           New Marker(
                                               System.Windows.Forms.DataVisualization.Charting.MarkerStyle.Diamond, 5, overrideAnnotationColor, overrideAnnotationColor,
                                               1))
                    If overrideAnnotationColor = Color.Red Then _
                        trace.Plot.SetCustomProperty("OverrideAnnotationColor", "Red")
                End If

                _UpdateAnnotations(trace)
            Next

            ' Second click on the same cycle: the highlight just applied is undone, and -1 lets
            ' the next click highlight it again.
            If updateLastCycle AndAlso selectedCycle = _lastSelectedCycle Then
                FilesList.SelectedIndices.Clear()
                _lastSelectedCycle = -1
                _SetDefaultPlotStyles(currentZone)
                Return
            End If

            _lastSelectedCycle = selectedCycle

            ' Redraws annotations only when the highlight stays.
            _mainGraph.UpdateAnnotation()
        Finally
            Cursor.Current = currentCursor
        End Try
    End Sub

    ''' <summary>
    ''' Resets every loaded trace, across all zones, to its named colour, line style and width, with
    ''' no markers or annotations. Traces with zone -1 are reference lines, width 2. Among them, a
    ''' mandatory trace whose ID equals currentZone takes the Analog Input colour, and the others
    ''' take a colour by their index.
    ''' </summary>
    Private Sub _SetDefaultPlotStyles(currentZone As Integer)
        For Each trace As RALBETO.Framework.Core.PlottingTrace In _AllTraces
            trace.Plot.LineColor = PlottingTraceColors.GetColor(trace.Name)
            trace.Plot.LineStyle = PlottingTraceLines.GetLineStyle(trace.Name)
            trace.Plot.LineWidth = PlottingTraceWidths.GetWidth(trace.Name)
            trace.Plot.ClearMarkers()
            trace.Plot.AnnotationEnabled = False
            If trace.ZoneNumber = -1 Then
                If trace.IsMandatory And trace.ID = currentZone Then
                    trace.Plot.LineColor = PlottingTraceColors.GetColor("Analog Input")
                Else
                    trace.Plot.LineColor = PlottingTraceColors.GetColor(trace.Index)
                End If
                trace.Plot.LineStyle = LineStyle.Reference
                trace.Plot.LineWidth = 2
            End If
        Next
    End Sub

#End Region

#Region "Zone numbers navigation"
    ''' <summary>
    ''' Builds a pop-up list of zone numbers next to the mouse, sized to show every entry, and adds
    ''' it on top of the form. _CloseZonesListBox removes it.
    ''' </summary>
    Private Sub _CreateZonesListBox()
        Try
            Me.SuspendLayout()
            _zonesListBox = New ListBox()
            ' Entries are plain numbers, in the same order as the nav bar options, so a list index
            ' maps straight to a nav bar index.
            _zonesListBox.Items.AddRange(PinNavBar.Options.Select(Function(o) CType(o, ZoneLabel).ZoneNumber.ToString).ToArray())

            ' Shifted 20 pixels up and left so the pointer starts inside the list. Otherwise its
            ' MouseLeave handler would close it at once.
            Dim popupLocation As Point = PointToClient(Cursor.Position)
            popupLocation.X -= 20
            popupLocation.Y -= 20
            _zonesListBox.Location = (popupLocation)
            _zonesListBox.Font = New Font("Microsoft Sans Serif", 27.75F, FontStyle.Regular, GraphicsUnit.Pixel, CType(0, Byte))
            _zonesListBox.ForeColor = Color.FromArgb(53, 141, 202)
            _zonesListBox.Width = 100
            ' Height is one measured text line per entry. For example, 4 zones with 34-pixel lines
            ' give 136 pixels.
            Using g = CreateGraphics()
                Dim textSize As SizeF = g.MeasureString("1234567890", _zonesListBox.Font)
                _zonesListBox.Height = CInt(textSize.Height * _zonesListBox.Items.Count)
            End Using
            Me.Controls.Add(_zonesListBox)
            _zonesListBox.BringToFront()
        Finally
            ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the zone pop-up. A click sets the nav bar index, which replots through
    ''' PinNavBar_SelectionChanged, and then closes the list. Moving the mouse off the list closes
    ''' it without a change.
    ''' </summary>
    Private Sub _NavigationSelectorClicked(s As Object, e As EventArgs) Handles PinNavBar.SelectionClicked
        _CreateZonesListBox()
        AddHandler _zonesListBox.Click,
                       Sub(sender As Object, ev As EventArgs)
                           PinNavBar.SelectionIndex = _zonesListBox.SelectedIndex
                           _CloseZonesListBox(_zonesListBox)
                       End Sub
        AddHandler _zonesListBox.MouseLeave,
                       Sub(sender As Object, ev As EventArgs)
                           _CloseZonesListBox(_zonesListBox)
                       End Sub
    End Sub

    Private Sub _CloseZonesListBox(listBox As ListBox)
        ' The click and the mouse-leave handlers can both reach here for one list, so a second
        ' call returns once the list is disposed.
        If listBox.IsDisposed Then Return
        Controls.Remove(listBox)
        ' The font was created in _CreateZonesListBox, so it is disposed here together with the
        ' list box.
        Dim listFont = listBox.Font
        listBox.Dispose()
        listFont.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the zone options from the loaded captures and selects the first zone. The change is
    ''' muted so it does not replot. For example, captures whose largest zone indexes are 2 and 4
    ''' give options (1) to (4). With nothing loaded there is a single option, (1).
    ''' </summary>
    Private Sub _ConfigureNavBar()
        _processNavBarChanges = False
        If (_plottingCaptures Is Nothing) Or (_plottingCaptures.Count = 0) Then
            PinNavBar.Options = ZoneLabel.CreateList(1)
        Else
            Dim maxZone = (From c In _plottingCaptures Select c.LargestZoneIndex).Max()
            PinNavBar.Options = ZoneLabel.CreateList(maxZone)
        End If
        PinNavBar.SelectionIndex = 0
        _processNavBarChanges = True
    End Sub

    Private Sub ExitButton_Click(sender As Object, e As EventArgs) Handles ExitButton.Click
        Close()
    End Sub

#End Region

    Private _plotOptionsForm As PlotOptionsForm
    Private Sub ConfigureButton_Click(sender As Object, e As EventArgs) Handles ConfigureButton.Click
        ' The options dialog gets the current trace snapshot and captures. It covers this form
        ' exactly and is modal. When it closes, the button texts are refreshed for a possible
        ' language change.
        _plotOptionsForm = New PlotOptionsForm(_plottingTraces, _plottingCaptures)
        _plotOptionsForm.Location = Me.Location
        _plotOptionsForm.Size = Me.Size
        ' The language choice is offered only when the form runs on its own, without host options
        ' in Tag.
        _plotOptionsForm.DisplayLanguageOption = (Me.Tag Is Nothing)
        _plotOptionsForm.ShowDialog(Me)
        _UpdateI18N()
    End Sub

    ''' <summary>
    ''' Must run before the graph is replaced, since it reads the zoom of the old one.
    ''' </summary>
    Private Sub _UpdateScroll()
        _scrollSize = _mainGraph.ScrollSize
        _scrollPosition = _mainGraph.ScrollPosition
    End Sub

    ''' <summary>
    ''' Makes the FilesList text: the cycle, with an asterisk when hidden, padded to 4 characters,
    ''' then two spaces and the date. For example, hidden cycle 12 gives "12*   " followed by the
    ''' date. Longer cycle numbers are not cut. Other methods read the cycle back as the first run
    ''' of digits and the hidden state from the asterisk.
    ''' </summary>
    Private Function _GetListViewItem(cycleNumber As Integer, modDate As String,
                                      Optional isVisible As Boolean = True) As String
        Dim cycle = cycleNumber.ToString()
        If Not isVisible Then cycle += "*"
        Return String.Format("{0}  {1}", cycle.PadRight(4), modDate)
    End Function

#Region "Input File Verification"
    ''' <summary>
    ''' Rejects a parsed capture that is null, has no zones, has a sample count or sample rate of
    ''' zero or less, or lacks a cycle, file name, time stamp or pressure unit. Each failure throws
    ''' with a localized message, which LoadTraceCaptures shows for that file.
    ''' </summary>
    Private Sub _ValidatePlotCapture(plotCapture As PlottingCapture)

        If plotCapture Is Nothing Then Throw New Exception(LanguageI18N.I18N_CouldNotProcessPlotFile)

        If plotCapture.Zones.Count = 0 Then _
            Throw New Exception(
                $"{LanguageI18N.I18N_NoPlotInformation}: {LanguageI18N.I18N_ZonesCountIsZero}")

        If plotCapture.NumberOfSamples <= 0 Then _
            Throw New Exception(
                $"{LanguageI18N.I18N_InvalidHeaderValueInPlotFile}: {LanguageI18N.I18N_NumberOfSamplesCannotBe}")

        If plotCapture.SampleRate <= 0 Then _
            Throw New Exception(
                $"{LanguageI18N.I18N_InvalidHeaderValueInPlotFile}: {LanguageI18N.I18N_SampleRateCannotBe}")

        If String.IsNullOrEmpty(plotCapture.Cycle) Then _
            Throw New Exception($"{LanguageI18N.I18N_InvalidHeaderValueInPlotFile}: {LanguageI18N.I18N_CycleCannotBe}")

        If String.IsNullOrEmpty(plotCapture.FileName) Then _
            Throw New Exception(
                $"{LanguageI18N.I18N_InvalidHeaderValueInPlotFile}: {LanguageI18N.I18N_FileNameCannotBe}")

        If String.IsNullOrEmpty(plotCapture.TimeStamp) Then _
            Throw New Exception(
                $"{LanguageI18N.I18N_InvalidHeaderValueInPlotFile}: {LanguageI18N.I18N_TimeStampCannotBe}")

        If String.IsNullOrEmpty(plotCapture.PressureUnit) Then _
            Throw New Exception(
                $"{LanguageI18N.I18N_InvalidHeaderValueInPlotFile}: {LanguageI18N.I18N_PressureUnitCannotBe}")

    End Sub

#End Region

#Region "File Browser"

    Private Sub SelectFilesButton_Click(sender As Object, e As EventArgs) Handles SelectFilesButton.Click
        _SelectTraceFiles(append:=False)
    End Sub

    Private Sub AppendFilesButton_Click(sender As Object, e As EventArgs) Handles AppendFilesButton.Click
        _SelectTraceFiles(append:=True)
    End Sub

    ''' <summary>
    ''' Opens the file explorer at the last trace folder, with the default folder as fallback, sized
    ''' and placed over this form. When the explorer reports its result, LoadTraceCaptures loads the
    ''' picked files. If the user cancels part way through a load, the explorer reopens once it has
    ''' closed.
    ''' </summary>
    Private Sub _SelectTraceFiles(append As Boolean)
        Dim tracePath As String = CStr(Me.SettingsGet(_TRACE_FILES_PATH_SETTING))
        Dim defaultPath As String = CStr(Me.SettingsGet(_TRACE_FILES_DEFAULT_PATH_SETTING))
        _fileExplorer = New RALBETO.Framework.Core.FileExplorerForm(tracePath, defaultPath)
        _fileExplorer.Location = Me.Location
        _fileExplorer.Size = Me.Size

        ' Captured by both handlers and passed by reference into LoadTraceCaptures, so the
        ' FormClosed handler sees the value that LoadTraceCaptures set.
        Dim restartPicker As Boolean = False
        _fileExplorer.RenameAction = AddressOf RenameFilesAction
        AddHandler _fileExplorer.CloseDialog, Sub(result As DialogResult) _
                LoadTraceCaptures(result, append, restartPicker)
        ' Runs after the explorer closes, and only when Cancel was chosen during a load. It takes
        ' a new trace snapshot and opens a fresh picker in the same append mode, with its own flag
        ' starting at False.
        AddHandler _fileExplorer.FormClosed, Sub(s As Object, ev As FormClosedEventArgs)
                                                 If Not restartPicker Then Return
                                                 _RefreshTraces()
                                                 _SelectTraceFiles(append)
                                             End Sub
        _fileExplorer.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Asks for a new name for each selected file with the on-screen keyboard, keeping the folder
    ''' and extension. If the target exists, the user confirms the overwrite, and the old target is
    ''' deleted first. An error on one file is shown and the loop moves on to the next.
    ''' </summary>
    Private Sub RenameFilesAction(selectedFiles As IEnumerable(Of String))
        For Each filePath In selectedFiles
            Dim currentFileName = Path.GetFileNameWithoutExtension(filePath)
            Dim extension = Path.GetExtension(filePath)
            Dim newFileLocation = Path.GetDirectoryName(filePath)
            ' The prompt starts with the current name without its extension, and the keyboard
            ' checks the entry with FilePathValidator.ValidateFileName before it returns OK.
            If KeyBoardForm.ShowKeyBoard($"{currentFileName}", LanguageI18N.I18N_EnterTheNewName,
                                            Nothing, Integer.MaxValue, False, False,
                                            New Boolean() {True, False, True},
                                            ".", False,
                                            AddressOf FilePathValidator.ValidateFileName) =
                DialogResult.OK Then
                Try
                    ' The extension is added back, so entering "run2" for "run1.plt" gives
                    ' "run2.plt" in the same folder.
                    Dim newFileName As String = Path.Combine(newFileLocation, $"{KeyBoardForm.Value}{extension}")
                    If File.Exists(newFileName) Then
                        If MessageBox.Show(LanguageI18N.I18N_FileExistOverwrite, MessageBoxButtons.OKCancel,
                                           Me) = DialogResult.OK Then
                            File.Delete(newFileName)
                        Else
                            ' Declining the overwrite skips only this file.
                            Continue For
                        End If
                    End If
                    Rename(filePath, Path.Combine(newFileLocation, newFileName))
                Catch es As Exception
                    MessageBox.Show($"{LanguageI18N.I18N_ErrorDescription}: {es.Message}", MessageBoxButtons.OK,
                                    Parent)
                End Try
            End If
        Next
    End Sub

#End Region


    Private Const _REPORT_NAME As String = "Recall Run Data Report"
    Private Const _REPORT_TITLE As String = "Trace Report"

    Private Const _TRACE_FILES_PATH_SETTING As String = "TracePath"
    Private Const _TRACE_FILES_DEFAULT_PATH_SETTING As String = "TraceDefaultPath"
    Private Const _CYCLE_NUMBER_COLUMN As Integer = 2

    ''' <summary>
    ''' Runs when the explorer closes. On OK it loads each picked file into the captures, adding to
    ''' them when append is set and replacing them otherwise. It then lists every capture, selects
    ''' the first, resets the zoom and plots zone 1. Any other result does nothing. restartPicker
    ''' comes back True when the user chose to skip the remaining files.
    ''' </summary>
    Public Sub LoadTraceCaptures _
        (result As DialogResult, append As Boolean, ByRef restartPicker As Boolean)
        If result = DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor

            Try
                ' The list is cleared in both modes and rebuilt below from every capture, so
                ' appended files appear after the ones already loaded.
                If Not append Then _plottingCaptures.Clear()
                FilesList.Items.Clear()
                Dim watch As New Stopwatch()
                watch.Start()
                For Each filePath In _fileExplorer.SelectedFiles
                    Try
                        Dim capture As PlottingCapture = LoadPlottingCapture(filePath)
                        ' Duplicates are skipped only as far as PlottingCapture equality
                        ' recognizes them.
                        If Not _plottingCaptures.Contains(capture) Then
                            _plottingCaptures.Add(capture)
                        End If
                    Catch ex As Exception
                        ' OK skips this file and continues. Cancel skips the rest, lists and plots
                        ' what is loaded, and sets restartPicker, so the picker reopens once it closes.
                        If MessageBox.Show(
                            $"{LanguageI18N.I18N_ErrorReadingFile} '{filePath}' {vbCrLf}{vbCrLf}{LanguageI18N.I18N_ErrorMessage}{vbCrLf}--------------------{vbCrLf}{ex.Message}{vbCrLf}{vbCrLf}{vbCrLf}--------------------{vbCrLf}{LanguageI18N.I18N_ClickCancelToSkipTheRest}",
                            MessageBoxButtons.OKCancel, Me) = DialogResult.OK Then

                            Continue For
                        End If
                        restartPicker = True
                        Exit For
                    End Try
                Next

                ' Nothing loaded, for example every file failed or was skipped: the form is left
                ' with an empty graph and list.
                If _plottingCaptures.Count = 0 Then
                    _InitializeGraph()
                    _RefreshTraces()
                    FilesList.Items.Clear()
                    Return
                End If

                ' CInt needs a numeric cycle. A non-numeric one throws here, and the outer handler
                ' reports it.
                Dim list As String() = (From z In _plottingCaptures _
                                        Select _GetListViewItem(CInt(z.Cycle), z.TimeStamp _
                                                                )).ToArray()

                watch.Stop()

                FilesList.Items.AddRange(list)
                ' Selecting the first entry raises SelectedIndexChanged, which runs the highlight
                ' for that cycle.
                FilesList.SelectedIndex = 0

                ' The zone count can change with the new files, so the nav bar is rebuilt and set
                ' back to zone 1 before plotting.
                _ConfigureNavBar()
                ' Resets the zoom and turns off pan and zoom on the current graph, so _Plot copies
                ' an unzoomed state onto the new one.
                ResetButton_Click(Nothing, Nothing)

                _Plot(CType(PinNavBar.Selection, ZoneLabel).ZoneNumber)
                _RefreshTraces()

                ' The folder of the first picked file becomes the folder the next picker opens in,
                ' both in settings and in the options returned through Tag.
                Dim tracesPath As String = System.IO.Path.GetDirectoryName(_fileExplorer.SelectedFiles.First())
                Me.SettingsSet(_TRACE_FILES_PATH_SETTING, tracesPath)
                Me.SettingsSave()
                _appFactoryOptions.TracesPath = tracesPath
            Catch ex As Exception
                MessageBox.Show(
                    $"{LanguageI18N.I18N_ErrorReadingFile}{vbCrLf}{vbCrLf}{LanguageI18N.I18N_ErrorMessage}{vbCrLf}--------------------{vbCrLf}{ex.Message}",
                    MessageBoxButtons.OK, Me)
            Finally
                Cursor.Current = Cursors.WaitCursor
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Parses the file, then validates it. Both steps throw on failure, so a returned capture has
    ''' passed every header check.
    ''' </summary>
    Public Function LoadPlottingCapture(filePath As String) As PlottingCapture
        Dim capture As PlottingCapture = PlotFileParser.ReadFile(filePath)
        _ValidatePlotCapture(capture)
        Return capture
    End Function

    Private _fileExplorer As FileExplorerForm

    Private Sub PinNavBar_SelectionChanged(sender As Object, e As EventArgs) _
            Handles PinNavBar.SelectionChanged
        ' Ignores changes while nothing is loaded or while code has muted the nav bar.
        If (_plottingCaptures Is Nothing) OrElse (_plottingCaptures.Count = 0) OrElse Not _processNavBarChanges Then _
            Return
        _Plot(CType(PinNavBar.Selection, ZoneLabel).ZoneNumber)
    End Sub

    ''' <summary>
    ''' Takes a snapshot of the current zone's traces into _plottingTraces and shows how many
    ''' captures are loaded. The label counts captures, not traces.
    ''' </summary>
    Private Sub _RefreshTraces()
        _plottingTraces = _CurrentZoneTraces.ToArray()
        NumberOfTracesLabel.Text = String.Format("{0}: {1}", LanguageI18N.I18N_NumberOfTraces,
                                                 _plottingCaptures.Count)
    End Sub

    ''' <summary>
    ''' Returns the thinned samples in the configured pressure units. The values are left as they
    ''' are when units is empty, is not a PressureUnit name (case is ignored), or already equals the
    ''' configured unit. Otherwise each value is converted and rounded. For example, "bar" values
    ''' 1.0 and 2.0 with PSI configured give 15 and 29.
    ''' </summary>
    Private Function _Convert(values As IEnumerable(Of Double), units As String) _
            As Double()
        Dim valuesOut As Double()
        If String.IsNullOrEmpty(units) Then
            valuesOut = _GetSampledValues(values).ToArray()
        Else
            Dim fromUnits As Globals.PressureUnit
            If Not [Enum].TryParse(units, True, fromUnits) Then
                valuesOut = _GetSampledValues(values).ToArray()
            Else
                ' Matching units skip _ConvertPressureUnits, so these values keep their decimals
                ' instead of being rounded.
                If fromUnits = _pressureUnitsFromConfig Then
                    valuesOut = _GetSampledValues(values).ToArray()
                Else
                    valuesOut = (From v In _GetSampledValues(values) _
                                 Select _ConvertPressureUnits(v, fromUnits, _pressureUnitsFromConfig)).ToArray()
                End If
            End If
        End If
        Return valuesOut
    End Function

    ''' <summary>
    ''' Keeps the values at indexes 0, N, 2N and so on, where N is _sampleInterval. For example,
    ''' with N = 3, ten values keep indexes 0, 3, 6 and 9.
    ''' </summary>
    Private Function _GetSampledValues(values As IEnumerable(Of Double)) As IEnumerable(Of Double)
        Return values.Where(Function(amount, index) (index Mod _sampleInterval = 0))
    End Function

#Region "Generic scaling methods"

    ''' <summary>
    ''' Converts through PSI as the common unit and rounds to a whole number. Only PSI and Bar are
    ''' handled; any other unit throws NotImplementedException. The arithmetic is done in Single.
    ''' For example, 2 bar is about 29.0 PSI and gives 29, while 100 PSI is about 6.89 bar and gives
    ''' 7.
    ''' </summary>
    Private Function _ConvertPressureUnits(value As Double, fromUnits As Globals.PressureUnit,
                                           toUnits As Globals.PressureUnit) As Double
        ' Same units still round. Math.Round rounds halves to even, so 2.5 gives 2.
        If fromUnits = toUnits Then Return Math.Round(value, 0)

        Dim psi As Single
        Select Case fromUnits
            Case Globals.PressureUnit.PSI
                psi = CSng(value)
            Case Globals.PressureUnit.Bar
                psi = CSng(value * 14.503773779685869)

            Case Else
                Throw New NotImplementedException()
        End Select

        Dim converted As Single
        Select Case toUnits
            Case Globals.PressureUnit.PSI
                converted = psi
            Case Globals.PressureUnit.Bar
                converted = CSng(psi * 0.0689475729)
            Case Else
                Throw New NotImplementedException()
        End Select

        Return Math.Round(converted, 0)
    End Function

    ''' <summary>
    ''' Returns the time axis maximum. With AutoScale it is computed from the captures and also
    ''' stored, so turning AutoScale off later keeps the last computed value. Otherwise the stored
    ''' value is used.
    ''' </summary>
    Private Function _GetTimeScale() As Double

        If CBool(_settingsSvc("AutoScale")) Then
            Dim timeScale As Double = PlotHelpers.GetTimeScale(_plottingCaptures)
            _settingsSvc("ScaleTimeMaximum") = timeScale
            Return timeScale
        End If

        Return CDbl(_settingsSvc("ScaleTimeMaximum"))
    End Function

    ''' <summary>
    ''' Data-driven range, used for Position when the default position scale is on. It ignores
    ''' AutoScale and writes no settings.
    ''' </summary>
    Private Function _GetRange(traces As IEnumerable(Of RALBETO.Framework.Core.PlottingTrace), traceName As String) As Range
        Return PlotHelpers.GetRange(traces, traceName)
    End Function

    ''' <summary>
    ''' Returns the axis range for a trace name. Without AutoScale it reads the stored Minimum and
    ''' Maximum settings for settingName. With AutoScale it computes the range from the traces and
    ''' stores it under those settings, so the manual scale starts from the last automatic one.
    ''' </summary>
    Private Function _GetRange(traces As IEnumerable(Of RALBETO.Framework.Core.PlottingTrace), traceName As String, settingName As _
                               String, Optional pressureUnit As String = "PSI") As Range

        If CBool(_settingsSvc("AutoScale")) Then
            Dim valueRange = PlotHelpers.GetRange(traces, traceName)

            ' Velocity limits are stored rounded to integers, but the unrounded range is what gets
            ' returned.
            If traceName.Contains("Velocity") Then
                Dim min = CInt(valueRange.Minimum)
                Dim max = CInt(valueRange.Maximum)

                _settingsSvc($"{settingName}Minimum") = min
                _settingsSvc($"{settingName}Maximum") = max
            ElseIf traceName = "Analog Input" Then
                ' The pressure branches read the units from the first trace of that name. Without
                ' one, the raw range is returned and nothing is stored.
                Dim analogInput = (From t In _plottingTraces Where t.Name = traceName).FirstOrDefault()
                If analogInput Is Nothing Then Return valueRange

                ' An empty unit is filled in on the trace itself, so later conversions of that
                ' trace also use this fallback.
                If analogInput.Units = "" Then analogInput.Units = pressureUnit
                ' Enum.Parse is case-sensitive and throws on a name that is not a PressureUnit.
                Dim fromUnits = CType([Enum].Parse(GetType(Globals.PressureUnit), analogInput.Units), Globals.PressureUnit)
                _settingsSvc($"{settingName}Minimum") = _ConvertPressureUnits(valueRange.Minimum, fromUnits, _pressureUnitsFromConfig)
                _settingsSvc($"{settingName}Maximum") = _ConvertPressureUnits(valueRange.Maximum, fromUnits, _pressureUnitsFromConfig)
                ' The range returned is the converted and rounded one that was just stored, so the
                ' axis matches the units _Convert plots in.
                valueRange = New Range(CDbl(_settingsSvc($"{settingName}Minimum")), CDbl(_settingsSvc($"{settingName}Maximum")))
            ElseIf traceName = "Pressure Profile" Then
                Dim pressureProfile = (From t In _plottingTraces Where t.Name = traceName).FirstOrDefault()
                If pressureProfile Is Nothing Then Return valueRange

                If pressureProfile.Units = "" Then _
                    pressureProfile.Units = pressureUnit
                Dim fromUnits = CType([Enum].Parse(GetType(Globals.PressureUnit), pressureProfile.Units),
                                          Globals.PressureUnit)
                _settingsSvc($"{settingName}Minimum") = _ConvertPressureUnits(valueRange.Minimum, fromUnits, _pressureUnitsFromConfig)
                _settingsSvc($"{settingName}Maximum") = _ConvertPressureUnits(valueRange.Maximum, fromUnits, _pressureUnitsFromConfig)
                valueRange = New Range(CDbl(_settingsSvc($"{settingName}Minimum")), CDbl(_settingsSvc($"{settingName}Maximum")))
            Else
                ' Any other trace stores and returns the raw computed range.
                _settingsSvc($"{settingName}Minimum") = valueRange.Minimum
                _settingsSvc($"{settingName}Maximum") = valueRange.Maximum
            End If

            Return valueRange
        End If

        Return New Range(CDbl(_settingsSvc($"{settingName}Minimum")), CDbl(_settingsSvc($"{settingName}Maximum")))
    End Function

#End Region

#Region "Plotting"

    Private WithEvents _mainGraph As WaveformGraph

    ''' <summary>
    ''' Replaces the graph with a new empty one that fills MainPanel, showing the grid or not as the
    ''' setting says. The old graph is disposed only if it is still in the panel.
    ''' </summary>
    Private Sub _InitializeGraph()

        If MainPanel.Controls.Contains(_mainGraph) Then
            MainPanel.Controls.Remove(_mainGraph)
            _mainGraph.Dispose()
            _mainGraph = Nothing
        End If

        _mainGraph = New WaveformGraph With {
            .Anchor = AnchorStyles.None,
            .Location = New Point(0, 0),
            .Name = "MainGraph",
            .Dock = DockStyle.Fill}

        _mainGraph.DisplayGrid = CBool(_settingsSvc("DisplayShowPlotGrid"))

        MainPanel.Controls.Add(_mainGraph)
    End Sub

    Private WithEvents _timeAxis As XAxis
    Private WithEvents _positionAxis As YAxis
    Private WithEvents _currentAxis As YAxis
    Private WithEvents _velocityAxis As YAxis
    Private WithEvents _screwPositionAxis As YAxis
    Private WithEvents _pressureAxis As YAxis
    Private WithEvents _followingErrorAxis As YAxis
    Private WithEvents _startOfInjectionAxis As YAxis

    ''' <summary>
    ''' Builds a fresh set of axes for the graph that was just created. _Plot and _GetAxis hand
    ''' these fields out to each plot.
    ''' </summary>
    Private Sub _InitializeAxes()
        _timeAxis = New XAxis
        _positionAxis = New YAxis
        _followingErrorAxis = New YAxis
        _pressureAxis = New YAxis
        _velocityAxis = New YAxis
        _screwPositionAxis = New YAxis
        _currentAxis = New YAxis
        _startOfInjectionAxis = New YAxis

        _mainGraph.XAxes.AddRange({_timeAxis})
        _mainGraph.YAxes.AddRange({_positionAxis, _velocityAxis, _followingErrorAxis,
                                  _screwPositionAxis, _pressureAxis, _currentAxis, _startOfInjectionAxis})
    End Sub

    ''' <summary>
    ''' Draws one zone on a new graph: each allowed trace of the zone runs from its start offset at
    ''' its sample rate on the axis of its name, and the axes get their ranges and options. Zoom,
    ''' pan and inspect carry over from the graph it replaces.
    ''' </summary>
    Private Sub _Plot(zone As Integer)
        ' Set first: the snapshot from _RefreshTraces below and the reference colours both depend
        ' on the current zone.
        _currentZoneNumber = zone
        ' Reads the zoom from the graph about to be discarded, before _InitializeGraph replaces
        ' it.
        _UpdateScroll()
        _InitializeGraph()
        _InitializeAxes()
        _RefreshTraces()

        ' The first motor number found for this zone across the captures, or 0 if the zone is in
        ' none of them. It picks the screw position trace and which traces may be plotted.
        Dim injectionAssignment = (From c In _plottingCaptures From z In c.Zones
                                   Where z.ZoneNumber = zone Select z.MotorNumber).FirstOrDefault()
        Dim pressureUnit = _pressureUnitsFromConfig.ToString
        ' Pressure is scaled from the Pressure Profile trace when one exists, and from Analog
        ' Input otherwise.
        Dim pressureTrace = If(_plottingTraces.Any(Function(t) t.Name = "Pressure Profile"), "Pressure Profile", "Analog Input")
        ' Ranges are set before any plot is attached, so each trace is drawn on an axis that is
        ' already scaled.
        _timeAxis.Range = New Range(CDbl(_settingsSvc("ScaleTimeMinimum")), _GetTimeScale())
        _positionAxis.Range = If(CBool(_settingsSvc("ScalePositionDefault")), _GetRange(_plottingTraces, "Position"),
                                 _GetRange(_plottingTraces, "Position", "ScalePositionCustom"))
        _velocityAxis.Range = _GetRange(_plottingTraces, "Velocity", "ScaleVelocity")
        _followingErrorAxis.Range = _GetRange(_plottingTraces, "Following Error", "ScaleFollowingError")
        ' Motor 2 uses "Screw Position 2"; any other value, including 0, uses "Screw Position 1".
        _screwPositionAxis.Range = _GetRange(_plottingTraces, $"Screw Position {If(injectionAssignment = 2, 2, 1)}", "ScaleScrewPosition")
        _pressureAxis.Range = _GetRange(_plottingTraces, pressureTrace, "ScalePressure", pressureUnit)
        _currentAxis.Range = _GetRange(_plottingTraces, "Current", "ScaleCurrent")
        _startOfInjectionAxis.Range = New Range(0, 1)

        ' PlotHelpers.AllowPlotThisPlot decides which of the zone's traces go on the graph for
        ' this motor assignment.
        Dim traces = _plottingTraces.Where(Function(t) PlotHelpers.AllowPlotThisPlot(t, injectionAssignment)).ToArray()
        _mainGraph.Plots.AddRange(traces.Select(Function(t) CType(t.Plot, WaveformPlot)).ToArray())
        For Each trace In traces
            trace.Plot.XAxis = _timeAxis
            trace.Plot.YAxis = _GetAxis(trace.Name)
            ' Values are thinned and converted to the configured pressure units, and the rate is
            ' multiplied by the same thinning factor.
            trace.Plot.PlotY(_Convert(trace.Values, trace.Units), trace.StartOffset, trace.SampleRate * _sampleInterval)
        Next

        ' Axis labels and visibility come first, then the default styles, then the highlight of
        ' the selected cycle, which draws over those styles.
        _ApplyOptions(injectionAssignment)
        _SetDefaultPlotStyles(zone)
        _HighlightFile(zone)

        _mainGraph.Zoomable = ZoomButton.AlwaysHighlight
        _mainGraph.Pan = PanButton.AlwaysHighlight
        _mainGraph.DisplayCursor = InspectButton.AlwaysHighlight
        ' The zoom, pan and inspect modes of the buttons carry over to the new graph, and the zoom
        ' saved from the old graph is applied, which is NaN before the first plot.
        _mainGraph.ZoomPan(_scrollPosition, _scrollSize)
    End Sub

    ''' <summary>
    ''' Both screw positions share one axis, and so do both pressure sources. Any other name, such
    ''' as the Start of Injection traces, goes on the hidden 0 to 1 axis.
    ''' </summary>
    Private Function _GetAxis(traceName As String) As YAxis
        Select Case traceName
            Case "Position" : Return _positionAxis
            Case "Velocity" : Return _velocityAxis
            Case "Following Error" : Return _followingErrorAxis
            Case "Current" : Return _currentAxis
            Case "Screw Position 1", "Screw Position 2" : Return _screwPositionAxis
            Case "Pressure Profile", "Analog Input" : Return _pressureAxis
            Case Else : Return _startOfInjectionAxis
        End Select
    End Function
#End Region

#Region "Plot Options"

    ''' <summary>
    ''' Labels, colours and shows or hides each axis from the display settings, then sets each
    ''' trace's visibility from its setting and from whether its cycle is hidden in the list. Any
    ''' error is shown in a message box rather than thrown.
    ''' </summary>
    Private Sub _ApplyOptions(InjectionAssignment As Integer)
        Try
            If _plottingTraces Is Nothing Then Return
            If _plottingTraces.Count = 0 Then Return


            Dim pressureUnit = _pressureUnitsFromConfig.ToString

            'X Axis
            _ConfigureXAxes(_timeAxis, $"{LanguageI18N.I18N_time} (secs)", "DisplayXAxes")

            _ConfigureYAxes(_positionAxis, $"{LanguageI18N.I18N_Position} (mm)", PlottingTraceColors.Position, "DisplayPosition")
            _ConfigureYAxes(_currentAxis, LanguageI18N.I18N_Current, PlottingTraceColors.Current, "DisplayCurrent")
            _ConfigureYAxes(_velocityAxis, $"{LanguageI18N.I18N_Velocity} (mm/sec)", PlottingTraceColors.Velocity, "DisplayVelocity")
            _ConfigureYAxes(_screwPositionAxis, LanguageI18N.I18N_ScrewPosition, PlottingTraceColors.ScrewPosition(InjectionAssignment), "DisplayScrewPosition")
            ' The pressure caption colour is chosen by zone index, so zone 1 uses index 0.
            _ConfigureYAxes(_pressureAxis, $"{LanguageI18N.I18N_Pressure} ({pressureUnit})", PlottingTraceColors.PressureAxis(_currentZoneNumber - 1), "DisplayPressure")
            _ConfigureYAxes(_followingErrorAxis, LanguageI18N.I18N_FollowingError, PlottingTraceColors.FollowingError, "DisplayFollowingError")

            _startOfInjectionAxis.Visible = False

            'Trace Visibility updates

            For Each trace In _plottingTraces
                Select Case trace.Name
                    Case "Velocity"
                        trace.Plot.Visible = _IsVisible(trace, "DisplayVelocity")
                    Case "Position"
                        trace.Plot.Visible = _IsVisible(trace, "DisplayPosition")
                    Case "Current"
                        trace.Plot.Visible = _IsVisible(trace, "DisplayCurrent")
                    Case "Following Error"
                        trace.Plot.Visible = _IsVisible(trace, "DisplayFollowingError")
                    ' Start of Injection traces follow only the list's hidden marker, with no
                    ' display setting.
                    Case "Start of Injection 1", "Start of Injection 2", "Start of Injection 3"
                        trace.Plot.Visible = _IsListItemVisible(trace.Cycle)
                    Case "Screw Position 1", "Screw Position 2"
                        trace.Plot.Visible = _IsVisible(trace, "DisplayScrewPosition")
                    Case "Pressure Profile"
                        trace.Plot.Visible = _IsVisible(trace, "DisplayPressure")
                    Case "Analog Input"
                        'Optional Analog input
                        If _IsOptionalAi(trace.ZoneNumber, trace.Dependents) Then
                            trace.Plot.Visible = _IsVisible(trace, "DisplayOptionalAi")
                        Else
                            trace.Plot.Visible = _IsVisible(trace, "DisplayPressure")
                        End If
                End Select
            Next

            _mainGraph.DisplayGrid = CBool(_settingsSvc("DisplayShowPlotGrid"))

        Catch ex As Exception
            MessageBox.Show(
                $"{LanguageI18N.I18N_ErrorApplyingOptions}{vbCrLf}{vbCrLf}{LanguageI18N.I18N_ErrorMessage}{vbCrLf}--------------------{vbCrLf}{ex.Message}",
                MessageBoxButtons.OK, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Drops every capture whose cycle no longer appears in FilesList, and removes its plots from
    ''' the current graph. A capture stays as long as any list entry still shows its cycle number.
    ''' </summary>
    Private Sub _RemoveCapture()
        Dim removableCaptures As New List(Of PlottingCapture)

        ' Captures are gathered first and removed afterwards, because removing from an
        ' ObservableCollection while enumerating it throws.
        For Each capture As PlottingCapture In _plottingCaptures
            If Not _ListContainsItem(CInt(capture.Cycle)) Then
                removableCaptures.Add(capture)

                Dim graphPlots = capture.Zones.SelectMany(Function(z) z.Plots.Select(Function(
                                                                                         p) _
                                                                                         CType(p.Plot, WaveformPlot)))
                For Each plot In graphPlots
                    _mainGraph.Plots.Remove(plot)
                Next
            End If
        Next

        For Each capture As PlottingCapture In removableCaptures
            _plottingCaptures.Remove(capture)
        Next

        _RefreshTraces()
    End Sub

    ''' <summary>
    ''' False when the display setting is off; otherwise, whether the trace's cycle is not hidden in
    ''' the list.
    ''' </summary>
    Private Function _IsVisible(p As RALBETO.Framework.Core.PlottingTrace, setting As String) As Object

        If Not CBool(_settingsSvc(setting)) Then Return _settingsSvc(setting)

        Return _IsListItemVisible(p.Cycle)
    End Function

    ''' <summary>
    ''' Sets an axis caption and colour. The axis shows only when both DisplayYAxes and its own
    ''' setting are on. The Position axis, found by its caption text, also gets solid olive grid
    ''' lines one unit apart and no ticks.
    ''' </summary>
    Private Sub _ConfigureYAxes(ByRef axis As YAxis, caption As String, captionColor As Color, visibilitySetting As String)
        If axis Is Nothing Then Return
        With axis
            .Caption = caption
            .CaptionBackColor = captionColor
            .Visible = CBool(If(_settingsSvc("DisplayYAxes") = False, False, _settingsSvc(visibilitySetting)))

            If caption = $"{LanguageI18N.I18N_Position} (mm)" Then
                .MajorDivisions.GridVisible = True
                .MajorDivisions.GridLineStyle = LineStyle.Solid
                .MajorDivisions.GridColor = Color.Olive
                .MajorDivisions.Interval = 1
                .MajorDivisions.TickVisible = False
            End If

        End With
    End Sub

    ''' <summary>
    ''' The time axis follows only its own setting and always gets solid olive grid lines one unit
    ''' apart, with no ticks.
    ''' </summary>
    Private Sub _ConfigureXAxes(ByRef axis As XAxis, caption As String, visibilitySetting As String)
        If axis Is Nothing Then Return

        With axis
            .Caption = caption
            .Visible = CBool(_settingsSvc(visibilitySetting))
            .MajorDivisions.GridVisible = True
            .MajorDivisions.GridColor = Color.Olive
            .MajorDivisions.GridLineStyle = LineStyle.Solid
            .MajorDivisions.TickVisible = False
            .MajorDivisions.Interval = 1
        End With
    End Sub

    ''' <summary>
    ''' Sets every button and label text from the active language.
    ''' </summary>
    Private Sub _UpdateI18N()
        ConfigureButton.Text = LanguageI18N.I18N_Configure
        ZoomButton.Text = LanguageI18N.I18N_btZoom
        PanButton.Text = LanguageI18N.I18N_btPan
        InspectButton.Text = LanguageI18N.I18N_btInspect
        ResetButton.Text = LanguageI18N.I18N_btReset
        ExitButton.Text = LanguageI18N.I18N_btExit
        DateLabel.Text = LanguageI18N.I18N_DateTime
        ReportButton.Text = LanguageI18N.I18N_Report
        TraceMasterButton.Text = LanguageI18N.I18N_traceMaster
        ' Also rewrites the trace count label in the current language.
        _RefreshTraces()
    End Sub

    ''' <summary>
    ''' The cycle is the first run of digits in the selected entry. For example, "12*   " followed
    ''' by the date gives 12, so the asterisk does not get in the way. Returns -1 when nothing is
    ''' selected.
    ''' </summary>
    Private Function GetTheCycleFromTheSelectedFile() As Integer
        Dim selectedFile = CStr(FilesList.SelectedItem)
        Return If(selectedFile Is Nothing, -1, Integer.Parse(Regex.Match(selectedFile, "\d+").Value))

    End Function

    ''' <summary>
    ''' Flips the hidden marker on the selected entry and shows or hides every trace of that cycle
    ''' in every zone, without replotting.
    ''' </summary>
    Private Sub ToggleVisibilityButton_Click(sender As Object, e As EventArgs) Handles ToggleVisibilityButton.Click

        Dim currentCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Try

            If FilesList.Items.Count = 0 Then Return

            If FilesList.SelectedItem Is Nothing Then Return

            Dim selectedCycle = GetTheCycleFromTheSelectedFile

            If selectedCycle = -1 Then Return

            ' The words after the cycle are joined back with single spaces to rebuild the date
            ' text.
            Dim selectedText = FilesList.SelectedItem.ToString().Split(New String() {" "},
                                                                       StringSplitOptions.RemoveEmptyEntries)
            ' The entry is visible now if it has no asterisk, and the next line flips that to the
            ' new state.
            Dim itemIsVisible = Not FilesList.SelectedItem.ToString().Contains("*")
            itemIsVisible = Not itemIsVisible
            Dim selectedIndex = FilesList.SelectedIndex
            FilesList.Items(selectedIndex) =
                _GetListViewItem(selectedCycle, selectedText.Skip(1).Aggregate(Function(
                                                                                   c As String,
                                                                                   n As String) _
                                                                                        c _
                                                                                        + " " _
                                                                                        + n),
                                 itemIsVisible)
            For Each trace In _AllTraces.Where(Function(t) t.Cycle = selectedCycle)
                trace.Plot.Visible = itemIsVisible
            Next
        Finally
            Cursor.Current = currentCursor
        End Try
    End Sub

    ''' <summary>
    ''' Whether a cycle's list entry has no asterisk. The cycle must be listed, because First throws
    ''' when no entry matches.
    ''' </summary>
    Private Function _IsListItemVisible(cycle As Integer) As Boolean

        Dim isVisible As Boolean = Not (From i As String In FilesList.Items.OfType(Of String)()
                                        Where _
                                            Integer.Parse(Regex.Match(i, "\d+").Value) = cycle).
                                         First.Contains(
                                             "*")
        Return isVisible
    End Function

    ''' <summary>
    ''' Whether any list entry's first digit run equals this cycle.
    ''' </summary>
    Private Function _ListContainsItem(cycle As Integer) As Boolean
        Return (From i As String In FilesList.Items.OfType(Of String)()
                Where _
                    Integer.Parse(Regex.Match(i, "\d+").Value) = cycle).Any()
    End Function

    ''' <summary>
    ''' Removes the selected entry, drops the captures of that cycle, rebuilds the zone options and
    ''' replots zone 1.
    ''' </summary>
    Private Sub ClearButton_Click(sender As Object, e As EventArgs) Handles ClearButton.Click
        If FilesList.Items.Count = 0 OrElse FilesList.SelectedIndex = -1 Then Return

        Dim selectedItemIndex = FilesList.SelectedIndex

        FilesList.Items.RemoveAt(selectedItemIndex)
        _RemoveCapture()
        _ConfigureNavBar()
        _Plot(CType(PinNavBar.Selection, ZoneLabel).ZoneNumber)
    End Sub

#End Region

    ''' <summary>
    ''' Turns the graph cursor on or off, keeps the button highlight in step, and refreshes
    ''' annotations for the selected cycle's traces in the current zone.
    ''' </summary>
    Private Sub InspectButton_Click(sender As Object, e As EventArgs) Handles InspectButton.Click

        Try
            Cursor = Cursors.WaitCursor

            _mainGraph.DisplayCursor = Not _mainGraph.DisplayCursor
            InspectButton.AlwaysHighlight = _mainGraph.DisplayCursor
            Dim selectedCycle = GetTheCycleFromTheSelectedFile
            If selectedCycle = -1 Then Return
            Dim plotsOfTheCycle = _CurrentZoneTraces.Where(Function(t) t.Cycle = selectedCycle)
            For Each trace In plotsOfTheCycle
                _UpdateAnnotations(trace)
            Next

        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Start of Injection traces never show annotations. The others show them only while Inspect is
    ''' on and the trace is visible.
    ''' </summary>
    Private Sub _UpdateAnnotations(trace As RALBETO.Framework.Core.PlottingTrace)
        If (trace.Name = "Start of Injection 1") OrElse
           (trace.Name = "Start of Injection 2") OrElse
           (trace.Name = "Start of Injection 3") Then trace.Plot.AnnotationEnabled = False : Return
        trace.Plot.AnnotationEnabled = InspectButton.AlwaysHighlight AndAlso trace.Plot.Visible
    End Sub

    ''' <summary>
    ''' Zone -1 with no dependents marks an analog input that belongs to no zone.
    ''' </summary>
    Private Function _IsOptionalAi(zoneNumber As Integer, dependents As IEnumerable(Of Integer)) As Boolean
        Return (zoneNumber = -1) And (dependents.Count = 0)
    End Function

    ''' <summary>
    ''' Zone -1 with the current zone among its dependents marks an analog input tied to this zone.
    ''' </summary>
    Private Function _IsAutomaticAi(zoneNumber As Integer, dependents As IEnumerable(Of Integer)) As Boolean
        Return (zoneNumber = -1) And dependents.Contains(_currentZoneNumber)
    End Function

    ''' <summary>
    ''' The traces shown for the current zone: optional analog inputs, then analog inputs tied to
    ''' this zone, then traces of this zone or of zone 0. The first two groups cannot overlap, since
    ''' one needs no dependents and the other needs at least one. The query reads _currentZoneNumber
    ''' each time it is enumerated, which is why _RefreshTraces copies it into an array.
    ''' </summary>
    Private ReadOnly Property _CurrentZoneTraces As IEnumerable(Of RALBETO.Framework.Core.PlottingTrace)
        Get
            With _AllTraces
                Return New IEnumerable(Of RALBETO.Framework.Core.PlottingTrace)() {.Where(Function(t) _IsOptionalAi(t.ZoneNumber, t.Dependents)),
                                                                              .Where(Function(t) _IsAutomaticAi(t.ZoneNumber, t.Dependents)),
                                                                              .Where(Function(t) (t.ZoneNumber = _currentZoneNumber) Or (t.ZoneNumber = 0))}.SelectMany(Function(t) t)
            End With
        End Get
    End Property

    Private Sub _PrintTraceInfo(traces As IEnumerable(Of RALBETO.Framework.Core.PlottingTrace), title As String)
        If traces.Count = 0 Then Return
        For Each trace In traces
        Next
    End Sub

    ''' <summary>
    ''' Every trace with at least one value, from every zone of every capture. Traces with no values
    ''' are never styled, highlighted or shown.
    ''' </summary>
    Private ReadOnly Property _AllTraces As IEnumerable(Of RALBETO.Framework.Core.PlottingTrace)
        Get
            Return _plottingCaptures.SelectMany(Function(c) c.Zones.SelectMany(Function(z) z.Plots)).Where(
                                                                                      Function(t) t.Values.Count > 0)
        End Get
    End Property

    ''' <summary>
    ''' Turns zoom on or off. Pan is switched off first, so the two modes are never on together.
    ''' </summary>
    Private Sub ZoomButton_Click(sender As Object, e As EventArgs) Handles ZoomButton.Click

        Try
            Cursor = Cursors.WaitCursor

            If PanButton.AlwaysHighlight Then PanButton_Click(Nothing, Nothing)

            _mainGraph.Zoomable = Not _mainGraph.Zoomable
            ZoomButton.AlwaysHighlight = _mainGraph.Zoomable
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Turns pan on or off. Zoom is switched off first, for the same reason.
    ''' </summary>
    Private Sub PanButton_Click(sender As Object, e As EventArgs) Handles PanButton.Click

        Try
            Cursor = Cursors.WaitCursor

            If ZoomButton.AlwaysHighlight Then ZoomButton_Click(Nothing, Nothing)

            _mainGraph.Pan = Not _mainGraph.Pan
            PanButton.AlwaysHighlight = _mainGraph.Pan
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Turns off both pan and zoom, then restores the full view of the current graph.
    ''' </summary>
    Private Sub ResetButton_Click(sender As Object, e As EventArgs) Handles ResetButton.Click

        Try
            Cursor = Cursors.WaitCursor

            If PanButton.AlwaysHighlight Then PanButton_Click(Nothing, Nothing)

            If ZoomButton.AlwaysHighlight Then ZoomButton_Click(Nothing, Nothing)

            _mainGraph.ResetZoom()
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Public ReadOnly Property MessageBoxParent As Control Implements IMessageBoxManager.MessageBoxParent
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Plots every zone in turn and keeps an image of each. It adds counts, the first and last
    ''' cycles and the selected file to an HTML report, shows the report, then returns to the zone
    ''' that was showing. Nothing happens without loaded captures.
    ''' </summary>
    Private Sub ReportButton_Click(sender As Object, e As EventArgs) Handles ReportButton.Click

        Try
            Cursor = Cursors.WaitCursor

            If _plottingCaptures Is Nothing Then Return
            If _plottingCaptures.Count = 0 Then Return

            Dim traceReport As New Report(LanguageI18N.I18N_Report, My.Settings.ReportCss)

            Dim images As List(Of String) = New List(Of String)

            _savedPinSelectionIndex = PinNavBar.SelectionIndex

            ' Each _Plot rebuilds the graph, so every image shows a complete zone with the current
            ' settings and zoom.
            For Each zone In (From z As ZoneLabel In PinNavBar.Options Select z.ZoneNumber)
                Using imageStream As New MemoryStream
                    _Plot(zone)
                    _mainGraph.SaveImage(imageStream)
                    Dim imageData As String = ImageHelpers.GetImage(imageStream)
                    images.Add(imageData)
                End Using
            Next

            ' The graph now shows the last zone, so the nav bar is moved there without a replot to
            ' match it.
            _processNavBarChanges = False
            PinNavBar.SelectionIndex = PinNavBar.Options.Count - 1
            _processNavBarChanges = True

            traceReport.MaxImagesPerRow = CInt(_settingsSvc("ScaleReportFormatNumberOfImagesPerRow"))

            traceReport.AddStatistic($"{LanguageI18N.I18N_TraceCount}: {_plottingCaptures.Count}")
            ' Hidden files are counted by the asterisk in their list entry.
            traceReport.AddStatistic(
                $"{LanguageI18N.I18N_TraceCountHidden}: {(From s As String In FilesList.Items.OfType(Of String)() Where s.Contains("*")).Count}")
            traceReport.AddStatistic(
                $"{LanguageI18N.I18N_From}: {LanguageI18N.I18N_cycle}# {_plottingCaptures.First.Cycle} in {_plottingCaptures.First.TimeStamp}")
            traceReport.AddStatistic(
                $"{LanguageI18N.I18N_To}: {LanguageI18N.I18N_cycle}# {_plottingCaptures.Last.Cycle} in {_plottingCaptures.Last.TimeStamp}")

            Dim selectorItem As String = $"{FilesList.SelectedItem}"
            ' The selected file's name is added only when an entry is selected and it is not
            ' hidden.
            If Not String.IsNullOrEmpty(selectorItem) AndAlso Not selectorItem.Contains("*") Then _
                traceReport.AddStatistic(
                    $"{LanguageI18N.I18N_SelectedTraceFile}: {_plottingCaptures.FirstOrDefault(Function(p) CInt(p.Cycle) = GetTheCycleFromTheSelectedFile()).FileName}")

            traceReport.AddImages(images)

            ' Declares UTF-8, so translated labels in the report display correctly.
            traceReport.Html.Head.Metas.Add(New Meta With {.HttpEquiv = "Content-Type", .Content = "text/html; charset=utf-8"})

            Dim reportContent As String = ReportHelpers.GetContent(traceReport)

            _DisplayReportViewer(reportContent)

            ' Restoring the index replots the zone that was showing before the report, if it
            ' differs from the last zone.
            PinNavBar.SelectionIndex = _savedPinSelectionIndex
        Catch es As Exception
            MessageBox.Show($"{LanguageI18N.I18N_ErrorMessage}{vbCrLf}--------------------{vbCrLf}{es.Message}{vbCrLf}{vbCrLf}", MessageBoxButtons.OK, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows the report in a viewer titled with the current time in the configured date format,
    ''' starting in the saved report folder. The folder the user finally picks is saved as the new
    ''' report path. Empty content shows nothing.
    ''' </summary>
    Private Sub _DisplayReportViewer(reportContent As String)

        If String.IsNullOrEmpty(reportContent) Then Return

        Dim dateFormat As String = CStr(_settingsSvc("TraceFileDateFormat"))
        Dim dateTimeString As String = Date.Now.ToString($"{dateFormat}")
        Dim title As String = $"{_REPORT_TITLE} {dateTimeString}"

        Dim viewer As New ReportViewer With
                               {
                                   .InitialDirectory = CStr(Me.SettingsGet("ReportPath"))
                               }

        ' The chosen folder goes both to settings and to the options that the form returns through
        ' Tag.
        AddHandler viewer.FinalDirectory, Sub(reportPath As String)
                                              Me.SettingsSet("ReportPath", reportPath)
                                              Me.SettingsSave()
                                              _appFactoryOptions.ReportsPath = reportPath
                                          End Sub
        viewer.LoadReport(_REPORT_NAME, reportContent, title)
        AddHandler viewer.CloseDialog, AddressOf BaseWorkspaceForm.ClosePopup

        ' Inside the workspace the viewer opens as a workspace pop-up; otherwise it gets its own
        ' form owned by this one.
        If BaseWorkspaceForm.IsInWorkspace Then
            BaseWorkspaceForm.ShowPopup(viewer, Sub(popup As Control, result As DialogResult, context As Object)
                                                End Sub)
        Else
            OutOfWorkspaceFormHelpers.CreateForm(viewer, Me)
        End If
    End Sub

    Private WithEvents _appEnv As IAppEnv


    ''' <summary>
    ''' Opens the TraceMaster options over this form with the settings, file info and current
    ''' captures. ProcessMake runs when the dialog closes.
    ''' </summary>
    Private Sub TraceMasterButton_Click(sender As Object, e As EventArgs) Handles TraceMasterButton.Click

        'Open the options form for the TraceMaster
        Dim optionsForm As New TraceMasterOptionsForm(_settingsSvc, _traceMasterFileInfo, _plottingCaptures.ToList)
        optionsForm.Location = Location
        optionsForm.Size = Size
        AddHandler optionsForm.CloseDialog, AddressOf ProcessMake
        optionsForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' On OK, builds a TraceMaster capture from all loaded captures and saves it. On success it
    ''' records the file name in the options, loads the saved file as one more capture and list
    ''' entry, and replots the current zone. Any failure is reported with its message.
    ''' </summary>
    Private Sub ProcessMake(result As DialogResult, fileInfo As TraceMasterFileInfo)
        If result <> System.Windows.Forms.DialogResult.OK Then
            MessageBox.Show($"{LanguageI18N.I18N_tmFileCanceled}")
            Return
        End If

        Dim makeTMResult As Result(Of PlottingCapture) = _plottingCaptures.ToList.MakeTraceMasterAndSave(fileInfo, _settingsSvc)
        If makeTMResult.Success Then
            _appFactoryOptions.TraceMasterFileName = fileInfo.FileName
            MessageBox.Show($"{LanguageI18N.I18N_tmFileCreated} {fileInfo.FullFilePath}")
            ' Loading goes through the normal parse and validation path, so the new file is
            ' plotted like any other capture.
            LoadTraceMaster(fileInfo.FullFilePath)
            _Plot(CType(PinNavBar.Selection, ZoneLabel).ZoneNumber)
            _RefreshTraces()
        Else
            MessageBox.Show($"{LanguageI18N.I18N_errorCreatingTM}, {makeTMResult.Message}")
        End If
    End Sub

    ''' <summary>
    ''' Loads one file as an extra capture, adds its list entry and rebuilds the zone options.
    ''' Unlike LoadTraceCaptures, it does not clear the list.
    ''' </summary>
    Public Sub LoadTraceMaster(filePath As String)
        Try
            Dim capture As PlottingCapture = LoadPlottingCapture(filePath)
            If Not _plottingCaptures.Contains(capture) Then
                _plottingCaptures.Add(capture)
            End If
            ' The entry is added even when an equal capture was already present.
            Dim item As String = _GetListViewItem(CInt(capture.Cycle), capture.TimeStamp)
            FilesList.Items.Add(item)
            _ConfigureNavBar()
        Catch ex As Exception
        End Try
    End Sub

End Class
