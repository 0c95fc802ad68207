' Implements a WinForms table control. A fixed header row sits above a scrolling viewport, and a
' flow panel inside that viewport stacks one TableRow per ITableItem. Column layout flows from
' ColumnDefinitions through _ResizeColumns into the header and every row, spreading spare width as
' margins, and each row's cell text comes from its item's Encode output. Sorting depends on three
' things: the public TableItemComparer, each header cell's current Sorting, and a column priority
' list that header clicks reorder. AddItem inserts by binary search and _SortTable reorders every
' row. Selection, drags, drops and double clicks on rows are raised again by the table as
' item-level events.
Imports System.ComponentModel

Namespace UI
<ToolboxItem(True)>
Public Class ScrollableTableV2
    Inherits Panel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Raised once for each row while it is being created; the handler's AllowDrop answer becomes
    ''' that row's AllowDrop and is not asked again later.
    ''' </summary>
    Public Event ItemAllowDrop As EventHandler(Of ItemAllowDropEventArgs)
    Public Event ItemDoubleClick As EventHandler(Of ItemEventArgs)
    Public Event ItemDragDrop As EventHandler(Of ItemDragEventArgs)
    Public Event ItemDragValid As EventHandler(Of ItemDragEventArgs)
    Public Event ItemGiveFeedback As EventHandler(Of ItemGiveFeedbackEventArgs)
    ''' <summary>
    ''' Raised by the ItemSelected setter after the selection has changed, whether it changed from a
    ''' click or from code.
    ''' </summary>
    Public Event ItemSelectedChanged As EventHandler
    Public Event ItemStartDrag As EventHandler(Of ItemEventArgs)
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event TableDragValid As EventHandler(Of DragEventArgs)
    Public Event TableStartDrag As EventHandler

    Private _allowHeaderDrag As Boolean = False
    Private _rowHeight As Integer = 120
    Private Const _DefaultHeaderHeight As Integer = 200
    Private _columnDefinitions As IColumnDefinition() = New IColumnDefinition() {}
    Private _tableRowSelected As TableRow = Nothing
    ''' <summary>
    ''' Compares two items under a list of ColumnSort criteria. While it is Nothing, AddItem appends
    ''' without ordering, _SortTable does nothing and header clicks are ignored.
    ''' </summary>
    Public TableItemComparer As ItemComparer = Nothing
    Private _replacementDragAndDropCursor As CustomDragCursor

    <Category("Scrollable Table")>
    <DefaultValue(False)>
    Public Property AllowHeaderDrag As Boolean
        Get
            Return _allowHeaderDrag
        End Get
        Set(ByVal value As Boolean)
            ' The drag manager is only replaced when the value actually changes, so setting the
            ' same value twice keeps the existing manager and its drag state.
            If _allowHeaderDrag = value Then
                Return
            End If
            _allowHeaderDrag = value
            If value Then
                ' This manager watches the empty viewport area and starts a drag only where
                ' _CheckIfMouseOverTableContent allows it, which is below the last row. Its
                ' StartDrag goes to _table_StartDrag together with the header's StartDrag.
                Me._emptyContentDragManager = New DragManager(Me._contentViewPort, False, AddressOf _CheckIfMouseOverTableContent)
            Else
                Me._emptyContentDragManager = Nothing
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(AllowHeaderDrag)))
        End Set
    End Property

    <Category("Scrollable Table")>
    <DefaultValue(False)>
    Public Property AllowHeaderDrop As Boolean
        Get
            Return Me._headerRow.AllowDrop
        End Get
        Set(ByVal value As Boolean)
            ' The getter reads only the header, but the setter keeps the header and viewport flags
            ' in step, so drops work over both the header and the empty content area.
            If Me._headerRow.AllowDrop = value Then
                Return
            End If
            Me._headerRow.AllowDrop = value
            Me._contentViewPort.AllowDrop = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(AllowHeaderDrop)))
        End Set
    End Property

    <Category("Scrollable Table")>
    <DefaultValue(120)>
    Public Property RowHeight As Integer
        Get
            Return Me._rowHeight
        End Get
        Set(ByVal value As Integer)
            If Me._rowHeight = value Then
                Return
            End If
            Me._rowHeight = value
            ' Each existing row is resized here; CommonRow.OnSizeChanged then stretches that row's
            ' cells to the new height. Rows created later take _rowHeight in _CreateNewTableRow.
            For Each row In Me.Rows
                CType(row, CommonRow).Height = Me._rowHeight
            Next
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(RowHeight)))
        End Set
    End Property

    <Category("Scrollable Table")>
    <DefaultValue(ScrollableTableV2._DefaultHeaderHeight)>
    Public Property HeaderHeight As Integer
        Get
            Return Me._headerRow.Height
        End Get
        Set(ByVal value As Integer)
            If Me._headerRow.Height = value Then
                Return
            End If
            Me._headerRow.Height = value
            ' The viewport's top edge and height are derived from HeaderHeight, so it must be laid
            ' out again after the header height changes.
            Me._ResizePanels()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(HeaderHeight)))
        End Set
    End Property

    <Category("Scrollable Table")>
    Public Property ColumnDefinitions As IColumnDefinition()
        Get
            Return _columnDefinitions
        End Get
        Set(ByVal value As IColumnDefinition())
            ' The comparison is by reference, so changing entries inside the same array and
            ' assigning it again does not relayout; a new array is needed.
            If _columnDefinitions Is value Then
                Return
            End If
            Me._UpdateColumnDefinitions(value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ColumnDefinitions)))
        End Set
    End Property

    <Category("Layout")>
    <DefaultValue(FlowDirection.TopDown)>
    Public Property Direction As FlowDirection
        Get
            Return Me._contentFlowPanel.FlowDirection
        End Get
        Set(ByVal value As FlowDirection)
            ' Horizontal flows are ignored and leave the current direction unchanged, so rows
            ' always stack in a single vertical column.
            Select Case value
                Case FlowDirection.RightToLeft, FlowDirection.LeftToRight
                Case Else
                    Me._contentFlowPanel.FlowDirection = value
                    Return
            End Select
        End Set
    End Property

    <Category("Scrollable Table")>
    Public Property HeaderFont As Font
        Get
            Return Me._headerRow.Font
        End Get
        Set(ByVal value As Font)
            ' No equality check is made here, so PropertyChanged is raised on every assignment,
            ' even when the font is the same.
            Me._headerRow.Font = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(HeaderFont)))
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ItemSelected As ITableItem
        Get
            If _tableRowSelected Is Nothing Then
                Return Nothing
            Else
                Return _tableRowSelected.Item
            End If
        End Get
        Set(ByVal value As ITableItem)
            ' Returning early when the value is already selected also stops the re-entry that
            ' happens when a row's Selected event calls back into this setter.
            If value Is ItemSelected Then Return
            If value Is Nothing Then
                If Me._tableRowSelected IsNot Nothing Then
                    Me._tableRowSelected.IsSelected = False
                End If
                Me._tableRowSelected = Nothing
            Else
                ' An item that has no row in the table raises ArgumentException, and the current
                ' selection is left as it was.
                Dim newRow As TableRow = Me._GetMatchingRow(value)
                If newRow Is Nothing Then
                    Throw New ArgumentException
                End If
                ' _tableRowSelected is assigned before IsSelected is set. The row's Selected event
                ' then re-enters this setter, sees the item already selected and returns, so
                ' ItemSelectedChanged is raised only once. Setting IsSelected also clears every
                ' other row through TableRow.
                Me._tableRowSelected = newRow
                newRow.IsSelected = True
            End If
            RaiseEvent ItemSelectedChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public ReadOnly Property Items As ITableItem()
        Get
            ' Items come back in display order, one for each child of the flow panel; every child
            ' is expected to be a TableRow.
            Dim output(Me._contentFlowPanel.Controls.Count - 1) As ITableItem
            For rowIdx As Integer = 0 To output.Length - 1
                Dim row As TableRow = Me._contentFlowPanel.Controls(rowIdx)
                output(rowIdx) = row.Item
            Next
            Return output
        End Get
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Rows As ControlCollection
        Get
            ' This is the flow panel's own collection, so rows added through it skip the sorted
            ' insertion that AddItem does.
            Return Me._contentFlowPanel.Controls
        End Get
    End Property

    Private WithEvents _headerRow As HeaderRow
    Private WithEvents _contentViewPort As Panel
    Private WithEvents _verticalScroller As VerticalScroller
    ''' <summary>
    ''' The flow panel grows and shrinks with its rows inside the fixed-size viewport; the
    ''' VerticalScroller attached to the viewport handles scrolling over it.
    ''' </summary>
    Private WithEvents _contentFlowPanel As FlowLayoutPanel
    Private WithEvents _emptyContentDragManager As DragManager

    Public Sub New()
        Me._headerRow = New HeaderRow(1, ScrollableTableV2._DefaultHeaderHeight)
        Me._headerRow.BackColor = Color.White
        Me._headerRow.BorderStyle = BorderStyle.FixedSingle
        Me._headerRow.Location = New Point(0, 0)
        Me._contentViewPort = New Panel
        Me._contentViewPort.BackColor = Color.White
        Me._contentViewPort.BorderStyle = BorderStyle.FixedSingle
        Me._contentFlowPanel = New FlowLayoutPanel
        Me._contentFlowPanel.AutoSize = True
        Me._contentFlowPanel.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me._contentFlowPanel.FlowDirection = FlowDirection.TopDown
        ' One column of rows: a wrapping panel (Mono sizes it by its current height) puts each row
        ' beside the one before, out of view.
        Me._contentFlowPanel.WrapContents = False
        Me._contentFlowPanel.Location = New Point(0, 0)
        ' Starting at the minimum size keeps the auto-sized panel at least one row tall and as
        ' wide as the table, using the values that _ResizePanels sets.
        Me._contentFlowPanel.Size = Me._contentFlowPanel.MinimumSize
        Me._ResizePanels()
        Me.Controls.Add(Me._headerRow)
        Me.Controls.Add(Me._contentViewPort)
        Me._contentViewPort.Controls.Add(Me._contentFlowPanel)
        ' The scroller is created only after the flow panel is inside the viewport, which is the
        ' control it is given.
        Me._verticalScroller = VerticalScroller.EnableScrolling(Me._contentViewPort)

        Dim isDesignMode = Me.DesignMode
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        ' The designer gets no language subscription, so column headers are not rewritten while
        ' the form is being designed.
        If Me.DesignMode Then Return

        If Me.Parent Is Nothing Then
            RemoveHandler Language.LanguageChanged, AddressOf _UpdateLanguage
            Return
        End If

        ' Removing the handler before adding it keeps exactly one subscription when the table is
        ' moved from one parent to another. Without this, the handler would run once more for
        ' every reparenting.
        RemoveHandler Language.LanguageChanged, AddressOf _UpdateLanguage
        AddHandler Language.LanguageChanged, AddressOf _UpdateLanguage
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' Panels are resized before the columns so that _ResizeColumns lays out the header against
        ' its new width.
        Me._ResizePanels()
        Me._ResizeColumns()
    End Sub

    ''' <summary>
    ''' Called after a bulk load. It sorts once, then resets the scroller if all the rows together
    ''' are shorter than the scroller, so a table that no longer overflows is not left scrolled.
    ''' </summary>
    Public Sub LoadCompleted()
        Me._SortTable()

        Dim totalHeight As Integer
        ' Aggregate without a seed throws on an empty sequence, which is why the no-rows case is
        ' handled on its own.
        If Me.Rows.Count = 0 Then
            totalHeight = 0
        Else
            totalHeight = Me.Rows.OfType(Of CommonRow).Select(Function(c) c.Height).Aggregate(Function(c, n) c + n)
        End If

        If totalHeight < Me._verticalScroller.Size.Height Then
            Me._verticalScroller.Reset()
        End If
    End Sub

    Public Function IsSelectedRowVisible() As Boolean
        If _tableRowSelected Is Nothing Then Return False
        ' y is the row's top edge relative to the viewport, because the flow panel's own offset
        ' inside the viewport is added.
        Dim y = _tableRowSelected.Location.Y + _contentFlowPanel.Location.Y
        Dim z = y + _tableRowSelected.Height
        ' A quarter of a row may stick out at either edge and still count as visible. For example,
        ' with a row height of 120 the margin is 30: a row from y 300 to 420 in a 400-high
        ' viewport passes because 420 ≤ 430.
        Dim rowMargin = _tableRowSelected.Height \ 4
        Return y >= (-rowMargin) And z <= (_contentViewPort.Height + rowMargin)
    End Function

    Public Sub Clear()
        ' The rows are copied to an array before the collection is cleared, so each one can still
        ' be disposed after it has been detached.
        Dim oldRows As TableRow() = Me.Rows.OfType(Of TableRow).ToArray()
        Me.Rows.Clear()
        Me._verticalScroller.Reset()
        ' Selection is cleared after the rows are removed; deselecting a row does not touch its
        ' parent, so the detached row can still be unselected.
        Me.ItemSelected = Nothing
        For Each oldRow In oldRows
            ' The font is read before Dispose. Only rows whose item has a Style own a font of
            ' their own, created in _CreateNewTableRow; the others share the table's Font, which
            ' must stay undisposed.
            Dim rowFont As Font = oldRow.Font
            oldRow.Dispose()
            If oldRow.Item IsNot Nothing AndAlso oldRow.Item.Style IsNot Nothing Then
                rowFont.Dispose()
            End If
        Next
    End Sub

    Public Sub AddItem(ByVal tableItem As ITableItem)
        Dim newRow As TableRow = Me._CreateItem(tableItem)
        ' With no rows, no comparer, no columns or no sorted column, the row is simply appended at
        ' the end.
        If Not Me._CanSort() Then
            Me.Rows.Add(newRow)
            Return
        End If

        ' Binary search over rows that are expected to be in order already. bot ends as the
        ' insertion index. For example, with keys 1,3,5 and a new key of 4: idx 1 gives 4>3 so
        ' bot=2, then idx 2 gives 4<5 so top=1, and the row goes to index 2.
        Dim sortColumns As ColumnSort() = Me._CreateSortCriteria
        Dim bot As Integer = 0
        Dim top As Integer = Me.Rows.Count - 1
        Dim idx As Integer
        Do While (bot <= top)
            idx = (bot + top) \ 2
            Dim order As Integer = Me.TableItemComparer(newRow.Item, CType(Me.Rows(idx), TableRow).Item, sortColumns)
            If order < 0 Then
                top = idx - 1
            ElseIf order = 0 Then
                ' On a tie the search stops at once, and the new row goes in front of the equal
                ' row that was found.
                bot = idx
                Exit Do
            Else
                bot = idx + 1
            End If
        Loop
        Me.Rows.Add(newRow)
        ' The row is added at the end first and then moved, because SetChildIndex only works on a
        ' control that is already in the collection.
        Me.Rows.SetChildIndex(newRow, bot)
    End Sub

    Public Sub LoadTable(ByVal tableItems As IEnumerable(Of ITableItem))
        If Me.InvokeRequired Then
            ' A call from a worker thread is queued to the UI thread and returns before the rows
            ' exist; tableItems is enumerated later, on the UI thread.
            Me.BeginInvoke(Sub() Me.LoadTable(tableItems))
        Else
            Me.Clear()
            For Each item In tableItems
                ' Rows are added unsorted here, and LoadCompleted sorts them once at the end
                ' instead of sorting for every insert.
                Me.Rows.Add(Me._CreateItem(item))
            Next
            Me.LoadCompleted()
        End If
    End Sub

    Public Sub RemoveItem(ByVal item As ITableItem)
        Me.RemoveItems({item})
    End Sub

    Public Sub RemoveItems(ByVal items As IEnumerable(Of ITableItem))
        Dim matchingRows As New List(Of Control)
        For Each item In items
            ' Only the first row holding each item is taken. Rows are collected first and removed
            ' afterwards, so Rows is not changed while it is being enumerated.
            For Each row As Control In Me.Rows
                If Not CType(row, TableRow).Item Is item Then
                    Continue For
                End If
                matchingRows.Add(row)
                Exit For
            Next
        Next
        For Each matchingRow In matchingRows
            ' A selected row that is being removed is deselected through ItemSelected first, so
            ' ItemSelectedChanged fires and no removed row stays selected.
            If matchingRow Is Me._tableRowSelected Then
                Me.ItemSelected = Nothing
            End If
            Me.Rows.Remove(matchingRow)
        Next
    End Sub

    Public Sub RepaintItem(ByVal item As ITableItem)
        ' Only the first row whose item is the same reference is repainted; an item that is not in
        ' the table is ignored.
        For Each row As TableRow In Me.Rows
            If row.Item Is item Then
                Me._RepaintRow(row)
                Return
            End If
        Next
    End Sub

    Private Function AllowItemDrop(ByVal tableItem As ITableItem) As Boolean
        ' AllowDrop starts False in the event args, so with no handlers attached a row rejects
        ' drops.
        Dim itemAllowDropEventArgs As New ItemAllowDropEventArgs(tableItem)
        RaiseEvent ItemAllowDrop(Me, itemAllowDropEventArgs)
        Return itemAllowDropEventArgs.AllowDrop
    End Function

    Private Sub _tableRow_ItemDragValid(ByVal sender As Object, ByVal e As DragEventArgs)
        RaiseEvent ItemDragValid(Me, New ItemDragEventArgs(DirectCast(sender, TableRow).Item, e))
    End Sub

    Private _sortColumns As New List(Of Integer)

    Private Sub _UpdateColumnDefinitions(ByVal definitions As IColumnDefinition())
        ' Sort priority goes back to the natural column order 0..n-1 with one entry per column,
        ' which _CreateSortCriteria relies on. definitions must not be Nothing, because its Length
        ' is read first.
        _sortColumns.Clear()
        For idx As Integer = 0 To definitions.Length - 1
            _sortColumns.Add(idx)
        Next

        ' Only ColumnDefinition and its subclasses expose PropertyChanged; other IColumnDefinition
        ' implementations are used as they are, and changes to them are not noticed.
        Dim baseType = GetType(ColumnDefinition)
        For Each defn As IColumnDefinition In Me._columnDefinitions
            If Not baseType.IsAssignableFrom(defn.GetType) Then Continue For
            ' Unhooking the old definitions before hooking the new ones stops a replaced
            ' definition from still triggering layout on this table.
            RemoveHandler DirectCast(defn, ColumnDefinition).PropertyChanged, AddressOf columnDefinition_PropertyChanged
        Next
        Me._columnDefinitions = definitions
        For Each defn As IColumnDefinition In Me._columnDefinitions
            If Not baseType.IsAssignableFrom(defn.GetType) Then Continue For
            AddHandler DirectCast(defn, ColumnDefinition).PropertyChanged, AddressOf columnDefinition_PropertyChanged
        Next
        Me._UpdateColumns()
    End Sub

    Private Sub _UpdateColumns()
        ' Columns are laid out before the language update, because _UpdateLanguage writes into
        ' header cells that _ResizeColumns creates.
        Me._ResizeColumns()
        Me._UpdateLanguage()
    End Sub

    Private Function Ancestors() As String
        Dim output As New List(Of String)
        Dim cur As Control = Me
        Do While cur IsNot Nothing
            If String.IsNullOrWhiteSpace(cur.Name) Then
                output.Add("?")
            Else
                output.Add(cur.Name)
            End If
            cur = cur.Parent
        Loop
        output.Reverse()
        Return String.Join(".", output)
    End Function

    Private _margins As Integer() = New Integer() {}

    Private Sub _ResizeColumns()
        ' Spare width is the table width minus the total of all column widths, clamped at 0 so
        ' columns that are too wide get zero margins.
        Dim currentWidth As Integer = Me.Width
        For Each definition In Me.ColumnDefinitions
            currentWidth -= definition.Width
        Next
        If currentWidth < 0 Then
            currentWidth = 0
        End If

        Dim current As Integer = 0
        Dim columnCount As Integer = Me.ColumnDefinitions.Length
        ' A margin is placed in front of each column, and an equal share is left after the last
        ' one. The spare width is split into columnCount+1 gaps using integer division. For
        ' example, spare 10 over 3 columns gives 2, 3, 2, and 3 is left on the right.
        ReDim Me._margins(columnCount - 1)
        For idx As Integer = 0 To Me._margins.Count - 1
            ' Each margin is the rounded-down cumulative share minus what has already been handed
            ' out, so rounding never adds up to more than the spare width.
            Me._margins(idx) = (currentWidth * (idx + 1) \ (columnCount + 1)) - current
            current += Me._margins(idx)
        Next
        Me._headerRow.ResetColumns(Me.ColumnDefinitions, Me._margins)
        ' The same margins array goes to the header and to every row, which keeps cells in line
        ' with their header.
        For Each row As CommonRow In Me.Rows
            row.ResetColumns(Me.ColumnDefinitions, Me._margins)
        Next
    End Sub

    Private Sub _UpdateLanguage()
        ' A table closed with its form keeps its parent, so it lets go of the event here.
        If IsDisposed Then
            RemoveHandler Language.LanguageChanged, AddressOf _UpdateLanguage
            Return
        End If
        ' Header text is taken from HeaderValue again, which lets a language change flow through
        ' to the definitions.
        For columnIndex As Integer = 0 To Me.ColumnDefinitions.Length - 1
            CType(_headerRow.Controls(columnIndex), HeaderCell).Text = ColumnDefinitions(columnIndex).HeaderValue
        Next
        For Each row As TableRow In Me.Rows
            Me._RepaintRow(row)
        Next
        ' Rows are sorted again because re-encoded text may change how the comparer orders them.
        Me._SortTable()
    End Sub

    Private Sub _RepaintRow(ByVal row As TableRow)
        Dim encodedItem As String() = row.Item.Encode()
        ' Encode output is mapped to cells by position. Extra strings are ignored, and when there
        ' are fewer strings the remaining cells keep their old text; for example, 3 columns with 2
        ' strings update only the first two cells.
        Dim columnCount As Integer = Math.Min(Me._columnDefinitions.Count, encodedItem.Length)
        For colIdx As Integer = 0 To columnCount - 1
            row.Controls(colIdx).Text = encodedItem(colIdx)
        Next
    End Sub

    Private Sub columnDefinition_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Any change to any property of a definition causes a full column relayout and a text
        ' refresh.
        Me._UpdateColumns()
    End Sub

    Private Sub _table_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles _headerRow.DragDrop, _contentViewPort.DragDrop
        ' Drops on the header or on the empty viewport are raised as the table's own DragDrop.
        Me.OnDragDrop(e)
    End Sub

    Private Sub _table_DragValid(ByVal sender As Object, ByVal e As DragEventArgs) Handles _headerRow.DragEnter, _headerRow.DragOver, _contentViewPort.DragEnter, _contentViewPort.DragOver
        RaiseEvent TableDragValid(Me, e)
    End Sub

    Private Sub _table_GiveFeedback(ByVal sender As Object, ByVal e As GiveFeedbackEventArgs) Handles _headerRow.GiveFeedback, _contentViewPort.GiveFeedback
        Me.OnGiveFeedback(e)
    End Sub

    ''' <summary>
    ''' The header and the empty-area drag manager both end up here; the flag is checked again
    ''' because the header raises StartDrag even when AllowHeaderDrag is False.
    ''' </summary>
    Private Sub _table_StartDrag(ByVal sender As Object, ByVal e As EventArgs) Handles _headerRow.StartDrag, _emptyContentDragManager.StartDrag
        If Not Me.AllowHeaderDrag Then
            Return
        End If
        RaiseEvent TableStartDrag(Me, EventArgs.Empty)
    End Sub

    Private Sub _headerRow_HeaderClick(ByVal sender As Object, ByVal e As HeaderRow.HeaderClickEventArgs) Handles _headerRow.HeaderClick
        If Me.TableItemComparer Is Nothing Then Return

        ' A single click on a column that is not primary only moves it to the front of the
        ' priority list, and neither the arrow nor the order changes. Clicking the primary column,
        ' or double-clicking any column, also toggles its direction and sorts again. For example,
        ' priority 0,1,2 and a click on 2 gives 2,0,1.
        If Me._sortColumns(0) <> e.Column Then
            Me._sortColumns.Remove(e.Column)
            Me._sortColumns.Insert(0, e.Column)
            If Not e.DoubleClick Then
                Return
            End If
        End If
        ' ToggleSorting turns None into Ascending, so clicking an unsorted column turns its
        ' sorting on.
        Me._headerRow.ToggleSorting(e.Column)
        Me._SortTable()
    End Sub

    ''' <summary>
    ''' When a scroll gesture starts, every pending drag is cancelled (empty area, header and each
    ''' row) so the same mouse movement does not also start a drag.
    ''' </summary>
    Private Sub _verticalScroller_VerticalScrollStart(ByVal sender As Object, ByVal e As EventArgs) Handles _verticalScroller.VerticalScrollStarted
        If Me._emptyContentDragManager IsNot Nothing Then
            Me._emptyContentDragManager.Reset()
        End If
        Me._headerRow.ResetDrag()
        For Each row As TableRow In Me._contentFlowPanel.Controls
            row.ResetDrag()
        Next
    End Sub

    Private Function _CheckIfMouseOverTableContent(ByVal mousePoint As Point) As Boolean
        ' True only when the point lies below the flow panel's bottom edge, which is measured in
        ' viewport coordinates; that is the empty area under the last row.
        Dim maxYVal As Integer = Me._contentFlowPanel.Location.Y + Me._contentFlowPanel.Height
        Return mousePoint.Y > maxYVal
    End Function

    Private Function _CanSort() As Boolean
        If Me._contentFlowPanel.Controls.Count = 0 Then Return False
        If Me.ColumnDefinitions.Length = 0 Then Return False
        If Me.TableItemComparer Is Nothing Then Return False
        ' Sorting is possible as soon as at least one header cell has a Sorting other than None.
        For Each sortColumn In Me._sortColumns
            If (CType(Me._headerRow.Controls(sortColumn), HeaderCell)).Sorting = SortOrder.None Then
                Continue For
            End If
            Return True
        Next
        Return False
    End Function

    Private Function _CreateSortCriteria() As ColumnSort()
        ' One criterion per column, in priority order. The first entry is the column last made
        ' primary, and each entry carries that column's current header direction, which may be
        ' None.
        Dim columnCount As Integer = Me.ColumnDefinitions.Length - 1
        Dim output(columnCount) As ColumnSort
        For i As Integer = 0 To columnCount
            Dim ordinal As Integer = _sortColumns(i)
            output(i) = New ColumnSort(ordinal, DirectCast(Me._headerRow.Controls(ordinal), HeaderCell).Sorting)
        Next
        Return output
    End Function

    Private Sub _SortTable()
        If Not Me._CanSort Then Return

        Dim sortData As ColumnSort() = Me._CreateSortCriteria
        Dim maxIndex As Integer = Me._contentFlowPanel.Controls.Count - 1
        ' sorter holds indexes into items and is reordered by a bubble sort, so the rows
        ' themselves are not moved until the order is final.
        Dim sorter(maxIndex) As Integer '' This array is synchronized to items array
        Dim items(maxIndex) As TableRow
        For i As Integer = 0 To sorter.Length - 1
            sorter(i) = i
            items(i) = Me._contentFlowPanel.Controls(i)
        Next

        For roundIndex As Integer = 0 To maxIndex - 1
            Dim _alreadySorted As Boolean = True
            For index As Integer = 0 To maxIndex - 1
                Dim sortedItemIndex As Integer = sorter(index)
                Dim sortedItemNextIndex As Integer = sorter(index + 1)
                ' Pairs are swapped only when the comparer returns a positive value, so equal
                ' items keep their relative order. A pass with no swaps ends the loop early, which
                ' makes an already sorted table cost one pass.
                If TableItemComparer(items(sortedItemIndex).Item, items(sortedItemNextIndex).Item, sortData) <= 0 Then
                    Continue For
                End If
                sorter(index) = sortedItemNextIndex
                sorter(index + 1) = sortedItemIndex
                _alreadySorted = False
            Next
            If _alreadySorted Then
                Exit For
            End If
        Next

        ' Positions are set from first to last. Each move puts the correct row at pos without
        ' disturbing the rows already placed above it.
        For pos As Integer = 0 To maxIndex
            Me._contentFlowPanel.Controls.SetChildIndex(items(sorter(pos)), pos)
        Next
    End Sub

    Private Sub _ResizePanels()
        Me._headerRow.Width = Me.Width
        ' The viewport starts right below the header and takes the remaining height of the table.
        Me._contentViewPort.Location = New Point(0, Me.HeaderHeight)
        Me._contentViewPort.Size = New Size(Me.Width, Me.Height - Me.HeaderHeight)
        ' The flow panel is never narrower than the table or shorter than one row.
        Me._contentFlowPanel.MinimumSize = New Size(Me.Width, Me.RowHeight)
    End Sub

    Private Function _GetMatchingRow(ByVal tableItem As ITableItem) As TableRow
        For Each row As TableRow In Me._contentFlowPanel.Controls
            If row.Item Is tableItem Then
                Return row
            End If
        Next
        Return Nothing
    End Function

    Private Function _CreateItem(ByVal tableItem As ITableItem) As TableRow
        Dim newRow As TableRow = Me._CreateNewTableRow(tableItem)
        Me._RepaintRow(newRow)
        Return newRow
    End Function

    ''' <summary>
    ''' A row with a Style gets a new Font based on the table's Font, and Clear later disposes it; a
    ''' row without a Style shares the table's Font.
    ''' </summary>
    Private Function _CreateNewTableRow(ByVal tableItem As ITableItem) As TableRow
        Dim rowFont As Font
        If tableItem.Style Is Nothing Then
            rowFont = Me.Font
        Else
            rowFont = New Font(Me.Font, tableItem.Style.Value)
        End If

        ' The table's current margins and flow panel width are passed in, so the new row lines up
        ' without waiting for the next resize.
        Dim newRowControl As New TableRow(Me.ColumnDefinitions, Me._margins, Me._contentFlowPanel.Width, Me._rowHeight, rowFont)
        newRowControl.Item = tableItem
        If tableItem.Color IsNot Nothing Then
            newRowControl.ForeColor = tableItem.Color.Value
        End If
        AddHandler newRowControl.DoubleClick, Sub(sender As Object, e As EventArgs)
                                                  ' The sender here is the row, not the table.
                                                  RaiseEvent ItemDoubleClick(sender, New ItemEventArgs(CType(sender, TableRow).Item))
                                              End Sub
        newRowControl.AllowDrop = Me.AllowItemDrop(tableItem)
        AddHandler newRowControl.DragEnter, AddressOf Me._tableRow_ItemDragValid
        AddHandler newRowControl.DragOver, AddressOf Me._tableRow_ItemDragValid
        AddHandler newRowControl.DragDrop, Sub(sender As Object, e As System.Windows.Forms.DragEventArgs)
                                               RaiseEvent ItemDragDrop(Me, New ItemDragEventArgs(CType(sender, TableRow).Item, e))
                                           End Sub
        AddHandler newRowControl.StartDrag, Sub(sender As Object, e As EventArgs)
                                                ' Scrolling is stopped before the drag begins, so
                                                ' the content does not keep moving under the drag.
                                                Me._verticalScroller.StopScrolling()
                                                RaiseEvent ItemStartDrag(Me, New ItemEventArgs(CType(sender, TableRow).Item))
                                            End Sub
        AddHandler newRowControl.GiveFeedback, Sub(sender As Object, e As GiveFeedbackEventArgs)
                                                   RaiseEvent ItemGiveFeedback(Me, New ItemGiveFeedbackEventArgs(CType(sender, TableRow).Item, e))
                                               End Sub
        AddHandler newRowControl.Selected, Sub(sender As Object, e As EventArgs)
                                               Dim rowSelected As TableRow = CType(sender, TableRow)
                                               ' Selected is raised only when a row becomes
                                               ' selected; this pushes the row's item into
                                               ' ItemSelected, which then raises
                                               ' ItemSelectedChanged.
                                               If rowSelected.IsSelected Then
                                                   Me.ItemSelected = rowSelected.Item
                                               End If
                                           End Sub
        Return newRowControl
    End Function

    ''' <summary>
    ''' Pairs a column index with a sort direction; _CreateSortCriteria builds an array of these,
    ''' ordered by priority, for the comparer.
    ''' </summary>
    Public Class ColumnSort
        Public ReadOnly Column As Integer
        Private _order As SortOrder
        Public ReadOnly Property Order As SortOrder
            Get
                Return Me._order
            End Get
        End Property

        Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
            Me.Column = column
            Me._order = order
        End Sub

        ''' <summary>
        ''' Anything other than Ascending becomes Ascending, so None toggles to Ascending.
        ''' </summary>
        Public Sub ToggleOrder()
            If Me._order = SortOrder.Ascending Then
                Me._order = SortOrder.Descending
            Else
                Me._order = SortOrder.Ascending
            End If
        End Sub
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs

        Public ReadOnly Item As ITableItem

        Friend Sub New(ByVal item As ITableItem)
            Me.Item = item
        End Sub
    End Class

    ''' <summary>
    ''' Handlers set AllowDrop to True to let a row accept drops; the value stays False when no
    ''' handler sets it.
    ''' </summary>
    Public Class ItemAllowDropEventArgs
        Public ReadOnly Item As ITableItem
        Public AllowDrop As Boolean

        Friend Sub New(ByVal item As ITableItem)
            Me.Item = item
            Me.AllowDrop = False
        End Sub
    End Class

    Public Class ItemDragEventArgs
        Public ReadOnly Item As ITableItem
        Public ReadOnly DragEventArgs As DragEventArgs

        Friend Sub New(ByVal item As ITableItem, ByVal e As DragEventArgs)
            Me.Item = item
            Me.DragEventArgs = e
        End Sub
    End Class

    Public Class ItemGiveFeedbackEventArgs
        Public ReadOnly Item As ITableItem
        Public ReadOnly GiveFeedbackEventArgs As GiveFeedbackEventArgs

        Friend Sub New(ByVal item As ITableItem, ByVal e As GiveFeedbackEventArgs)
            Me.Item = item
            Me.GiveFeedbackEventArgs = e
        End Sub
    End Class

    Public Interface IColumnDefinition
        Property Sorting As SortOrder
        Property TextAlign As ContentAlignment
        Property Width As Integer
        Property BackColor As Color
        Property HeaderValue As String
    End Interface

    Public Class ColumnDefinition
        Implements IColumnDefinition
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Raised after any one of the five properties actually changes; the table subscribes to it
        ''' and relayouts.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _headerValue As String = String.Empty
        Private _sorting As SortOrder
        Private _textAlign As ContentAlignment = ContentAlignment.MiddleCenter
        ''' <summary>
        ''' Width is the fixed cell width in pixels; only the spare width between columns changes
        ''' when the table is resized.
        ''' </summary>
        Private _width As Integer = 80
        Private _backColor As Color = Color.White

        Public Property HeaderValue As String Implements IColumnDefinition.HeaderValue
            Get
                Return Me._headerValue
            End Get
            Set(ByVal value As String)
                If Me._headerValue = value Then
                    Return
                End If
                Me._headerValue = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(HeaderValue)))
            End Set
        End Property

        <DefaultValue(SortOrder.None)>
        Public Property Sorting As SortOrder Implements IColumnDefinition.Sorting
            Get
                Return Me._sorting
            End Get
            Set(ByVal value As SortOrder)
                If value = Me._sorting Then
                    Return
                End If
                Me._sorting = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Sorting)))
            End Set
        End Property

        <DefaultValue(ContentAlignment.MiddleCenter)>
        Public Property TextAlign As ContentAlignment Implements IColumnDefinition.TextAlign
            Get
                Return Me._textAlign
            End Get
            Set(ByVal value As ContentAlignment)
                If Me._textAlign = value Then
                    Return
                End If
                Me._textAlign = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(TextAlign)))
            End Set
        End Property

        <DefaultValue(80)>
        Public Property Width As Integer Implements IColumnDefinition.Width
            Get
                Return Me._width
            End Get
            Set(ByVal value As Integer)
                If Me._width = value Then
                    Return
                End If
                Me._width = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Width)))
            End Set
        End Property

        <DefaultValue(GetType(Color), "White")>
        Public Property BackColor As Color Implements IColumnDefinition.BackColor
            Get
                Return Me._backColor
            End Get
            Set(ByVal value As Color)
                If Me._backColor = value Then
                    Return
                End If
                Me._backColor = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(BackColor)))
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Each item supplies its cell texts through Encode and an optional font style and fore color,
    ''' which are applied once when its row is created.
    ''' </summary>
    Public Interface ITableItem

        ReadOnly Property Style As FontStyle?
        ReadOnly Property Color As Color?

        Function Encode() As String()
    End Interface

    ''' <summary>
    ''' Negative means a sorts before b, zero means equal and positive means a sorts after b.
    ''' AddItem and _SortTable both rely on this.
    ''' </summary>
    Public Delegate Function ItemComparer(a As ITableItem, b As ITableItem, sortData As ColumnSort()) As Integer

    Private Class HeaderRow
        Inherits CommonRow

        Public Event HeaderClick As EventHandler(Of HeaderClickEventArgs)

        Public Sub New(ByVal width As Integer, ByVal height As Integer)
            ' Header cells are created with useColumnColors False, so the definitions' BackColor
            ' is never applied to them.
            MyBase.New(width, height, False)
        End Sub

        Protected Overrides Function CreateLabel() As Label
            Return New HeaderCell
        End Function

        Protected Overrides Sub OnCellClicked(ByVal column As Integer)
            ' A single click gives DoubleClick False and a double click gives True;
            ' _headerRow_HeaderClick uses that flag to decide whether to toggle.
            RaiseEvent HeaderClick(Me, New HeaderClickEventArgs(column, False))
        End Sub

        Protected Overrides Sub OnCellDoubleClicked(ByVal column As Integer)
            RaiseEvent HeaderClick(Me, New HeaderClickEventArgs(column, True))
        End Sub

        Private _lastDefinitions As IColumnDefinition()
        Private _lastSorting As SortOrder() = New SortOrder() {}

        Public Overrides Sub ResetColumns(ByVal columnDefinitions As IColumnDefinition(), ByVal margins As Integer())
            ' Every table resize and column change reaches this. Sorting is copied from the
            ' definitions into a header cell only when the definitions are new or that column's
            ' defined Sorting has changed, so a direction set by a click survives a resize.
            MyBase.ResetColumns(columnDefinitions, margins)
            Dim sameDefinitions As Boolean = columnDefinitions Is Me._lastDefinitions
            Dim appliedSorting(Me.Controls.Count - 1) As SortOrder
            For columnIndex As Integer = 0 To Me.Controls.Count - 1
                Dim definedSorting As SortOrder = columnDefinitions(columnIndex).Sorting
                ' For example, suppose a column is defined as Ascending and a click has turned its
                ' header to Descending. A later resize passes the same array, and the defined
                ' value is still Ascending, so the cell stays Descending.
                If Not sameDefinitions OrElse columnIndex >= Me._lastSorting.Length OrElse Me._lastSorting(columnIndex) <> definedSorting Then
                    DirectCast(Me.Controls(columnIndex), HeaderCell).Sorting = definedSorting
                End If
                appliedSorting(columnIndex) = definedSorting
            Next
            Me._lastDefinitions = columnDefinitions
            Me._lastSorting = appliedSorting
        End Sub

        Public Sub ToggleSorting(ByVal column As Integer)
            ' Only the header cell's own Sorting changes; the column definition keeps its value.
            CType(Me.Controls(column), HeaderCell).ToggleSorting()
        End Sub

        Public Class HeaderClickEventArgs
            Inherits EventArgs

            Public ReadOnly Column As Integer
            Public ReadOnly DoubleClick As Boolean
            Public Sub New(ByVal column As Integer, ByVal doubleClick As Boolean)
                Me.Column = column
                Me.DoubleClick = doubleClick
            End Sub
        End Class
    End Class

    Private Class TableRow
        Inherits CommonRow

        Public Event Selected As EventHandler

        Private _isSelected As Boolean = False
        Public Item As ITableItem

        Private _unselectedBackColor As Color
        Private _unselectedCellBackColors As Color() = New Color() {}
        Public Property IsSelected As Boolean
            Get
                Return Me._isSelected
            End Get
            Set(ByVal value As Boolean)
                If Me._isSelected = value Then Return
                Me._isSelected = value
                If value Then
                    ' Selecting a row clears every sibling, which keeps at most one row selected.
                    ' It needs a parent whose children are all TableRows.
                    For Each row As TableRow In Me.Parent.Controls
                        If row Is Me Then Continue For
                        row.IsSelected = False
                    Next
                End If
                If value Then
                    ' The colours are recorded just before the highlight is applied, so
                    ' deselecting can restore them, including each cell's per-column BackColor.
                    Me._unselectedBackColor = Me.BackColor
                    ReDim Me._unselectedCellBackColors(Me.Controls.Count - 1)
                    For cellIdx As Integer = 0 To Me.Controls.Count - 1
                        Me._unselectedCellBackColors(cellIdx) = Me.Controls(cellIdx).BackColor
                    Next
                End If
                Me.BackColor = If(value, UiStyles.ButtonSelectedColor, Me._unselectedBackColor)
                For cellIdx As Integer = 0 To Me.Controls.Count - 1
                    Dim cell As Control = Me.Controls(cellIdx)
                    If value Then
                        cell.BackColor = UiStyles.ButtonSelectedColor
                    ElseIf cellIdx < Me._unselectedCellBackColors.Length Then
                        cell.BackColor = Me._unselectedCellBackColors(cellIdx)
                    End If
                Next
                If value Then
                    RaiseEvent Selected(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        Public Sub New(ByVal columnDefinitions As IColumnDefinition(), ByVal margins As Integer(), ByVal width As Integer, ByVal height As Integer, ByVal font As Font)
            MyBase.New(width, height, True)
            ' The Font is set before the cells exist, so the labels created by ResetColumns
            ' inherit it.
            Me.Font = font
            Me.ResetColumns(columnDefinitions, margins)
        End Sub

        Protected Overrides Function CreateLabel() As Label
            Return New Label
        End Function

        Protected Overrides Sub OnCellClicked(ByVal column As Integer)
            ' Only selecting happens here; a click on a row that is already selected does nothing,
            ' because the IsSelected setter returns early.
            Me.IsSelected = True
        End Sub

        Protected Overrides Sub OnCellDoubleClicked(ByVal column As Integer)
            Me.IsSelected = True
            Me.OnDoubleClick(EventArgs.Empty)
        End Sub
    End Class

    Private MustInherit Class CommonRow
        Inherits Panel

        ''' <summary>
        ''' A shared counter gives every row and header a distinct "Row n" name across all tables.
        ''' </summary>
        Private Shared _nextId As Integer = 0

        Private ReadOnly _useColumnColors As Boolean

        Public Event StartDrag As EventHandler

        Protected MustOverride Function CreateLabel() As Label

        Protected MustOverride Sub OnCellClicked(ByVal column As Integer)

        Protected MustOverride Sub OnCellDoubleClicked(ByVal column As Integer)

        Private WithEvents _dragManager As DragManager

        Protected Sub New(ByVal width As Integer, ByVal height As Integer, ByVal useColumnColors As Boolean)
            Me.New()
            Me.Location = New Point(0, 0)
            Me.Margin = New Padding(0)
            Me.SetStyle(ControlStyles.StandardClick, True)
            Me.SetStyle(ControlStyles.StandardDoubleClick, True)
            Me.Size = New Size(width, height)
            Me.Name = String.Format("Row {0}", _nextId)
            _nextId += 1
            Me._useColumnColors = useColumnColors
            ' Each row watches itself for drag gestures, and _dragManager_StartDrag passes them on
            ' as this row's StartDrag.
            Me._dragManager = New DragManager(Me, True, Nothing)
        End Sub

        Public Sub New()
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            For Each child In Me.Controls
                ' Cells always match the row height, so changing RowHeight or HeaderHeight also
                ' resizes the cells.
                CType(child, Control).Height = Me.Height
            Next

            MyBase.OnSizeChanged(e)
        End Sub

        Public Overridable Sub ResetColumns(ByVal columnDefinitions As IColumnDefinition(), ByVal margins As Integer())
            ' Only missing cells are created, starting at the current cell count. Cells that
            ' already exist keep the colour and alignment they were given when created; only their
            ' position and size are updated below.
            For idx As Integer = Me.Controls.Count To columnDefinitions.Count - 1
                Dim columnLabel As Label = Me.CreateLabel()
                columnLabel.Name = String.Format("Column {0}", idx)
                Dim definition = columnDefinitions(idx)
                If Me._useColumnColors Then
                    columnLabel.BackColor = definition.BackColor
                End If
                columnLabel.Margin = New Padding(0)
                columnLabel.Size = New Size(definition.Width, Me.Height)
                columnLabel.TextAlign = definition.TextAlign
                Me.Controls.Add(columnLabel)
                ' The handlers find the label's index at click time instead of capturing idx, so
                ' they report the label's current position.
                AddHandler columnLabel.Click, Sub() Me.OnCellClicked(Me.Controls.IndexOf(columnLabel))
                AddHandler columnLabel.DoubleClick, Sub() Me.OnCellDoubleClicked(Me.Controls.IndexOf(columnLabel))
            Next

            ' Cells beyond the number of definitions are removed from the end.
            While Me.Controls.Count > columnDefinitions.Count
                Me.Controls.RemoveAt(columnDefinitions.Count)
            End While

            Dim loc As Integer = 0
            For index As Integer = 0 To Me.Controls.Count - 1
                Dim col As Control = Me.Controls(index)
                ' Each cell starts after its margin and after the cells before it. For example,
                ' margins 2,3,2 with widths of 80 place the cells at x 2, 85 and 167.
                loc += margins(index)
                col.Location = New Point(loc, 0)
                loc += columnDefinitions(index).Width
                col.Size = New Size(columnDefinitions(index).Width, Me.Height)
            Next
        End Sub

        Public Sub ResetDrag()
            Me._dragManager.Reset()
        End Sub

        Private Sub _dragManager_StartDrag(ByVal sender As Object, ByVal e As EventArgs) Handles _dragManager.StartDrag
            RaiseEvent StartDrag(Me, EventArgs.Empty)
        End Sub
    End Class

    Private Class HeaderCell
        Inherits Label

        Private ReadOnly _graphics As Graphics

        Public Sub New()
            MyBase.New()
            ' This Graphics is created once per cell and released in Dispose.
            Me._graphics = Me.CreateGraphics
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso Me._graphics IsNot Nothing Then
                Me._graphics.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' Without a sort direction the label paints normally, using its own TextAlign.
            If Me.Sorting = SortOrder.None Then
                MyBase.OnPaint(e)
                Return
            End If
            Dim stringSize As SizeF = e.Graphics.MeasureString(Me.Text, Me.Font)

            ' Text is centred vertically within the client area, and the arrow is drawn right
            ' after the text. Example: client height 200 and text height 20 give an offset of 90.
            Dim textYOffset As Single = (Me.ClientRectangle.Height - stringSize.Height) / 2
            Dim imageYOffset As Single = (Me.ClientRectangle.Height - TableContent.UpArrow.Height) / 2

            Dim stringTopLeft As New PointF(Me.ClientRectangle.X, Me.ClientRectangle.Y + textYOffset)
            Using textBrush As New SolidBrush(Me.ForeColor)
                e.Graphics.DrawString(Me.Text, Me.Font, textBrush, stringTopLeft)
            End Using

            ' The arrow is placed just right of the measured text, which is drawn from the left
            ' edge; the up arrow means Ascending and the down arrow means Descending.
            Dim imageTopLeft As New PointF(stringTopLeft.X + stringSize.Width, Me.ClientRectangle.Y + imageYOffset)
            Dim imageToDraw As Bitmap = If(Me.Sorting = SortOrder.Ascending, TableContent.UpArrow, TableContent.DownArrow)
            e.Graphics.DrawImage(imageToDraw, imageTopLeft)
        End Sub

        Private _sorting As SortOrder
        Public Property Sorting As SortOrder
            Get
                Return Me._sorting
            End Get
            Set(ByVal value As SortOrder)
                Me._sorting = value
                ' Invalidating makes the arrow repaint as soon as the direction changes.
                Me.Invalidate()
            End Set
        End Property

        Public Sub ToggleSorting()
            If Me.Sorting = SortOrder.Ascending Then
                Me.Sorting = SortOrder.Descending
            Else
                Me.Sorting = SortOrder.Ascending
            End If
        End Sub
    End Class
End Class
End Namespace
