''' <summary>
''' A user control that shows the contents of an IRecipeFileSystem in a table with a navigation bar
''' (back button, new-directory button, breadcrumb text), and re-raises the table's and navigation
''' bar's drag, drop and click events with itself as sender. Setting FileSystem runs
''' _ChangeFileSystem, which enables or disables the control, resets the columns and sort comparer,
''' then calls _RefreshFileList. The file system's ContentsChanged event and language changes also
''' lead to _RefreshFileList. That method updates the navigation state on the UI thread, then loads
''' rows through _RefreshRecipesWorker, which calls GetItems and LoadTable on the UI thread. While
''' IgnoreContentsChanged is True no refresh happens, and setting it back to False triggers one.
''' </summary>
Public Class RecipeManagementFileList

    Public Event ItemDragDrop As System.EventHandler(Of UI.ScrollableTableV2.ItemDragEventArgs)
    Public Event TableDragDrop As System.EventHandler(Of DragEventArgs)
    Public Event TableDragValid As System.EventHandler(Of DragEventArgs)
    Private _ignoreContentsChanged As Boolean = False

    ''' <summary>
    ''' Pairs a list with one of its items for a drag; a Nothing item stands for the list's current
    ''' directory, so it counts as a directory and takes its name from CurrentDirectoryName.
    ''' </summary>
    Public Class DragData
        Public ReadOnly FileList As RecipeManagementFileList
        Public ReadOnly Item As IRecipeFileListItem

        Public ReadOnly Property FileSystem() As IRecipeFileSystem
            Get
                Return FileList.FileSystem
            End Get
        End Property

        Public ReadOnly Property IsDirectory() As Boolean
            Get
                Return Item Is Nothing OrElse Item.IsDirectory
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                If Item IsNot Nothing Then
                    Return Item.Name
                Else
                    Return FileSystem.CurrentDirectoryName
                End If
            End Get
        End Property

        Public Sub New(ByVal ownerList As RecipeManagementFileList, ByVal listItem As IRecipeFileListItem)
            Me.FileList = ownerList
            Me.Item = listItem
        End Sub

    End Class

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property FileSystem() As IRecipeFileSystem
        Get
            Return _fileSystem
        End Get
        Set
            ' Compared by reference, so assigning the same instance again does not reset the
            ' table; assigning Nothing still runs _ChangeFileSystem, which disables the control.
            If Me._fileSystem IsNot Value Then
                Me._fileSystem = Value
                Me._ChangeFileSystem()
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property IgnoreContentsChanged As Boolean
        Get
            Return _ignoreContentsChanged
        End Get
        Set(value As Boolean)
            _ignoreContentsChanged = value
            ' Only clearing the flag refreshes, and only when enabled with a file system; setting
            ' it True leaves the rows already shown in place.
            If value = False AndAlso Me.Enabled AndAlso Me.FileSystem IsNot Nothing Then
                Me._RefreshFileList()
            End If
        End Set
    End Property

    Public ReadOnly Property Items As IRecipeFileListItem()
        Get
            Dim tableItems As Core.UI.ScrollableTableV2.ITableItem() = Me.FileTable.Items
            ' An empty table gives result(-1), a zero-length array; each cast assumes the table
            ' holds only items that came from FileSystem.GetItems.
            Dim result(tableItems.Length - 1) As IRecipeFileListItem
            For i As Integer = 0 To tableItems.Length - 1
                result(i) = DirectCast(tableItems(i), IRecipeFileListItem)
            Next
            Return result
        End Get

    End Property

    ''' <summary>
    ''' WithEvents lets the Handles clause on _RefreshFileList follow whichever file system is
    ''' assigned, dropping ContentsChanged from the old one.
    ''' </summary>
    Private WithEvents _fileSystem As IRecipeFileSystem
    Private WithEvents _navigationDragManager As Core.UI.DragManager

    Public Event ItemAllowDrop As System.EventHandler(Of UI.ScrollableTableV2.ItemAllowDropEventArgs)

    Public Event ItemDoubleClick As System.EventHandler(Of UI.ScrollableTableV2.ItemEventArgs)

    Public Event ItemDragValid As System.EventHandler(Of UI.ScrollableTableV2.ItemDragEventArgs)

    Public Event ItemGiveFeedback As System.EventHandler(Of UI.ScrollableTableV2.ItemGiveFeedbackEventArgs)

    Public Event ItemStartDrag As System.EventHandler(Of UI.ScrollableTableV2.ItemEventArgs)

    Public Event NewDirectory As System.EventHandler

    Public Event TableDragEnter As System.EventHandler(Of DragEventArgs)

    Public Event TableDragOver As System.EventHandler(Of DragEventArgs)

    Public Event TableGiveFeedback As System.EventHandler(Of GiveFeedbackEventArgs)

    Public Event TableStartDrag As System.EventHandler

    ''' <summary>
    ''' The handler runs _ChangeFileSystem, which already refreshes when the file system is
    ''' available, and then _I18NUpdate, so one language change can refresh the list twice.
    ''' </summary>
    Private _languageChanged As Language.LanguageChangedEventHandler

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' In the designer no language handler, refresh or drag manager is set up.
        If Not Me.DesignMode Then
            Me.BreadCrumbs.Text = String.Empty
            _languageChanged = Sub()
                                   _ChangeFileSystem()
                                   _I18NUpdate()
                               End Sub
            AddHandler Language.LanguageChanged, _languageChanged
            _I18NUpdate()

            ' Makes the navigation panel a drag source; its StartDrag is reported as
            ' TableStartDrag.
            _navigationDragManager = New UI.DragManager(Me.tlpNavigation, True, Nothing)

        End If
    End Sub

    Private Sub _RefreshFileList() Handles _fileSystem.ContentsChanged
        ' ContentsChanged may come from another thread, so the call is reposted to the UI thread
        ' before any control is touched.
        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub()
                               Me._RefreshFileList()
                           End Sub)
        Else
            If Not (Me.IgnoreContentsChanged) Then
                Me.FileTable.AllowHeaderDrag = Me.FileSystem.AllowCurrentDirectoryDrag
                Me.FileTable.AllowHeaderDrop = Me.FileSystem.AllowCurrentDirectoryDrop
                Me.btnBack.AllowDrop = Me.FileSystem.AllowCurrentDirectoryDrop
                Me.btnNewDirectory.AllowDrop = Me.FileSystem.AllowCurrentDirectoryDrop
                Me.BreadCrumbs.AllowDrop = Me.FileSystem.AllowCurrentDirectoryDrop
                ' The bar is hidden only when the file system can neither navigate up nor create a
                ' directory; the breadcrumb text is then left unchanged.
                If Me.FileSystem.CanNavigateUp OrElse Me.FileSystem.CanCreateDirectory Then
                    Me.tlpNavigation.Visible = True
                    Me.btnBack.Visible = Me.FileSystem.CanNavigateUp
                    Me.btnNewDirectory.Visible = Me.FileSystem.CanCreateDirectory
                    Me.BreadCrumbs.Text = _GetBreadcrumbText()
                Else
                    Me.tlpNavigation.Visible = False
                End If
                ' The worker's first step sees InvokeRequired and posts back, so GetItems and
                ' LoadTable run on the UI thread after the current message finishes. Without a
                ' handle there is nothing to post back to: a list not shown yet is loaded at once,
                ' and a closed one (it still hears language changes) is left as it is.
                If Not Me.IsHandleCreated Then
                    If Not Me.IsDisposed Then Me._RefreshRecipesWorker()
                Else
                    Task.Run(Sub()
                                 Me._RefreshRecipesWorker()
                             End Sub)
                End If
            End If
        End If
    End Sub

    Private Sub _I18NUpdate()
        If Me.Enabled AndAlso FileSystem IsNot Nothing Then
            Me._RefreshFileList()
        End If
    End Sub

    Private Sub _ChangeFileSystem()
        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub()
                               Me._ChangeFileSystem()
                           End Sub)
        Else

            ' With no file system, or one that is not available, columns and rows are emptied and
            ' no refresh is made.
            If Me.FileSystem Is Nothing OrElse Not Me.FileSystem.IsAvailable Then
                Me.Enabled = False
                Me.tlpNavigation.Visible = False
                Me.FileTable.ColumnDefinitions = {}
                Me.FileTable.Clear()
            Else
                Me.Enabled = True
                ' Rows are cleared before the columns are replaced, and the comparer is set before
                ' the refresh so the new rows sort through the file system.
                Me.FileTable.Clear()
                Me.FileTable.ColumnDefinitions = Me.FileSystem.ColumnDefinitions
                Me.FileTable.TableItemComparer = AddressOf Me._ItemComparer
                Me._RefreshFileList()
            End If
        End If

    End Sub

    Private Function _ItemComparer(a As Core.UI.ScrollableTableV2.ITableItem, b As Core.UI.ScrollableTableV2.ITableItem, criteria As Core.UI.ScrollableTableV2.ColumnSort()) As Integer
        ' Sorting rules come entirely from FileSystem.ItemComparer with the table's sort criteria.
        Return Me.FileSystem.ItemComparer(DirectCast(a, IRecipeFileListItem), DirectCast(b, IRecipeFileListItem), criteria)
    End Function

    Private Sub _RefreshRecipesWorker()
        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub()
                               Me._RefreshRecipesWorker()
                           End Sub)
        Else
            ' GetItems is read on the UI thread, and its result is copied into a new list before
            ' LoadTable.
            Dim files As New System.Collections.Generic.List(Of IRecipeFileListItem)(Me.FileSystem.GetItems())

            Me.FileTable.LoadTable(files)
        End If
    End Sub

    Private Function _GetBreadcrumbText() As String
        Dim crumbText As String = Me.FileSystem.CurrentDirectory
        Dim textSize As Size = TextRenderer.MeasureText(crumbText, Me.BreadCrumbs.Font)
        Dim pixels As Integer = textSize.Width
        'Make sure the breadcrumb text does not overlap the back and new directory buttons.
        Dim maxPixels As Integer = Me.BreadCrumbs.Width - 20
        If pixels > maxPixels Then
            While crumbText.Length > 0
                ' The estimate keeps the share of characters that fits by width, for example 40
                ' characters measuring 400 pixels with maxPixels 200 gives 40 - (8000 \ 400) = 20
                ' characters to drop from the front.
                Dim removeCharacters As Integer = crumbText.Length - ((crumbText.Length * maxPixels) \ pixels)
                ' When the integer estimate rounds to zero, one character is still removed so the
                ' loop always shortens the text and ends.
                If removeCharacters = 0 Then removeCharacters = 1
                crumbText = crumbText.Substring(removeCharacters)
                Dim testText As String = "..." & crumbText
                ' The width is measured with the "..." prefix, the same text that gets returned.
                textSize = TextRenderer.MeasureText(testText, Me.BreadCrumbs.Font)
                pixels = textSize.Width
                If pixels <= maxPixels Then
                    'There's less pixels in the ellipses version
                    Return testText
                End If
            End While
            'We got down to an empty string. Show at least the directory name
            Return Me.FileSystem.CurrentDirectory
        Else
            Return crumbText
        End If
    End Function

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' The list is not refreshed directly here; the table changes only when a later refresh
        ' runs.
        Me.FileSystem.NavigateUp()
    End Sub

    Private Sub btnNewDirectory_Click(sender As Object, e As EventArgs) Handles btnNewDirectory.Click
        ' Only the event is raised; creating the directory is left to the event's handlers.
        RaiseEvent NewDirectory(Me, EventArgs.Empty)
    End Sub

    Private Sub FileTable_DragDrop(sender As Object, e As DragEventArgs) Handles FileTable.DragDrop
        RaiseEvent TableDragDrop(Me, e)
    End Sub

    ''' <summary>
    ''' A valid drag over the table and DragEnter or DragOver on any navigation control all become
    ''' one TableDragValid event, with this control as sender instead of the control under the
    ''' cursor.
    ''' </summary>
    Private Sub FileTable_TableDragVaild(sender As Object, e As DragEventArgs) Handles FileTable.TableDragValid,
        tlpNavigation.DragEnter, btnBack.DragEnter, btnNewDirectory.DragEnter, BreadCrumbs.DragEnter,
        tlpNavigation.DragOver, btnBack.DragOver, btnNewDirectory.DragOver, BreadCrumbs.DragOver
        RaiseEvent TableDragValid(Me, e)
    End Sub

    Private Sub FileTable_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles FileTable.GiveFeedback
        ' The table's feedback goes through OnGiveFeedback, so it surfaces as this control's own
        ' GiveFeedback event rather than TableGiveFeedback.
        Me.OnGiveFeedback(e)
    End Sub

    Private Sub FileTable_ItemAllowDrop(sender As Object, e As UI.ScrollableTableV2.ItemAllowDropEventArgs) Handles FileTable.ItemAllowDrop
        RaiseEvent ItemAllowDrop(Me, e)
    End Sub

    Private Sub FileTable_ItemDoubleClick(sender As Object, e As UI.ScrollableTableV2.ItemEventArgs) Handles FileTable.ItemDoubleClick
        RaiseEvent ItemDoubleClick(Me, e)
    End Sub

    Private Sub FileTable_ItemDragDrop(sender As Object, e As UI.ScrollableTableV2.ItemDragEventArgs) Handles FileTable.ItemDragDrop
        RaiseEvent ItemDragDrop(Me, e)
    End Sub

    Private Sub FileTable_ItemDragEnter(sender As Object, e As UI.ScrollableTableV2.ItemDragEventArgs) Handles FileTable.ItemDragValid
        ' The table's ItemDragValid is forwarded under the same name despite the handler's name.
        RaiseEvent ItemDragValid(Me, e)
    End Sub

    Private Sub FileTable_ItemGiveFeedback(sender As Object, e As UI.ScrollableTableV2.ItemGiveFeedbackEventArgs) Handles FileTable.ItemGiveFeedback
        RaiseEvent ItemGiveFeedback(Me, e)
    End Sub

    Private Sub FileTable_ItemStartDrag(sender As Object, e As UI.ScrollableTableV2.ItemEventArgs) Handles FileTable.ItemStartDrag
        RaiseEvent ItemStartDrag(Me, e)
    End Sub

    Private Sub FileTable_StartDrag(sender As Object, e As EventArgs) Handles FileTable.TableStartDrag, _navigationDragManager.StartDrag
        ' A drag started from the table header and one started from the navigation panel are
        ' reported as the same TableStartDrag event.
        RaiseEvent TableStartDrag(Me, e)
    End Sub
End Class
