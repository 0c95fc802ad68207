Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Plotting
Imports RALBETO.obroRa.RecallRunData
Imports Splat
Imports Xunit

''' <summary>
''' The viewer's jobs on run-data files written with the model's serializer: two cycles, each with
''' start of injection (zone 0) and a position trace in zones 1 and 2. Dialogs are answered from a
''' timer, as a user would.
''' </summary>
Public Class RecallRunDataTests
    Implements IDisposable

    ''' <summary>
    ''' The folder the viewer's file explorer opens in when it runs on its own.
    ''' </summary>
    Private ReadOnly _folder As String = Path.Combine(Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "Traces")
    ''' <summary>
    ''' Saved because the constructor makes the Traces folder current; Dispose restores it.
    ''' </summary>
    Private ReadOnly _oldDirectory As String = Environment.CurrentDirectory
    Private ReadOnly _files As String()
    ''' <summary>
    ''' A new main form per test, shown by the constructor.
    ''' </summary>
    Private ReadOnly _form As New MainForm

    Public Sub New()
        Language.LanguagePath = AppDomain.CurrentDomain.BaseDirectory ' the language files beside the tests
        Directory.CreateDirectory(_folder)
        Environment.CurrentDirectory = _folder
        ' Writes cycle 1 with position 1.0 and cycle 2 with position 3.0. Their full paths are
        ' what the file explorer's items carry as Tag.
        _files = {_WriteCapture(1, 1.0), _WriteCapture(2, 3.0)}
        _form.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes every open form, the main form and any dialog left open. ToList copies the
        ' collection first, since closing forms changes OpenForms.
        For Each f In Application.OpenForms.OfType(Of Form)().ToList()
            f.Close()
        Next
        Environment.CurrentDirectory = _oldDirectory
        ' Deleting the folder also removes the files the tests add, such as the trace master under
        ' User\TraceMaster.
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>
    ''' Writes a capture with zones 0, 1 and 2, each holding one trace of values 0, position × zone
    ''' and position. The zone 0 trace is named Start of Injection 1 and the others Position, and
    ''' zone 1 also gets an empty Velocity trace. For example, cycle 2 with position 3 gives zone 1
    ''' the values 0, 3, 3 and zone 2 the values 0, 6, 3. The file name holds ".Recipe." and the
    ''' cycle, which the rename test relies on.
    ''' </summary>
    Private Function _WriteCapture(cycle As Integer, position As Double) As String
        Dim capture As New PlottingCapture With {.Cycle = cycle.ToString, .TimeStamp = $"Mon 14-12-2026 10-0{cycle}-00",
            .PressureUnit = "PSI", .SampleRate = 0.001, .NumberOfSamples = 3, .FileName = $"Mon 14-12-2026 10-0{cycle}-00.Recipe.{cycle}.json"}
        For Each zone In {0, 1, 2}
            capture.Zones.Add(New PlottingZone(zone, 1, ""))
            Dim trace = New PlottingTrace(If(zone = 0, "Start of Injection 1", "Position"), 0.001, cycle, zone, "")
            trace.Values.AddRange({0, position * zone, position})
            capture.Zone(zone).Plots.Add(trace)
        Next
        capture.Zone(1).Plots.Add(New PlottingTrace("Velocity", 0.001, cycle, 1, ""))
        DataSerializer.Save(capture, Path.Combine(_folder, capture.FileName), DataSerializerType.Json)
        Return Path.Combine(_folder, capture.FileName)
    End Function

    Private Function _Find(Of T As Control)(name As String, Optional root As Control = Nothing) As T
        ' Searches all descendants of root, or of the main form, and fails unless exactly one
        ' control has that name.
        Return CType(If(root, _form).Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Function _All(Of T As Control)(root As Control) As IEnumerable(Of T)
        ' Returns the direct children of type T first, then each child's descendants, recursively.
        Return root.Controls.OfType(Of T)().Concat(root.Controls.Cast(Of Control)().SelectMany(Function(c) _All(Of T)(c)))
    End Function

    Private ReadOnly Property _Graph As WaveformGraph
        Get
            Return _Find(Of WaveformGraph)("MainGraph")
        End Get
    End Property

    Private ReadOnly Property _ListItems As String()
        Get
            Return _Find(Of ListBox)("FilesList").Items.OfType(Of String)().ToArray()
        End Get
    End Property

    ''' <summary>
    ''' Answers the next dialog of type T that opens.
    ''' </summary>
    Private Shared Sub _OnDialog(Of T As Form)(answer As Action(Of T))
        ' The timer ticks on the UI thread every 100 ms, also while a modal dialog runs its own
        ' message loop. It is disposed on the first visible dialog of type T, so each call answers
        ' only one dialog.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                   If dialog Is Nothing Then Return
                                   timer.Dispose()
                                   answer(dialog)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Picks files in the file explorer that the button opens, then presses Open.
    ''' </summary>
    Private Sub _Pick(button As String, ParamArray files As String())
        ' The answer is registered before the button is pressed because the button opens the
        ' explorer modally and blocks until it closes.
        _OnDialog(Of FileExplorerForm)(
            Sub(explorer)
                For Each item In _All(Of ListView)(explorer).Single().Items.Cast(Of ListViewItem)()
                    ' Items are matched by their Tag, the file's full path; any other item is
                    ' deselected.
                    item.Selected = files.Contains(CStr(item.Tag))
                Next
                _All(Of Button)(explorer).Single(Function(b) b.Text = LanguageI18N.I18N_Open).PerformClick()
            End Sub)
        _Find(Of Button)(button).PerformClick()
    End Sub

    Private Function _Series(plot As Object) As Series
        ' plot is typed Object, so Name is late-bound; the series carries the plot's name.
        Return _All(Of Chart)(_Graph).Single().Series(CStr(plot.Name))
    End Function

    <Fact>
    Public Sub ACaptureIsReadWithAPlotForEachTraceThatHasValues()
        ' Only traces with values get a plot, so the empty Velocity trace has none. Position's
        ' line colour comes from PlottingTraceColors.
        Dim capture = PlotFileParser.ReadFile(_files(0))

        Assert.Equal({0, 1, 2}, capture.Zones.Select(Function(z) z.ZoneNumber))
        Dim position = CType(capture(1)("Position (1)").Plot, WaveformPlot)
        Assert.Equal(PlottingTraceColors.GetColor("Position"), position.LineColor)
        Assert.Null(capture(1)("Velocity (1)").Plot)
    End Sub

    <Fact>
    Public Sub AFileThatIsNoCaptureIsRefused()
        Dim empty = Path.Combine(_folder, "empty.json")
        File.WriteAllText(empty, "")
        Dim other = Path.Combine(_folder, "other.json")
        File.WriteAllText(other, "{""Name"":1}")

        ' An empty file fails with the no-content message itself. JSON without zones fails,
        ' through the form's own loader, with a message containing the zero-zones text.
        Assert.Equal(LanguageI18N.I18N_InvalidSampleFileNoContent, Assert.ThrowsAny(Of Exception)(Function() PlotFileParser.ReadFile(empty)).Message)
        Assert.Contains(LanguageI18N.I18N_ZonesCountIsZero, Assert.ThrowsAny(Of Exception)(Function() _form.LoadPlottingCapture(other)).Message)
    End Sub

    <Fact>
    Public Sub OpenedFilesArePlottedZoneByZone()
        _Pick("SelectFilesButton", _files)
        Dim captures = _files.Select(Function(f) PlotFileParser.ReadFile(f)).ToArray()

        ' Each list item starts with its cycle number followed by a space.
        Assert.Equal({"1", "2"}, _ListItems.Select(Function(i) i.Split(" "c)(0)))
        ' Four plots over the two cycles, each series holding the three samples written and two of
        ' the plots on the first Y axis.
        Assert.Equal(4, _Graph.Plots.Count)
        Assert.All(_Graph.Plots, Sub(p) Assert.Equal(3, _Series(p).Points.Count))
        Assert.Equal(2, _Graph.Plots.Where(Function(p) p.YAxis Is _Graph.YAxes(0)).Count)

        _Find(Of NavigationBar)("PinNavBar").SelectionIndex = 1
        ' Nav bar index 1 shows zone 2, so the last plot is cycle 2's trace there: 0, 2 × 3, 3.
        Assert.Equal({0.0, 6.0, 3.0}, _Series(_Graph.Plots.Last()).Points.Select(Function(p) p.YValues(0)))
    End Sub

    <Fact>
    Public Sub AppendedFilesJoinAndARenameReachesTheDisk()
        _Pick("SelectFilesButton", _files(0))
        _Pick("AppendFilesButton", _files(1))
        Assert.Equal(2, _ListItems.Length)

        ' The keyboard dialog opens from the explorer's Rename, so its answer is registered first.
        ' It types "Other" into the one enabled text box.
        _OnDialog(Of KeyBoardForm)(Sub(keyboard)
                                       _All(Of TextBox)(keyboard).Single(Function(t) t.Enabled).Text = "Other"
                                       _Find(Of Button)("btnOK", keyboard).PerformClick()
                                   End Sub)
        _OnDialog(Of FileExplorerForm)(
            Sub(explorer)
                ' Selects the first file, renames it, then cancels the explorer so nothing is
                ' appended.
                _All(Of ListView)(explorer).Single().Items.Cast(Of ListViewItem)().First(Function(i) CStr(i.Tag) = _files(0)).Selected = True
                _All(Of Button)(explorer).Single(Function(b) b.Text = LanguageI18N.I18N_Rename).PerformClick()
                _All(Of Button)(explorer).Single(Function(b) b.Text = LanguageI18N.I18N_Cancel).PerformClick()
            End Sub)
        _Find(Of Button)("AppendFilesButton").PerformClick()

        ' The rename changes the name's middle part on disk, Recipe becoming Other.
        Assert.True(File.Exists(_files(0).Replace(".Recipe.", ".Other.")))
    End Sub

    ' Cancel on a file that cannot be read keeps the cycles loaded before it listed; the picker then opens again.
    <Fact>
    Public Sub CancelOnAnUnreadableFileKeepsTheLoadedCyclesListed()
        ' Named like a capture of cycle 9 but not JSON, so loading it raises a message box.
        Dim bad = Path.Combine(_folder, "Mon 14-12-2026 10-09-00.Recipe.9.json")
        File.WriteAllText(bad, "not json")
        _Pick("SelectFilesButton", _files(0))
        ' Cancel on the message box reopens the picker. The answer that closes the reopened
        ' explorer is therefore registered from inside the box's answer, once the box is up.
        _OnDialog(Of UI.MessageBox)(Sub(box)
                                        _OnDialog(Of FileExplorerForm)(Sub(explorer) explorer.Close())
                                        box.DialogResult = DialogResult.Cancel
                                    End Sub)
        _Pick("AppendFilesButton", bad)

        Assert.Equal({"1"}, _ListItems.Select(Function(i) i.Split(" "c)(0)))
    End Sub

    <Fact>
    Public Sub ACycleIsHiddenAndRemoved()
        _Pick("SelectFilesButton", _files)
        Dim list = _Find(Of ListBox)("FilesList")

        list.SelectedIndex = 0
        _Find(Of Button)("ToggleVisibilityButton").PerformClick()
        ' Toggling visibility marks the cycle with a trailing * and disables its series.
        Assert.EndsWith("*", _ListItems(0).Split(" "c)(0))
        Assert.False(_Series(_Graph.Plots.First()).Enabled)

        list.SelectedIndex = 1
        ' Removing the second cycle takes its two plots away, so two remain.
        _Find(Of Button)("ClearButton").PerformClick()
        Assert.Equal(1, _ListItems.Length)
        Assert.Equal(2, _Graph.Plots.Count)
    End Sub

    ' Removing a cycle while zone 2 is shown plots zone 1, which the rebuilt nav bar shows.
    <Fact>
    Public Sub RemovingACyclePlotsTheZoneTheNavBarShows()
        _Pick("SelectFilesButton", _files)
        Dim navBar = _Find(Of NavigationBar)("PinNavBar")
        navBar.SelectionIndex = 1

        _Find(Of ListBox)("FilesList").SelectedIndex = 0
        _Find(Of Button)("ClearButton").PerformClick()
        ' The nav bar is rebuilt at index 0, which is zone 1. The last plot is then cycle 2's zone
        ' 1 trace: 0, 3, 3.
        Assert.Equal(0, navBar.SelectionIndex)
        Assert.Equal({0.0, 3.0, 3.0}, _Series(_Graph.Plots.Last()).Points.Select(Function(p) p.YValues(0)))
    End Sub

    ' With automatic scales the time axis needs no values: a capture whose traces hold none spans
    ' its samples' time, and removing the last cycle leaves an empty plot.
    <Fact>
    Public Sub TheTimeScaleNeedsNoValues()
        Dim empty As New PlottingCapture With {.SampleRate = 0.001, .NumberOfSamples = 3}
        empty.Zones.Add(New PlottingZone(1, 1, ""))
        empty.Zone(1).Plots.Add(New PlottingTrace("Position", 0.001, 1, 1, ""))
        ' Three samples × 0.001 s make 0.003 s; the expected 0.0033 is that span plus a tenth.
        Assert.Equal(0.0033, PlotHelpers.GetTimeScale({empty}), 6)

        Dim settings = Locator.Current.GetService(Of ISettingsSvc)()
        ' Automatic scales write the scales they compute into the settings, which the later tests read.
        Dim scales = {"ScaleTimeMaximum"}.Concat(From n In {"PositionCustom", "Velocity", "FollowingError", "ScrewPosition", "Pressure"}, m In {"Minimum", "Maximum"}
                                                 Select $"Scale{n}{m}").ToDictionary(Function(k) k, Function(k) settings(k))
        ' scales holds ScaleTimeMaximum plus a minimum and maximum for each of five kinds, eleven
        ' keys in all. They are restored together with AutoScale in Finally.
        settings("AutoScale") = True
        Try
            _Pick("SelectFilesButton", _files)
            ' The loop runs once per item of the snapshot array and each time removes the first
            ' cycle.
            For Each item In _ListItems
                _Find(Of ListBox)("FilesList").SelectedIndex = 0
                _Find(Of Button)("ClearButton").PerformClick()
            Next
            Assert.Empty(_ListItems)
            Assert.Empty(_Graph.Plots)
        Finally
            settings("AutoScale") = False
            For Each scale In scales
                settings(scale.Key) = scale.Value
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ZoomCarriesOverToAnotherZoneUntilReset()
        _Pick("SelectFilesButton", _files)

        ' Zoom stays on when the shown zone changes, and only Reset turns it off.
        _Find(Of Button)("ZoomButton").PerformClick()
        _Find(Of NavigationBar)("PinNavBar").SelectionIndex = 1
        Assert.True(_Graph.Zoomable)

        _Find(Of Button)("ResetButton").PerformClick()
        Assert.False(_Graph.Zoomable)
    End Sub

    <Fact>
    Public Sub PlotOptionsAreSavedAndReloaded()
        Dim settings = Locator.Current.GetService(Of ISettingsSvc)()
        ' Flipping the stored value makes the save a real change, whatever the value was before.
        Dim velocity = Not CBool(settings("DisplayVelocity"))

        settings("DisplayVelocity") = velocity
        settings.Save()
        settings.Reload()

        Assert.Equal(velocity, settings("DisplayVelocity"))
        ' The trace file date format keeps its default.
        Assert.Equal("ddd dd-MM-yyyy HH-mm-ss", settings("TraceFileDateFormat"))
    End Sub

    <Fact>
    Public Sub TheLanguageButtonOpensTheLanguageChoice()
        ' Opened with DisplayLanguageOption set, the options form offers the language button.
        Dim options As New PlotOptionsForm(Nothing, Nothing) With {.DisplayLanguageOption = True}
        options.Show()
        Dim texts As New List(Of String) ' Apply's text before and after
        Language.ActiveLanguage = LangIndex.English
        _OnDialog(Of LanguageOptionsForm)(Sub(languageForm)
                                               ' German is chosen by the option button whose text
                                               ' is German's language name, and then Apply is
                                               ' pressed.
                                               _All(Of UI.OptionButton)(languageForm).First(Function(b) b.Text = LanguageObject.GetLanguageObject(LangIndex.German).Name).Checked = True
                                               Dim apply = _Find(Of Button)("ApplyButton", languageForm)
                                               texts.Add(apply.Text)
                                               apply.PerformClick()
                                               texts.Add(apply.Text)
                                           End Sub)
        Try
            _Find(Of Button)("LanguageButton", options).PerformClick()

            Assert.Equal(2, texts.Count)
            Assert.NotEqual(texts(0), texts(1)) ' the texts are German now
            Assert.Empty(Application.OpenForms.OfType(Of LanguageOptionsForm)())
            ' Applying stores German as an integer in the Language setting. Finally puts both the
            ' active language and the setting back to English.
            Assert.Equal(CInt(LangIndex.German), Locator.Current.GetService(Of ISettingsSvc)()("Language"))
        Finally
            Language.ActiveLanguage = LangIndex.English
            Locator.Current.GetService(Of ISettingsSvc)()("Language") = CInt(LangIndex.English)
        End Try
    End Sub

    <Fact>
    Public Sub TheReportHoldsOnePlotPerZone()
        _Pick("SelectFilesButton", _files)

        _Find(Of Button)("ReportButton").PerformClick()

        Dim viewer = Application.OpenForms.OfType(Of Form)().SelectMany(Function(f) _All(Of ReportViewer)(f)).Single()
        ' The number of pieces after splitting on "<img", minus one, is the number of images; two
        ' are expected, one per plotted zone.
        Assert.Equal(2, viewer.ReportContent.Split({"<img"}, StringSplitOptions.None).Length - 1)
    End Sub

    ' The report names the selected cycle's file: cycle 12's, though cycle 1 was loaded before it.
    <Fact>
    Public Sub TheReportNamesTheSelectedCyclesFile()
        Dim twelve = _WriteCapture(12, 2.0)
        _Pick("SelectFilesButton", _files(0))
        _Pick("AppendFilesButton", twelve)
        ' Index 1 is cycle 12, appended after cycle 1.
        _Find(Of ListBox)("FilesList").SelectedIndex = 1

        _Find(Of Button)("ReportButton").PerformClick()

        Dim viewer = Application.OpenForms.OfType(Of Form)().SelectMany(Function(f) _All(Of ReportViewer)(f)).Single()
        Assert.Contains(Path.GetFileName(twelve), viewer.ReportContent)
    End Sub

    ' The filter panel opened with the by-date filter stored lets its dates be entered.
    <Fact>
    Public Sub TheDateFilterOpensWithItsDatesToEnter()
        Dim settings = Locator.Current.GetService(Of ISettingsSvc)()
        Dim stored = settings("FilterBySelection")
        ' FilterBySelection is saved and set to ByDate. Finally restores it, after the panel is
        ' taken down with KillMe.
        settings("FilterBySelection") = CInt(FileOpenFilter.ByDate)
        Dim panel As New FileOpenFilterSettings With {.DisplayCycleFilter = True}
        Dim host As New Form
        host.Controls.Add(panel)
        Try
            host.Show()
            Assert.True(_Find(Of Control)("FilterByDateFrom", panel).Enabled)
            Assert.True(_Find(Of Control)("FilterByDateTo", panel).Enabled)
        Finally
            panel.KillMe()
            settings("FilterBySelection") = stored
        End Try
    End Sub

    <Fact>
    Public Sub TheTraceMasterMergesTheCapturesAndIsLoaded()
        _Pick("SelectFilesButton", _files)
        ' The confirmation box is answered OK, and the options dialog gets the file name "master"
        ' before Done is pressed.
        _OnDialog(Of UI.MessageBox)(Sub(box) box.DialogResult = DialogResult.OK)
        _OnDialog(Of TraceMasterOptionsForm)(Sub(options)
                                                  _Find(Of Label)("TraceMasterFileNameLabel", options).Text = "master"
                                                  _Find(Of Button)("DoneButton", options).PerformClick()
                                              End Sub)

        _Find(Of Button)("TraceMasterButton").PerformClick()

        ' The master is listed as cycle 0, after the two loaded cycles.
        Assert.Equal({"1", "2", "0"}, _ListItems.Select(Function(i) i.Split(" "c)(0)))
        Dim master = PlotFileParser.ReadFile(Directory.GetFiles(Path.Combine(_folder, "User", "TraceMaster")).Single())
        ' Zone 1 of cycle 1 (0, 1, 1) and of cycle 2 (0, 3, 3) average to 0, 2, 2. The file is
        ' written under the Traces folder in User\TraceMaster.
        Assert.Equal({0.0, 2.0, 2.0}, master(1)("Position (1)").Values)
    End Sub
End Class
