Imports System.IO
Imports Xunit

''' <summary>
''' The menu file the program ships names, for every main menu, tab classes the workspace can
''' create (the program's own and the core library's error viewers).
''' </summary>
Public Class MenuFileTests

    <Fact>
    Public Sub MenuFile_TabsNameControlsOfTheProgram()
        Dim menuFile = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "User", "Users", "UserFunction.xml"))
        ' The workspace looks for tab classes in the program and in the core library.
        Dim types = {GetType(obroRa.frmWorkspace).Assembly, GetType(RALBETO.Framework.Core.UI.BaseWorkspaceForm).Assembly}.SelectMany(Function(a) a.GetTypes()).ToList()

        For Each menu In menuFile.Descendants("MainMenu")
            Assert.Contains(menu.Elements("Tab"), Function(t) CStr(t.Attribute("Default")) = "true")
            For Each tabElement In menu.Descendants("Tab")
                Dim name = CStr(tabElement.Attribute("UIElement"))
                Dim tabType = types.SingleOrDefault(Function(t) t.Name = name)
                Assert.True(tabType IsNot Nothing AndAlso GetType(Control).IsAssignableFrom(tabType), name)
                Assert.NotNull(tabType.GetConstructor(Type.EmptyTypes))
            Next
        Next
    End Sub
End Class

