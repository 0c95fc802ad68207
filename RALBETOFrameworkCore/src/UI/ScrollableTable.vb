Namespace UI
    ''' <summary>
    ''' A table of text rows under a header, scrolling vertically. A row can be selected, double
    ''' clicked and, when IsDragDropCapable, dragged: the drag carries a DragData (Source = the
    ''' table's Name, Content = the row's cells, Name = the cell of IndexToDragContentDisplay,
    ''' SelectedIndex = the row, or -1 for the header, Metadata = the row's metadata). Drops on a
    ''' row reach the table's DragDrop as well.
    ''' </summary>
    Public Class ScrollableTable
        Inherits UserControl

        ''' <summary>
        ''' Width sizes both the header label and every cell label of the column, and columns are
        ''' laid out left to right by summing widths; backColor is the unselected cell colour, and
        ''' Sorting chooses the header's up or down arrow image.
        ''' </summary>
        Public Class ColumnDefinition
            Public Property backColor As Color = Color.White
            Public Property HeaderValue As String = String.Empty
            Public Property TextAlign As ContentAlignment = ContentAlignment.MiddleLeft
            Public Property Width As Integer = 100
            Public Property Sorting As SortOrder = SortOrder.None
        End Class

        Public Class RowClickEventArgs
            Inherits EventArgs
            ''' <summary>
            ''' Holds the DragData made by DragDropHelpers.SetDragData, so handlers read the same
            ''' fields as a drop target.
            ''' </summary>
            Public ReadOnly Property DataObject As IDataObject

            Public Sub New(dataObject As IDataObject)
                Me.DataObject = dataObject
            End Sub
        End Class

        ''' <summary>True for a row whose displayed content may not be dragged.</summary>
        Public Delegate Function CancelDragDropDelegate(content As String) As Boolean

        ''' <summary>
        ''' The row's DragData is built with column index 0, whichever cell was double-clicked.
        ''' </summary>
        Public Event RowDoubleClick(sender As Object, e As RowClickEventArgs)
        ''' <summary>
        ''' The args carry the header's DragData: Index and SelectedIndex -1, Content the header
        ''' values, and ColumnIndex the clicked column.
        ''' </summary>
        Public Event HeaderClick(sender As Object, e As RowClickEventArgs)
        Public Event RowSelectedChanged As EventHandler
        ''' <summary>
        ''' Raised for both scroll-bar scrolling and the mouse wheel over the body.
        ''' </summary>
        Public Event Scrolled As EventHandler

        Private ReadOnly _header As New Panel With {.Dock = DockStyle.Top}
        Private ReadOnly _body As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        ''' <summary>
        ''' One entry per row, in row order: AddRow appends and Clear empties it, so entry i belongs
        ''' to Rows(i).
        ''' </summary>
        Private ReadOnly _metadata As New List(Of Object)
        Private _columnDefinitions As ColumnDefinition() = {}
        Private _rowSelected As Integer = -1
        Private _headerHeight As Integer = 40
        ''' <summary>
        ''' The row pressed, or _header for a press on the header; MouseDown sets it, and MouseUp or
        ''' the start of a drag resets it to Nothing.
        ''' </summary>
        Private _mouseDownRow As Control
        ''' <summary>
        ''' Screen coordinates taken from Cursor.Position, compared with the cursor on each move.
        ''' </summary>
        Private _mouseDownLocation As Point
        Private _dragCursor As CustomDragCursor

        ''' <summary>
        ''' Read only when a row is added, so changing it later leaves existing rows as they are.
        ''' </summary>
        Public Property RowHeight As Integer = 60
        ''' <summary>
        ''' Initialize reads this when it builds the header, so set it before ColumnDefinitions.
        ''' </summary>
        Public Property HeaderFont As Font = New Font("Source Sans Pro", 18.0!, FontStyle.Bold)
        ''' <summary>
        ''' An index into the dragged content; one past the last column gives a Name of Nothing
        ''' through ElementAtOrDefault.
        ''' </summary>
        Public Property IndexToDragContentDisplay As Integer
        Public Property IsDragDropCapable As Boolean
        Public Property IsSingleClickCapable As Boolean = True
        Public Property IsDoubleClickCapable As Boolean = True
        Public Property DragAndDropIcon As Bitmap
        Public Property CancelDragDropOn As CancelDragDropDelegate

        ''' <summary>
        ''' The Fill body is added before the Top header so docking gives the header its strip first
        ''' and the body fills the space below.
        ''' </summary>
        Public Sub New()
            Controls.Add(_body)
            Controls.Add(_header)
            _header.Height = _headerHeight
            AddHandler _body.Scroll, Sub() RaiseEvent Scrolled(Me, EventArgs.Empty)
            AddHandler _body.MouseWheel, Sub() RaiseEvent Scrolled(Me, EventArgs.Empty)
        End Sub

        Public Property ColumnDefinitions As ColumnDefinition()
            Get
                Return _columnDefinitions
            End Get
            Set(value As ColumnDefinition())
                ' Nothing becomes an empty array, and the header is rebuilt at once; existing rows
                ' keep their old cells.
                _columnDefinitions = If(value, {})
                Initialize()
            End Set
        End Property

        Public Property HeaderHeight As Integer
            Get
                Return _headerHeight
            End Get
            Set(value As Integer)
                ' Only the panel is resized; header labels built earlier keep their height until
                ' Initialize runs again.
                _headerHeight = value
                _header.Height = value
            End Set
        End Property

        ''' <summary>The row controls, in row order; each holds one label a column.</summary>
        Public ReadOnly Property Rows As ControlCollection
            Get
                Return _body.Controls
            End Get
        End Property

        ''' <summary>The selected row, or -1.</summary>
        Public Property RowSelected As Integer
            Get
                Return _rowSelected
            End Get
            Set(value As Integer)
                ' Values outside -1 to Rows.Count - 1 clear the selection: with 3 rows, setting 5
                ' stores -1.
                If value < -1 OrElse value >= Rows.Count Then value = -1
                ' An unchanged value neither repaints nor raises RowSelectedChanged.
                If value = _rowSelected Then Return
                _rowSelected = value
                _PaintRows()
                If value >= 0 Then _body.ScrollControlIntoView(Rows(value))
                RaiseEvent RowSelectedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The text of a cell; setting a cell below the last row adds rows.</summary>
        Public Property CellValue(row As Integer, column As Integer) As String
            Get
                Return Rows(row).Controls(column).Text
            End Get
            Set(value As String)
                ' Setting row 4 of a 2-row table adds rows 2, 3 and 4 as empty rows with Nothing
                ' metadata before the text is written.
                While Rows.Count <= row
                    ' New String(n - 1) {} has n elements, one empty cell per column.
                    AddRow(New String(_columnDefinitions.Length - 1) {}, Nothing, False)
                End While
                Rows(row).Controls(column).Text = value
            End Set
        End Property

        Public Function IsSelectedRowVisible() As Boolean
            If _rowSelected < 0 Then Return False
            ' Row bounds are in body client coordinates, which already include the scroll offset,
            ' so a partly shown row counts as visible.
            Dim bounds = Rows(_rowSelected).Bounds
            Return bounds.Bottom > 0 AndAlso bounds.Top < _body.ClientSize.Height
        End Function

        ''' <summary>Builds the header from the column definitions.</summary>
        Public Sub Initialize()
            _header.Controls.Clear()
            Dim x = 0
            For index = 0 To _columnDefinitions.Length - 1
                Dim column = _columnDefinitions(index)
                ' AllowDrop and the colours are copied from the table and column at build time.
                Dim cell As New Label With {.Text = column.HeaderValue, .Font = HeaderFont, .TextAlign = column.TextAlign, .BackColor = column.backColor,
                                            .Location = New Point(x, 0), .Size = New Size(column.Width, _headerHeight), .AllowDrop = AllowDrop,
                                            .ImageAlign = ContentAlignment.MiddleRight,
                                            .Image = If(column.Sorting = SortOrder.Ascending, My.Resources.UpArrow32, If(column.Sorting = SortOrder.Descending, My.Resources.DownArrow32, Nothing))}
                ' A per-iteration copy so each Click lambda keeps its own column index.
                Dim columnIndex = index
                AddHandler cell.Click, Sub() RaiseEvent HeaderClick(Me, New RowClickEventArgs(_DragDataObject(Nothing, columnIndex)))
                ' Row Nothing marks these labels as header cells, so a press records _header and a
                ' drag carries the header's data.
                _HookDrag(cell, Nothing)
                _header.Controls.Add(cell)
                x += column.Width
            Next
        End Sub

        Public Sub Clear()
            _body.Controls.Clear()
            _metadata.Clear()
            _rowSelected = -1
        End Sub

        ''' <summary>Adds a row of cells (one a column) with the metadata its drags carry.</summary>
        Public Sub AddRow(cells As String(), metadata As Object, selected As Boolean)
            ' The row is as wide as all columns together, at least 1 pixel; AutoScrollPosition.Y
            ' is zero or negative, so with 3 rows of 60 scrolled by 100 the new row goes at 180 -
            ' 100 = 80, its place in the scrolled view.
            Dim row As New RowPanel With {.Size = New Size(Math.Max(_columnDefinitions.Sum(Function(c) c.Width), 1), RowHeight), .AllowDrop = AllowDrop,
                                       .Location = New Point(0, Rows.Count * RowHeight + _body.AutoScrollPosition.Y)}
            Dim x = 0
            For index = 0 To _columnDefinitions.Length - 1
                ' Missing cells become empty text and extra cells are ignored; rows use the
                ' table's Font, not HeaderFont.
                Dim cell As New Label With {.Text = If(index < cells.Length, cells(index), String.Empty), .Font = Font, .TextAlign = _columnDefinitions(index).TextAlign,
                                            .Location = New Point(x, 0), .Size = New Size(_columnDefinitions(index).Width, RowHeight), .AllowDrop = AllowDrop}
                _HookDrag(cell, row)
                row.Controls.Add(cell)
                x += _columnDefinitions(index).Width
            Next
            ' The panel itself is hooked too, so presses between or beyond the labels also select
            ' and drag the row.
            _HookDrag(row, row)
            ' The metadata is appended before the row joins the body, keeping both lists at the
            ' same index.
            _metadata.Add(metadata)
            _body.Controls.Add(row)
            _PaintRows()
            ' Selecting through RowSelected repaints, scrolls the new row into view and raises
            ' RowSelectedChanged.
            If selected Then RowSelected = Rows.Count - 1
        End Sub

        ''' <summary>Called after the last row of a load.</summary>
        Public Sub LoadCompleted()
            _body.PerformLayout()
            _PaintRows()
        End Sub

        Private Sub _PaintRows()
            For index = 0 To Rows.Count - 1
                For column = 0 To Rows(index).Controls.Count - 1
                    ' Only body rows are recoloured: the selected row takes the selection colour
                    ' in every cell, the others their column's backColor.
                    Rows(index).Controls(column).BackColor = If(index = _rowSelected, UiStyles.ButtonSelectedColor, _columnDefinitions(column).backColor)
                Next
            Next
        End Sub

        ''' <summary>Clicks, drags and drops on a row (Nothing: the header) and its cells.</summary>
        Private Sub _HookDrag(target As Control, row As Control)
            AddHandler target.MouseDown, Sub(s, e)
                                             _mouseDownRow = If(row, _header)
                                             _mouseDownLocation = Cursor.Position
                                         End Sub
            AddHandler target.MouseUp, Sub() _mouseDownRow = Nothing
            AddHandler target.MouseMove, Sub(s, e) _StartDrag(e)
            AddHandler target.GiveFeedback, AddressOf _GiveFeedback
            If row IsNot Nothing Then
                ' The index is looked up at click time, so it follows the row's current place in
                ' Rows.
                AddHandler target.Click, Sub() If IsSingleClickCapable Then RowSelected = Rows.IndexOf(row)
                AddHandler target.DoubleClick, Sub() If IsDoubleClickCapable Then RaiseEvent RowDoubleClick(Me, New RowClickEventArgs(_DragDataObject(row, 0)))
            End If
            ' Child events are forwarded to the table's own overrides so that drags over labels
            ' set the same effect as over the table.
            AddHandler target.DragEnter, Sub(s, e) OnDragEnter(e)
            AddHandler target.DragOver, Sub(s, e) OnDragOver(e)
            AddHandler target.DragDrop, Sub(s, e)
                                            ' A drop on a cell is also raised as the row panel's
                                            ' DragDrop; a drop on the panel itself is not raised
                                            ' twice.
                                            If row IsNot Nothing AndAlso target IsNot row Then CType(row, RowPanel).Drop(e)
                                            OnDragDrop(e)
                                        End Sub
        End Sub

        ''' <summary>A row; drops on its cells are raised as its own DragDrop too.</summary>
        Private Class RowPanel
            Inherits Panel

            Friend Sub Drop(e As DragEventArgs)
                OnDragDrop(e)
            End Sub
        End Class

        Protected Overrides Sub OnDragEnter(drgevent As DragEventArgs)
            ' Only data DragDropHelpers can read is accepted, and then with every effect allowed.
            If DragDropHelpers.GetDragData(drgevent) IsNot Nothing Then drgevent.Effect = DragDropEffects.All
            MyBase.OnDragEnter(drgevent)
        End Sub

        Protected Overrides Sub OnDragOver(drgevent As DragEventArgs)
            If DragDropHelpers.GetDragData(drgevent) IsNot Nothing Then drgevent.Effect = DragDropEffects.All
            MyBase.OnDragOver(drgevent)
        End Sub

        Private Sub _StartDrag(e As MouseEventArgs)
            If Not IsDragDropCapable OrElse _mouseDownRow Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
            Dim moved = Point.Subtract(Cursor.Position, New Size(_mouseDownLocation))
            ' The cursor must move at least 5 pixels from the press: (3, 4) gives 25 and starts a
            ' drag, (3, 3) gives 18 and does not.
            If moved.X * moved.X + moved.Y * moved.Y < 25 Then Return
            Dim row = If(_mouseDownRow Is _header, Nothing, _mouseDownRow)
            ' Cleared before any check below, so one press starts at most one drag, even when the
            ' drag is then cancelled.
            _mouseDownRow = Nothing
            Dim data = _DragData(row, 0)
            ' The delegate sees the dragged Name, the cell chosen by IndexToDragContentDisplay.
            If CancelDragDropOn IsNot Nothing AndAlso CancelDragDropOn(data.Name) Then Return
            _dragCursor = New CustomDragCursor(data.Name)
            If DragAndDropIcon IsNot Nothing Then _dragCursor.DragIconToDisplay = DragAndDropIcon
            DoDragDrop(DragDropHelpers.SetDragData(data), DragDropEffects.All)
        End Sub

        Private Sub _GiveFeedback(sender As Object, e As GiveFeedbackEventArgs)
            If _dragCursor Is Nothing Then Return
            e.UseDefaultCursors = False
            ' Copy is tested before Move, so an effect allowing both shows the copy cursor.
            If (e.Effect And DragDropEffects.Copy) = DragDropEffects.Copy Then
                _dragCursor.gEffect = gCursorLib.gCursor.eEffect.Copy
            ElseIf (e.Effect And DragDropEffects.Move) = DragDropEffects.Move Then
                _dragCursor.gEffect = gCursorLib.gCursor.eEffect.Move
            Else
                _dragCursor.gEffect = gCursorLib.gCursor.eEffect.No
            End If
            Cursor.Current = _dragCursor.gCursor
        End Sub

        Protected Overrides Sub OnGiveFeedback(gfbevent As GiveFeedbackEventArgs)
            _GiveFeedback(Me, gfbevent)
            MyBase.OnGiveFeedback(gfbevent)
        End Sub

        Private Function _DragDataObject(row As Control, columnIndex As Integer) As IDataObject
            Return DragDropHelpers.SetDragData(_DragData(row, columnIndex))
        End Function

        ''' <summary>The DragData of a row, or of the header when row is Nothing.</summary>
        Private Function _DragData(row As Control, columnIndex As Integer) As DragData
            ' -1 stands for the header.
            Dim index = If(row Is Nothing, -1, Rows.IndexOf(row))
            ' Header content is the column HeaderValues; row content is its label texts in column
            ' order.
            Dim content = If(row Is Nothing, _columnDefinitions.Select(Function(c) c.HeaderValue), row.Controls.Cast(Of Control)().Select(Function(c) c.Text)).ToList()
            Dim metadata = If(index >= 0, _metadata(index), Nothing)
            ' IsInvalid and InvalidMessage are read only when the metadata is a
            ' ScrollableTableMetadata; any other metadata leaves them False and Nothing.
            Dim values = TryCast(metadata, ScrollableTableMetadata)
            ' Index and SelectedIndex are the dragged row, not the selected one, and TableContents
            ' copies every row's texts.
            Return New DragData With {
                .Source = Name, .Index = index, .SelectedIndex = index, .ColumnIndex = columnIndex, .Content = content,
                .Name = content.ElementAtOrDefault(IndexToDragContentDisplay), .Metadata = metadata,
                .TableContents = Rows.Cast(Of Control)().Select(Function(r) r.Controls.Cast(Of Control)().Select(Function(c) c.Text).ToList()).ToList(),
                .IsInvalid = values IsNot Nothing AndAlso values.ContainsKey("META_IS_INVALID") AndAlso CBool(values("META_IS_INVALID")),
                .InvalidMessage = If(values IsNot Nothing AndAlso values.ContainsKey("META_MESSAGE"), CStr(values("META_MESSAGE")), Nothing)}
        End Function
    End Class
End Namespace
