Imports System.IO
Imports RALBETO.Framework.Core
Imports Splat
Imports Xunit

''' <summary>The program's start, with a recipe of these tests made active as the connection makes one.</summary>
Public Class RecipeStart
    Implements IDisposable

    Public Const Recipe As String = "RecipeTests"
    Private ReadOnly _previous As Setup = Globals.gActiveSetup

    Public Sub New(start As SimulatorStart)
        Setup.SaveDefault(Recipe)
        Dim active As New Setup(Recipe)
        active.Recall(True)
        Globals.gActiveSetup = active
    End Sub

    ''' <summary>
    ''' The recipe active before these tests is committed and active again for the classes after them
    ''' (once homed the machine cycles: the commit's "molding in progress" box is answered until it is out of cycle).
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        AnswerMessages(Sub() Setup.RecallAndCommit(If(_previous?.Name, ConnectionMgr.Current.SetupName), True))
        Globals.gActiveSetup = _previous
    End Sub

    ''' <summary>Answers each of the program's message boxes with OK and keeps their texts.</summary>
    Public Shared Function AnswerMessages(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each box In Application.OpenForms.OfType(Of UI.MessageBox)().ToList()
                                           texts.Add(String.Join(" ", box.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                           box.DialogResult = DialogResult.OK
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return texts
    End Function
End Class

''' <summary>The main program's recipes tile for the setup user, and the camera picture, one test a job.</summary>
<Collection("Program")>
Public Class RecipeTests
    Implements IClassFixture(Of RecipeStart)

    Public Sub New(start As RecipeStart)
    End Sub

    Private Shared Function RecipeXml(name As String) As String
        Return File.ReadAllText(Path.Combine(Globals.sSoftwareSetupPath, name & ".xml"))
    End Function

    ''' <summary>The recipe file once the save that a commit sets off has written it.</summary>
    Private Shared Function SavedRecipeXml(pattern As String) As String
        Dim xml = String.Empty
        For i = 1 To 50
            xml = RecipeXml(Globals.gActiveSetup.Name)
            If Text.RegularExpressions.Regex.IsMatch(xml, pattern) Then Exit For
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        Next
        Return xml
    End Function

    ' The new-recipe step refuses an empty name and saves a recipe under a new one.
    <Fact>
    Public Sub NewRecipeRefusesAnEmptyNameAndSavesANamedOne()
        Dim page As New ucSetupRecipesNew With {.isWizard = True}
        Dim messages = RecipeStart.AnswerMessages(Sub() page.OnCreate(""))
        Assert.False(page.success)
        Assert.Single(messages)

        File.Delete(Path.Combine(Globals.sSoftwareSetupPath, "A17.xml"))
        Dim loaded = ConnectionMgr.Current.DeviceServer.ReadRecipeName()
        RecipeStart.AnswerMessages(Sub() page.OnCreate("A17"))
        Assert.Contains("<Setup ", RecipeXml("A17"))
        ' The other jobs' tests find the controller's recipe as they left it.
        ConnectionMgr.Current.DeviceServer.WriteRecipeName(loaded)
    End Sub

    ' A recipe copied to the stick's folder, renamed and deleted there, and copied back.
    <Fact>
    Public Sub RecipeGoesToTheStickAndBack()
        ' The stick is put in: its stand-in folder (App.config RemovableMediaFolder) now exists.
        Directory.CreateDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UsbStick"))
        Locator.CurrentMutable.RegisterConstant(New UsbDetect())
        Dim tablet As New obroRaRecipeFileSystem()
        Dim usb As New UsbRecipeFileSystem()
        Assert.True(usb.IsAvailable)
        usb.Save("A18", tablet.GetDocument(RecipeStart.Recipe))
        usb.Rename(usb.GetItems().Single(Function(i) i.Name = "A18"), "A18b")
        Assert.True(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UsbStick", "A18b.xml")))

        tablet.Save("A18b", usb.GetDocument("A18b"))
        usb.Delete(usb.GetItems().Single(Function(i) i.Name = "A18b"))
        Assert.DoesNotContain(usb.GetItems(), Function(i) i.Name = "A18b")
        Assert.Contains("<Setup ", RecipeXml("A18b"))

        ' The screen's list of the tablet's recipes shows each in a row of its own.
        Dim table As New UI.ScrollableTableV2 With {.Size = New Size(700, 600), .ColumnDefinitions = tablet.ColumnDefinitions}
        table.LoadTable(tablet.GetItems())
        Dim tops = table.Rows.Cast(Of Control)().Select(Function(row) row.Top).ToList()
        Assert.True(tops.Count > 1 AndAlso tops.Distinct().Count() = tops.Count)
    End Sub

    ' A folder on the stick whose name holds a dot is listed, and opened, under its whole name.
    <Fact>
    Public Sub StickFolderWithADotIsOpenedByItsWholeName()
        Dim folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UsbStick", "Mold.2")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "A19.xml"), "<Setup />")
        Locator.CurrentMutable.RegisterConstant(New UsbDetect())
        Try
            Dim usb As New UsbRecipeFileSystem()
            Dim item = usb.GetItems().Single(Function(i) i.IsDirectory AndAlso i.Name.StartsWith("Mold"))
            Assert.Equal("Mold.2", item.Name)
            Assert.Equal({"A19"}, usb.GetItems(item).Select(Function(i) i.Name))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    ' A folder deleted on the stick goes with its recipes; the same-named recipe beside it stays.
    <Fact>
    Public Sub StickFolderIsDeletedWithItsOwnRecipesOnly()
        Dim stick = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UsbStick")
        Directory.CreateDirectory(Path.Combine(stick, "Mold22"))
        File.WriteAllText(Path.Combine(stick, "A22.xml"), "<Setup />")
        File.WriteAllText(Path.Combine(stick, "Mold22", "A22.xml"), "<Setup />")
        Locator.CurrentMutable.RegisterConstant(New UsbDetect())
        Try
            Dim usb As New UsbRecipeFileSystem()
            usb.Delete(usb.GetItems().Single(Function(i) i.Name = "Mold22"))
            Assert.False(Directory.Exists(Path.Combine(stick, "Mold22")))
            Assert.True(File.Exists(Path.Combine(stick, "A22.xml")))
        Finally
            File.Delete(Path.Combine(stick, "A22.xml"))
        End Try
    End Sub

    ' The older manager's Active box dragged onto the stick's list saves the active recipe there, the
    ' drag made with the pointer of the tests' X display (xdotool), so the label gets its moves during the drag.
    <Fact>
    Public Sub ActiveBoxDroppedOnTheStickSavesTheActiveRecipe()
        Dim stick = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UsbStick")
        Directory.CreateDirectory(stick)
        Locator.CurrentMutable.RegisterConstant(New UsbDetect())
        Dim manager = SimulatedProgram.Show(New ucSetupRecipesManagement2())
        Dim saved = Path.Combine(stick, Globals.gActiveSetup.Name & ".xml")
        File.Delete(saved)
        Dim from = manager.Controls.Find("ActiveRecipe", True).Single(), onto = manager.Controls.Find("RecipesOnUsb", True).Single()
        Dim a = from.PointToScreen(New Point(20, 20)), b = onto.PointToScreen(New Point(onto.Width \ 2, onto.Height \ 2))
        ' The last click, off every drop target, ends a drag still running (a second one the moves started).
        Dim pointer = Process.Start("xdotool", $"mousemove {a.X} {a.Y} sleep 0.3 mousedown 1 sleep 0.3 mousemove {a.X + 30} {a.Y} sleep 0.3 mousemove {(a.X + b.X) \ 2} {(a.Y + b.Y) \ 2} sleep 0.3 mousemove {b.X} {b.Y} sleep 0.5 mouseup 1 sleep 1 mousemove {a.X - 150} {a.Y} click 1")
        Assert.True(SimulatedProgram.Until(Function() File.Exists(saved), 15))
        ' The last click comes a second after the drop: it must land here, not on a later test's screen.
        SimulatedProgram.Until(Function() pointer.HasExited, 15)
        SimulatedProgram.Close(manager)
    End Sub

    ' The Active box saved to the tablet writes the active recipe: under its name when no file there has
    ' it yet, and over another file of that name once the overwrite is confirmed.
    <Fact>
    Public Sub ActiveRecipeSavedToTheTabletWritesTheActiveRecipe()
        Dim manager = SimulatedProgram.Show(New ucSetupRecipesManagement2())
        Dim name = Globals.gActiveSetup.Name
        Dim save = Sub() GetType(ucSetupRecipesManagement2).GetMethod("SaveActiveRecipeToDisk", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                             .Invoke(manager, {name, Globals.sSoftwareSetupPath, False})
        File.Delete(Path.Combine(Globals.sSoftwareSetupPath, name & ".xml"))
        RecipeStart.AnswerMessages(save)
        Assert.Contains("<Setup ", RecipeXml(name))
        File.WriteAllText(Path.Combine(Globals.sSoftwareSetupPath, name & ".xml"), "<Setup />")
        RecipeStart.AnswerMessages(save)
        Assert.Contains("ControllerType=", RecipeXml(name))
        SimulatedProgram.Close(manager)
    End Sub

    ' A PID gain changed on a step of the sequence reaches the controller and the recipe.
    <Fact>
    Public Sub StepPidChangeReachesControllerAndRecipe()
        Dim steps = ucSetupRecipesDDSequenceStep.CreateSequenceSteps(Of ucSetupRecipesDDSequenceStep)(0, Nothing)
        Assert.NotEmpty(steps)
        Dim pid As New SensitivityData(steps(0).PidData)
        pid(0) = 4.5F
        steps(0).PidData = pid
        CommittableVarBase.Commit()

        Assert.Equal(4.5F, Globals.Controller._ss_P_Start(0, 0).UserValue)
        Assert.Matches(">4.5</_ss_P_Start>", SavedRecipeXml(">4.5</_ss_P_Start>"))
    End Sub

    ' An item dragged between two steps of the step editor's list is a new step there, and
    ' Apply takes the steps to the controller and the recipe.
    <Fact>
    Public Sub StepsDroppedInTheEditorReachControllerAndRecipe()
        Dim c = Globals.Controller
        ucSetupRecipesDDEditor.CurrentZone = 0
        Dim count = c._ss_num_steps(0).UserValue
        Using form As New Form With {.ClientSize = New Size(1920, 1000)}
            form.Controls.Add(New ucSetupRecipesDDEditor With {.Dock = DockStyle.Fill})
            form.Show()
            Dim zone = form.Controls.Find("Zone_1", True)(0)
            ' Before the closing last step: a close, then an open (a sequence that the editor validates).
            For Each item In {SSE.Item.FullyClosed, SSE.Item.FullyOpened}
                Dim lastStep = zone.Controls(zone.Controls.Count - 1)
                Dim at = zone.PointToScreen(New Point(lastStep.Left - 1, lastStep.Top + 5))
                GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                    .Invoke(zone, {New DragEventArgs(New DataObject(item), 0, at.X, at.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
            Next
            Assert.Equal(count + 2, zone.Controls.Count)
            Dim apply = DirectCast(form.Controls.Find("btApply", True)(0), Button)
            Assert.True(apply.Enabled)
            apply.PerformClick()
        End Using

        Assert.Equal(StepSequencer.MoveToType.MOVE_CLOSED, CType(c._ss_move_type(count - 1, 0).UserValue, StepSequencer.MoveToType))
        Assert.True(SimulatedProgram.Holds(c._ss_num_steps(0).PAddress, count + 2))
        Dim steps = $"PAddress=""{c._ss_num_steps(0).PAddress}"" Steps=""{count + 2}"""
        Assert.Contains(steps, SavedRecipeXml(steps))
    End Sub

    ' Select all on the step editor's copy picker picks the zones a click can pick: not a zone that is off.
    <Fact>
    Public Sub SelectAllLeavesOutAZoneThatIsOff()
        Dim enabled = Globals.Controller._enabled(2)
        enabled.PendingUserValue = False
        CommittableVarBase.Commit()
        Try
            ' Loaded without a window of its own, which would move the later tests' windows along.
            Dim picker As New ucPinSelector With {.AllowMultipleSelection = True, .SourcePin = 0}
            picker.CreateControl()
            SimulatedProgram.Part(Of Button)(picker, "btnSelectAll").PerformClick()
            Assert.Equal({1, 3}, picker.SelectedPins)
            picker.Dispose()
        Finally
            enabled.PendingUserValue = True
            CommittableVarBase.Commit()
        End Try
    End Sub

    ' The step sequencer's zone list, scrolled back and forth, listens once to the plots' Shared
    ' events, and no more once its tab is closed.
    <Fact>
    Public Sub StepSequencerListensOnceToThePlotEventsUntilClosed()
        Dim panel = SimulatedProgram.Show(New ucSetupRecipesSeqOverview)
        Dim overview = SimulatedProgram.Part(Of ucSetupRecipesDDOverviewContainer)(panel, "ucOverview")
        Dim events = {"DisplayPlotCommonCursorChanged", "PlotsResetInteraction", "PlotsInteractionChanged"}
        Dim listening = Function(name As String) SimulatedProgram.Handlers(GetType(PlotInspectHelpers), name).Count(Function(d) d.Target Is overview)
        Assert.True(SimulatedProgram.Until(Function() listening("PlotsResetInteraction") > 0))
        For Each zone In {Globals.giNumMotorsMinusOne, 0, Globals.giNumMotorsMinusOne, 0}
            overview.SelectedZone = CInt(zone)
            Application.DoEvents()
        Next
        Assert.All(events, Sub(name) Assert.Equal(1, listening(name)))
        SimulatedProgram.Close(panel)
        Assert.All(events, Sub(name) Assert.Equal(0, listening(name)))
    End Sub

    ' A nozzle placed on the mold map is saved with the recipe.
    <Fact>
    Public Sub NozzlePlacedOnTheMapIsSaved()
        Globals.gActiveSetup.MoldSetup(1).NozzleLocation = New Point(321, 654)
        Globals.MustSaveActiveRecipe()
        CommittableVarBase.Commit()

        Assert.Matches("321[\s\S]*654", SavedRecipeXml("321[\s\S]*654"))
    End Sub

    ' A picture picked from a file shows on the recipe's mold map, whose nozzles can be dragged,
    ' and resetting the pins puts every nozzle on the picture.
    <Fact>
    Public Sub PictureFromAFileShowsOnTheMapAndResetPinsLieOnIt()
        Dim file = Path.Combine(Globals.sMoldSetupPath, "A20.png")
        Using picture As New Bitmap(1200, 800), g = Graphics.FromImage(picture)
            g.Clear(Color.Red)
            picture.Save(file, Imaging.ImageFormat.Png)
        End Using
        ' The tab's screen, made by its name as the workspace makes it.
        Dim screen = SimulatedProgram.Show(DirectCast(Activator.CreateInstance(GetType(Setup).Assembly.GetType("obroRa.ucSetupRecipesMoldMap")), Control))
        Dim map = SimulatedProgram.Part(Of UI.MoldMap)(screen, "ucMoldMap")
        Assert.True(map.Draggable AndAlso map.AllowDrop)
        ' As the picture import does: the recipe's picture, then the map's.
        Globals.gActiveSetup.MoldImage.PendingUserValue = file
        map.ImageFile = file
        Assert.Equal(Color.Red.ToArgb, DirectCast(map.Image, Bitmap).GetPixel(map.Width \ 2, map.Height \ 2).ToArgb)
        map.ResetNozzleLocations(True)
        Assert.All(map.Nozzles, Sub(n) Assert.True(map.ClientRectangle.Contains(n.Bounds)))
        CommittableVarBase.ResetPendingUserValues()
        SimulatedProgram.Close(screen)
    End Sub

    ' In simulator mode the mold manager's files lie on the simulator's stand-in.
    <Fact>
    Public Sub MoldManagerReadsItsSettingsAndRecipesOnTheSimulator()
        Assert.Equal("1", CK3FileSystem.ReadIniFile("synmoldmgr/synmoldmgr.ini").GetValue("General", "Mode"))
        Dim mold As New CK3RecipeFileSystem()
        mold.Save("A22", New obroRaRecipeFileSystem().GetDocument(RecipeStart.Recipe))
        Assert.Contains(mold.GetItems(), Function(i) i.Name = "A22")
    End Sub

    ' A recipe on the tablet renamed to its own name (the keyboard confirmed unchanged) stays.
    <Fact>
    Public Sub RecipeRenamedToItsOwnNameStays()
        Dim file = Path.Combine(Globals.sSoftwareSetupPath, "A24.xml")
        IO.File.WriteAllText(file, RecipeXml(RecipeStart.Recipe))
        Try
            Locator.Current.GetService(Of IRecipeSvc2)().UpdateRecipeNameOnDisk("A24", "A24")
            Assert.Contains("<Setup ", RecipeXml("A24"))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ' A mold manager tag holding "#" is written so that it reads back whole.
    <Fact>
    Public Sub MoldManagerTagWithAHashReadsBackWhole()
        Dim ini As New IniFile()
        ini.SetValue("Logix5000", "Tag", "Mold#2")
        Assert.Equal("Mold#2", New IniFile(ini.ToByteArray()).GetValue("Logix5000", "Tag"))
    End Sub

    ' The report screen's second report (the mold report, after the process report it opens
    ' with) names the recipe's nozzles, and the viewer writes it as HTML.
    <Fact>
    Public Sub MoldReportIsWrittenAsHtml()
        Globals.gSelectedRecipeContent = New MemoryStream(New obroRaRecipeFileSystem().GetDocument(RecipeStart.Recipe).Document.GetBytes())
        Dim report As ReportWriter
        Try
            MotorParameters.GenerateProcessReport(RecipeStart.Recipe)
            report = MoldReport.GenerateReport(RecipeStart.Recipe)
        Finally
            Globals.gSelectedRecipeContent = Nothing
        End Try
        Assert.Contains("<td>1</td>", report.Content)

        Dim viewer As New ReportViewer()
        viewer.LoadReport(MoldReport.ReportFileName, report.Content, "A23")
        Dim html = Path.Combine(Locator.Current.GetService(Of IAppEnv)().ReportsPath, MoldReport.ReportFileName & ".html")
        Assert.Contains(RecipeStart.Recipe, File.ReadAllText(html))
    End Sub

    ' With the camera setting on, the mold map's Take picture shows the camera's live frames;
    ' the picture taken (its crop the whole frame) becomes the recipe's mold picture on the map.
    <Fact>
    Public Sub CameraPictureBecomesTheMoldPicture()
        obroRa.My.MySettings.Default.CameraAvailable = True
        Dim screen = SimulatedProgram.Show(DirectCast(Activator.CreateInstance(GetType(Setup).Assembly.GetType("obroRa.ucSetupRecipesMoldMap")), Control))
        Dim take = SimulatedProgram.Part(Of Button)(screen, "btTakePicture")
        Assert.True(take.Visible)
        Dim firstFrame As Image = Nothing
        Dim frame As Bitmap = Nothing
        Dim waited = 0
        Using camera As New Timer With {.Interval = 100}
            AddHandler camera.Tick, Sub()
                                        Dim popup = Application.OpenForms.OfType(Of frmCamera).FirstOrDefault(Function(f) f.Visible)
                                        If popup Is Nothing OrElse frame IsNot Nothing Then Return
                                        Dim view = ControlsHelpers.GetChildren(popup).OfType(Of Camera).Single
                                        Dim live = SimulatedProgram.Part(Of PictureBox)(view, "pboxImage").Image
                                        If firstFrame Is Nothing Then firstFrame = live
                                        waited += 1
                                        If waited = 200 Then SimulatedProgram.Part(Of Button)(ControlsHelpers.GetChildren(popup).OfType(Of CameraPopup).Single, "btnCancel").PerformClick() ' no second frame in 20 s: the test fails, not hangs
                                        If live Is Nothing OrElse live Is firstFrame Then Return
                                        ' A second frame has come: take the picture, then OK.
                                        frame = New Bitmap(live)
                                        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(SimulatedProgram.Part(Of Control)(view, "btnSnapLeft"), {EventArgs.Empty})
                                        SimulatedProgram.Part(Of Button)(ControlsHelpers.GetChildren(popup).OfType(Of CameraPopup).Single, "btnOk").PerformClick()
                                    End Sub
            camera.Start()
            RecipeStart.AnswerMessages(Sub() take.PerformClick())
        End Using
        obroRa.My.MySettings.Default.CameraAvailable = False
        Assert.NotNull(frame)

        Dim saved = SimulatedProgram.Part(Of UI.MoldMap)(screen, "ucMoldMap").ImageFile
        Assert.Equal(Globals.sMoldSetupPath, Path.GetDirectoryName(saved))
        Assert.Equal(Path.GetFileName(saved), Globals.gActiveSetup.MoldImage.PendingUserValue)
        Using picture As New Bitmap(saved)
            Assert.Equal(New Size(1000, 1000), picture.Size)
            Assert.Equal(frame.GetPixel(frame.Width \ 2, frame.Height \ 2).ToArgb, picture.GetPixel(500, 500).ToArgb)
        End Using
        SimulatedProgram.Close(screen)
    End Sub
End Class
