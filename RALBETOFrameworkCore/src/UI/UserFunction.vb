' Loads a user-menu XML file once, on first use of the module, and turns each User element under
' the root into a User that holds its MainMenu elements as Menu objects, each with Tab objects
' nested beneath. Users are keyed by their Name attribute and menus by their ID attribute. GetMenu
' rebuilds the whole tree from the loaded document, copies the requested menu keeping only tabs
' whose Restrictions match the caller's list, prunes non-matching child tabs, then rebuilds again.
' UseNewRecipeManager is read on every UIElement access, so changing it also affects tabs already
' built.
Imports System.IO
Imports System.Xml

Namespace UI
    ''' <summary>
    ''' This module manages access to User-Menu file.
    ''' </summary>
    Public Module UserFunction
        REM // USE THIS POINT TO SHOW NEW RECIPE MANAGEMENT
        Public UseNewRecipeManager As Boolean = False
        ''' <summary>
        ''' Kept after loading so ResetUsers can rebuild the user tree from it at any time without
        ''' rereading the file.
        ''' </summary>
        Private _xmlDocument As XmlDocument

        ''' <summary>
        ''' Keyed by the user's Name, not ID; a second User element with the same Name makes
        ''' Dictionary.Add throw ArgumentException.
        ''' </summary>
        Private _users As New Dictionary(Of String, User)

        Public Class User
            Private ReadOnly _id As String
            Private ReadOnly _name As String
            ''' <summary>
            ''' Keyed by the MainMenu ID attribute; two menus with the same ID make Add throw
            ''' ArgumentException.
            ''' </summary>
            Private ReadOnly _menus As New Dictionary(Of String, Menu)

            Public ReadOnly Property ID As String
                Get
                    Return _id
                End Get
            End Property

            Public ReadOnly Property Name As String
                Get
                    Return _name
                End Get
            End Property

            Public ReadOnly Property Menus As Menu()
                Get
                    ' Returns every menu of the user, with no restriction filtering.
                    Return _menus.Values.ToArray
                End Get
            End Property

            ''' <summary>
            ''' Only direct MainMenu element children become menus; text, comments and other
            ''' elements are skipped.
            ''' </summary>
            Friend Sub New(ByVal element As XmlElement)
                _id = GetAttribute(element, "ID")
                _name = GetAttribute(element, "Name")
                For Each xml_mainMenu As XmlNode In element.ChildNodes
                    If TypeOf xml_mainMenu Is XmlElement Then
                        Dim xmlMainMenu As XmlElement = DirectCast(xml_mainMenu, XmlElement)
                        If xmlMainMenu.Name = "MainMenu" Then
                            Dim newMenu As New Menu(xmlMainMenu)
                            _menus.Add(newMenu.ID, newMenu)
                        End If
                    End If
                Next
            End Sub

            ''' <summary>
            ''' Returns a new Menu whose top-level tabs are filtered by restrictions, or Nothing for
            ''' an unknown ID; the Tab objects in it are the same instances this user holds, not
            ''' copies.
            ''' </summary>
            Public Function GetMenu(ByVal menuID As String, ByVal restrictions() As String) As Menu
                If _menus.ContainsKey(menuID) Then
                    Return New Menu(Me._menus(menuID), restrictions)
                Else
                    Return Nothing
                End If
            End Function

            Public Overrides Function ToString() As String
                Return Me.Name
            End Function
        End Class

        Public Class Menu
            Public ReadOnly ID As String
            Public ReadOnly Name As String
            Public ReadOnly Tabs() As Tab

            ''' <summary>
            ''' Only direct Tab children become top-level tabs, kept in document order.
            ''' </summary>
            Friend Sub New(ByVal element As XmlElement)
                ID = GetAttribute(element, "ID")
                Name = GetAttribute(element, "Name")
                Dim tabList As New List(Of Tab)
                For Each xml_tab As XmlNode In element.ChildNodes
                    If TypeOf xml_tab Is XmlElement Then
                        Dim xml As XmlElement = DirectCast(xml_tab, XmlElement)
                        If xml.Name = "Tab" Then
                            tabList.Add(New Tab(xml))
                        End If
                    End If
                Next
                Me.Tabs = tabList.ToArray
            End Sub

            ''' <summary>
            ''' Keeps the source's tab instances that pass IsValidForRestrictions; child tabs are
            ''' not filtered here, which is why the module's GetMenu prunes them afterwards.
            ''' </summary>
            Friend Sub New(ByVal src As Menu, ByVal restrictions() As String)
                ID = src.ID
                Name = src.Name
                Dim tabList As New List(Of Tab)
                For Each srcTab As Tab In src.Tabs
                    If srcTab.IsValidForRestrictions(restrictions) Then tabList.Add(srcTab)
                Next
                Me.Tabs = tabList.ToArray
            End Sub

        End Class

        Public Class Tab
            Public ReadOnly Name As String
            Public ReadOnly IsDefault As Boolean
            ''' <summary>
            ''' Set only for child tabs; top-level tabs have Nothing.
            ''' </summary>
            Public ReadOnly Parent As Tab
            Public ReadOnly Children As List(Of Tab)
            Public ReadOnly Visible As Boolean = True
            Private _uiElement As String
            ''' <summary>
            ''' Tokens from the Restrictions attribute, split on commas with no trimming, so "A, B"
            ''' yields "A" and " B".
            ''' </summary>
            Private _restrictions As New List(Of String)

            ''' <summary>
            ''' When UseNewRecipeManager is True and the stored value is
            ''' "ucSetupRecipesManagement2", the getter returns "ucSetupRecipeManagement"; every
            ''' other value, and every value while the flag is False, comes back unchanged.
            ''' </summary>
            Public Property UIElement As String
                Get
                    REM // DUE TO LIMITED SPACE MANAGE ON XML FILE THIS CODE SWAP RECIPE UI CONTENT ON
                    If Not UseNewRecipeManager OrElse _uiElement <> "ucSetupRecipesManagement2" Then
                        Return _uiElement
                    Else
                        Return "ucSetupRecipeManagement"
                    End If
                End Get
                Private Set(ByVal value As String)
                    _uiElement = value
                End Set
            End Property

            Public ReadOnly Property HasChildren As Boolean
                Get
                    Return Me.Children IsNot Nothing AndAlso Me.Children.Count > 0
                End Get
            End Property

            ''' <summary>
            ''' Builds a top-level tab and its direct Tab children; children use the private
            ''' constructor, which reads no further nesting, so the tree is at most two levels deep.
            ''' </summary>
            Friend Sub New(ByVal element As XmlElement)
                Me.Name = GetAttribute(element, "Name")
                Me.UIElement = GetAttribute(element, "UIElement")
                Dim parsedVisible As Boolean
                ' A missing or unparsable Visible attribute leaves the tab visible; only a value
                ' Boolean.TryParse accepts, such as "false", hides it.
                Me.Visible = If(Boolean.TryParse(GetAttribute(element, "Visible"), parsedVisible), parsedVisible, True)
                Me.Parent = Nothing
                ' TryParse writes False on failure, so a missing or invalid Default attribute
                ' means not default.
                If Not Boolean.TryParse(GetAttribute(element, "Default"), Me.IsDefault) Then
                    Me.IsDefault = False
                End If
                Dim childList As New List(Of Tab)
                For Each xmlChild As XmlNode In element.ChildNodes
                    If xmlChild.NodeType = XmlNodeType.Element Then
                        Dim childElement As XmlElement = DirectCast(xmlChild, XmlElement)
                        If childElement.Name = "Tab" Then childList.Add(New Tab(childElement, Me))
                    End If
                Next
                Me.Children = childList
                GetRestrictions(element)
            End Sub

            Private Sub New(ByVal element As XmlElement, ByVal parentTab As Tab)
                Me.Name = GetAttribute(element, "Name")
                Me.UIElement = GetAttribute(element, "UIElement")
                Dim parsedVisible As Boolean
                Me.Visible = If(Boolean.TryParse(GetAttribute(element, "Visible"), parsedVisible), parsedVisible, True)
                Me.Parent = parentTab
                If Not Boolean.TryParse(GetAttribute(element, "Default"), Me.IsDefault) Then
                    Me.IsDefault = False
                End If
                ' Child tabs always get an empty list, so HasChildren is False for them.
                Me.Children = New List(Of Tab)
                GetRestrictions(element)
            End Sub

            Private Sub GetRestrictions(ByVal element As XmlElement)
                Dim text As String = GetAttribute(element, "Restrictions")
                ' An empty attribute leaves the list empty, which IsValidForRestrictions treats as
                ' unrestricted.
                If text.Length > 0 Then Me._restrictions.AddRange(text.Split(","c))
            End Sub

            ''' <summary>
            ''' True when the caller passes Nothing, when the tab has no restrictions, or when any
            ''' tab token matches an entry exactly and case-sensitively; tab "Admin,Service" passes
            ''' for {"Service"} and fails for {"Operator"}.
            ''' </summary>
            Friend Function IsValidForRestrictions(ByVal restrictions() As String) As Boolean
                If restrictions Is Nothing OrElse _restrictions.Count = 0 Then
                    Return True
                End If
                For Each r As String In _restrictions
                    If Array.IndexOf(Of String)(restrictions, r) <> -1 Then
                        Return True
                    End If
                Next
                Return False
            End Function
        End Class

        ''' <summary>
        ''' Inizialize data read from file
        ''' </summary>
        Sub New()
            ' Runs once, on first access to any member of the module; if the load fails, the error
            ' is shown and _users stays empty, and the empty document left behind makes later
            ' ResetUsers calls return early.
            Try
                ' Load xml document
                _xmlDocument = New XmlDocument()
                _xmlDocument.Load(Path.Combine(Application.StartupPath, "User", "Users", "UserFunction.xml"))
                ' Load users
                ResetUsers()
            Catch ex As Exception
                MessageBox.Show(LanguageI18N.I18N_ErrorReadingSetup & Environment.NewLine & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Discards and rebuilds every User, Menu and Tab object from the loaded document, so
        ''' pruning done on earlier objects does not carry over.
        ''' </summary>
        Private Sub ResetUsers()
            _users.Clear()
            If _xmlDocument.DocumentElement Is Nothing Then Return
            For Each child As XmlNode In _xmlDocument.DocumentElement.ChildNodes
                If TypeOf child Is XmlElement Then
                    Dim element As XmlElement = DirectCast(child, XmlElement)
                    If element.Name = "User" Then
                        Dim user As New User(element)
                        _users.Add(user.Name, user)
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Does not rebuild, so it returns the menus from the last ResetUsers with no restriction
        ''' filtering; an unknown name gives Nothing.
        ''' </summary>
        Public Function GetMenus(ByVal userName As String) As Menu()
            If _users.ContainsKey(userName) Then
                Return _users(userName).Menus
            Else
                Return Nothing
            End If
        End Function

        Public Function GetMenu(ByVal userName As String, ByVal menuID As String, ByVal restrictions() As String) As Menu
            ' Rebuilds first so filtering starts from the full tree rather than from objects
            ' pruned by an earlier call.
            ResetUsers()
            If _users.ContainsKey(userName) Then
                Dim result As Menu = _users(userName).GetMenu(menuID, restrictions)
                ' Remove all TAB not valid for restrictions
                If result IsNot Nothing Then
                    For Each mainTab In result.Tabs
                        ' Loops over a copy because removing from Children while enumerating it
                        ' would throw InvalidOperationException; with restrictions {"Admin"}, a
                        ' child tagged "Service" is removed and an untagged child stays.
                        For Each child In New List(Of Tab)(mainTab.Children)
                            If Not child.IsValidForRestrictions(restrictions) Then mainTab.Children.Remove(child)
                        Next
                    Next
                End If
                ' The Remove calls changed Children on Tab objects shared with the cached user;
                ' rebuilding gives the cache fresh, unpruned objects while the caller keeps the
                ' pruned result.
                ResetUsers()
                Return result
            Else
                Return Nothing
            End If
        End Function

        Public Function GetUserList() As User()
            Return _users.Values.ToArray
        End Function

        ''' <summary>
        ''' Absent attributes yield String.Empty, which the TryParse calls treat as a parse failure
        ''' and GetRestrictions as no restrictions.
        ''' </summary>
        Private Function GetAttribute(ByVal element As XmlElement, ByVal name As String) As String
            If Not element.HasAttribute(name) Then
                Return String.Empty
            Else
                Return element.GetAttribute(name)
            End If
        End Function

    End Module
End Namespace
