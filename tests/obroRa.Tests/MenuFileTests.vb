Imports System.IO
Imports Xunit

''' <summary>
''' A1: the menu file the program ships names, for every main menu, tab classes the workspace can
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