''' <summary>The menus on the program's workspace, on the simulated controller the start connects to.</summary>
<Collection("Program")>
Public Class MenuTabTests
    Implements IDisposable

    Public Sub New()
        SimulatedProgram.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SimulatedProgram.Stop()
    End Sub

    Private Shared ReadOnly _menuFile As XDocument = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "User", "Users", "UserFunction.xml"))

    ''' <summary>The workspace menus read the program's menu file (the program finds it beside its exe, the test host's is elsewhere).</summary>
    Shared Sub New()
        Dim document As New System.Xml.XmlDocument()
        document.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "User", "Users", "UserFunction.xml"))
        GetType(RALBETO.Framework.Core.UI.UserFunction).GetField("_xmlDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, document)
        ' The workspace finds tab classes in the program (the entry assembly, which a test host's domain has not).
        Dim lookup = CType(GetType(RALBETO.Framework.Core.UI.BaseWorkspaceForm).GetField("_ucLookup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), IDictionary)
        For Each tabType In GetType(obroRa.frmWorkspace).Assembly.GetTypes().Where(Function(t) GetType(Control).IsAssignableFrom(t) AndAlso _menuFile.Descendants("Tab").Any(Function(e) CStr(e.Attribute("UIElement")) = t.Name))
            lookup(tabType.Name) = tabType
        Next
    End Sub

    ''' <summary>The workspace for one user, with every capability the menu file asks for present.</summary>
    Private Class EveryTabWorkspace
        Inherits obroRa.frmWorkspace
        Public User As String
        Protected Overrides Function GetRestrictions() As String()
            Return _menuFile.Descendants("Tab").Where(Function(t) t.Attribute("Restrictions") IsNot Nothing).SelectMany(Function(t) CStr(t.Attribute("Restrictions")).Split(","c)).ToArray()
        End Function
        Protected Overrides Function GetUserName() As String
            Return User
        End Function
    End Class

    ' Every tab of every menu lies on the tab bar (a tab that wraps goes under the workspace),
    ' on the screen the program is laid out for.
    <Fact>
    Public Sub EveryTabOfEveryMenuLiesOnTheTabBar()
        Dim folder = RALBETO.Framework.Core.Language.LanguagePath
        RALBETO.Framework.Core.Language.LanguagePath = AppDomain.CurrentDomain.BaseDirectory
        Try
            For Each user In _menuFile.Root.Elements("User")
                Using workspace As New EveryTabWorkspace With {.User = CStr(user.Attribute("Name")), .StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(0, 0, 1920, 1080)}
                    workspace.SetFormType(CStr(user.Element("MainMenu").Attribute("ID")))
                    workspace.Show()
                    ' The header's clock shows the date once it has ticked, which narrows the bar.
                    SimulatedProgram.Until(Function() False, 2)
                    For Each menu In user.Elements("MainMenu")
                        workspace.SetFormType(CStr(menu.Attribute("ID")))
                        Application.DoEvents()
                        Dim tabs = RALBETO.Framework.Core.ControlsHelpers.GetChildren(workspace).OfType(Of RALBETO.Framework.Core.UI.TabButton).Where(Function(t) TypeOf t IsNot RALBETO.Framework.Core.UI.MenuButton).ToList()
                        Assert.Equal(menu.Elements("Tab").Count, tabs.Count)
                        Assert.All(tabs, Sub(t) Assert.True(t.Top = tabs(0).Top AndAlso t.Right <= t.Parent.ClientSize.Width, $"{menu.Attribute("ID")}: {t.Text} {t.Bounds} on {t.Parent.ClientSize}"))
                    Next
                    workspace.Close()
                End Using
            Next
        Finally
            RALBETO.Framework.Core.Language.LanguagePath = folder
        End Try
    End Sub

    ' A workspace that was closed is no longer held and called by the language's Shared event.
    <Fact>
    Public Sub AClosedWorkspaceLeavesTheLanguageEvent()
        Dim workspace As New EveryTabWorkspace With {.User = "Setup User", .StartPosition = FormStartPosition.Manual}
        workspace.SetFormType("systemSettings")
        workspace.Show()
        workspace.Close()
        Assert.DoesNotContain(SimulatedProgram.Handlers(GetType(RALBETO.Framework.Core.Language), "LanguageChanged"), Function(d) d.Target Is workspace)
    End Sub

    ' On the dynamic-feed controller (its type's name is the workspace's first restriction)
    ' the automatic-mode menu holds the interface-signal monitors beside the IMM signals, and each
    ' shows the controller's values of its signals.
    <Fact>
    Public Sub InterfaceSignalMonitorsAreTabsOfTheDynamicFeedController()
        Dim menu = RALBETO.Framework.Core.UI.UserFunction.GetMenu("Production User", "automaticMode", {PMAC_Commands.ControllerType.hGateDF.ToString})
        Dim monitors = menu.Tabs.Single(Function(t) t.UIElement = "ucProductionRunModeIo").Children.Where(Function(t) t.UIElement.StartsWith("ucInterfaceSignals")).ToList()
        Dim otherType = RALBETO.Framework.Core.UI.UserFunction.GetMenu("Production User", "automaticMode", {PMAC_Commands.ControllerType.hGate.ToString})
        Assert.Empty(otherType.Tabs.Single(Function(t) t.UIElement = "ucProductionRunModeIo").Children.Where(Function(t) t.UIElement.StartsWith("ucInterfaceSignals")))

        Dim server = ConnectionMgr.Current.DeviceServer
        Dim reads As New Dictionary(Of String, Func(Of Double()))() From {
            {"ucInterfaceSignalsPosition", Function() server.GetPosition(Enumerable.Range(1, Globals._max_xai))},
            {"ucInterfaceSignalsPressure", Function() server.GetPressure(Enumerable.Range(1, Globals._max_xai))},
            {"ucInterfaceSignalsValveCommand", Function() server.GetOutputCommand(Enumerable.Range(1, Globals._max_xai))}}
        Assert.Equal(reads.Keys, monitors.Select(Function(t) t.UIElement))
        For Each monitor In monitors
            Dim panel = SimulatedProgram.Show(CType(Activator.CreateInstance(GetType(obroRa.frmWorkspace).Assembly.GetType("obroRa." & monitor.UIElement)), Control))
            Dim rows = RALBETO.Framework.Core.ControlsHelpers.GetChildren(panel).OfType(Of CardRow).Where(Function(r) TypeOf r.Parent Is FlowLayoutPanel).Select(Function(r) r.Info).ToList()
            Assert.NotEmpty(rows)
            ' Each row shows its signal's count, and the count over 1500 as its value.
            Assert.True(SimulatedProgram.Until(Function() rows.Select(Function(r) r.Counts).SequenceEqual(reads(monitor.UIElement)().Take(rows.Count).Select(Function(c) CInt(c))) AndAlso rows.All(Function(r) Math.Abs(r.Measurement - r.Counts / 1500) < 0.0001)), monitor.UIElement)
            panel.FindForm.Close()
        Next
    End Sub
End Class
