' A ListView subclass that draws its own Details-view headers and cells, shortening cell text with
' an ellipsis and marking the sorted column with an arrow. Users cannot drag column widths.
' ResizeColumns shares the available width among columns in proportion to each column's widest
' measured text. A hidden second ListView holds cloned items, and RestoreFromStore copies them
' back into the visible list. Text is measured with a Graphics object created in the constructor,
' while the bold header font exists only after the handle is created, so header measuring and
' drawing depend on that having happened.
Imports RALBETO.Framework.IO
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Utilities
Imports RALBETO.Framework.Interfaces

Partial Public Class FileListView
    Inherits ListView

#Region "Private Fields & Controls"

    ''' <summary>
    ''' Used for header text, unselected cell text and the fill behind selected cells.
    ''' </summary>
    Private ReadOnly _ForeColor As Color = UiStyles.HomeButtonBackgroundColor
    Private _multiSelectedItems As List(Of Integer) = New List(Of Integer)
    Private _headerClicked As Integer
    Private _graphics As Graphics
    Private _headerFont As Font
    Private _storeView As ListView = New ListView
    ''' <summary>
    ''' _storeView is never displayed. Wrapping its collection keeps stored items apart from the
    ''' visible Items.
    ''' </summary>
    Private _items As ListViewItemCollection = New ListViewItemCollection(_storeView)

#End Region

    Public Sub New()

        InitializeComponent()

        ' Created once and reused for every MeasureString call in _TruncateText and ResizeColumns.
        _graphics = CreateGraphics()

        ' Cancelling and restoring the old width blocks user dragging, so widths change only from
        ' code such as ResizeColumns.
        AddHandler ColumnWidthChanging, Sub(sender, e)
                                            e.Cancel = True
                                            e.NewWidth = Columns(e.ColumnIndex).Width
                                        End Sub

        Dim tTip As ToolTip = New ToolTip() With {.ShowAlways = True}

        AddHandler ItemMouseHover, Sub(sender, e)

                                       ' Shows the hovered item's Tag as text. An item with no Tag
                                       ' gives an empty tooltip.
                                       tTip.SetToolTip(Me, e.Item.Tag?.ToString())

                                   End Sub

        If DesignMode = False Then

            ' Tiles are half the control's width at construction time and 128 pixels tall.
            TileSize = New Size(Width \ 2, 128)

        End If

    End Sub

    Protected Overrides Sub OnHandleCreated(e As EventArgs)

        MyBase.OnHandleCreated(e)

        ' For example, a 10pt base font gives an 11.5pt bold header font.
        _headerFont = New Font(Font.FontFamily, (Font.Size * 1.15F), FontStyle.Bold)

    End Sub

#Region "Storage"

    ' the _store and the items are swapped
    ' this lets us keep the OwnerDraw datakeeper
    ' and still use the ListView NATIVE internal collection

    Public Sub RestoreFromStore()

        Items.Clear()

        For index = 0 To _items.Count - 1

            ' Visible items are clones, so editing them leaves the stored copies unchanged.
            Items.Add(DirectCast(_items.Item(index).Clone, ListViewItem))

        Next

    End Sub

    Public Sub ClearStore()

        _items.Clear()

    End Sub

    Public Sub AddToStore(item As ListViewItem)

        ' A ListViewItem can belong to only one ListView, so a clone is stored instead of the
        ' caller's item.
        _items.Add(DirectCast(item.Clone, ListViewItem))

    End Sub

#End Region

#Region "Column Resizing"

    Protected Overrides Sub OnResize(e As EventArgs)

        MyBase.OnResize(e)

        If SuspendColumnResize Then

            ' don't resize the columns when the form is resizing
            Return

        End If

    End Sub

    Private _SuspendColumnResize As Boolean

    Public Property SuspendColumnResize As Boolean
        Get

            Return _SuspendColumnResize

        End Get
        Set(value As Boolean)

            _SuspendColumnResize = value

        End Set
    End Property

    Private _WidthOffset As Integer

    ''' <summary>
    ''' Pixels left unassigned at the right edge when columns are sized.
    ''' </summary>
    Private Const _RUBBER_BAND_AREA_WIDTH = 100

    Public Sub ResizeColumns(offset As Integer)

        If View = View.Details Then

            _WidthOffset = offset

            ' Subitems are grouped by their Tag parsed as an integer, which acts as a column key,
            ' and each group yields its widest measured text. A missing or non-numeric Tag makes
            ' Integer.Parse throw.
            Dim widestColText = (From lvi As ListViewItem In Items
                                 From si As ListViewItem.ListViewSubItem In lvi.SubItems
                                 Group si By key = Integer.Parse(si.Tag?.ToString()) Into g = Group
                                 Select g.Max(Function(subItem) _graphics.MeasureString(subItem.Text, Font).Width))

            ' For example, a Width of 800 and an offset of 50 give 800 - 50 - 100 = 650 pixels to
            ' share.
            Dim targetWidth = Width - _WidthOffset - _RUBBER_BAND_AREA_WIDTH

            Dim headerLengths = (From h As ColumnHeader In Columns
                                 Select _graphics.MeasureString(h.Text, _headerFont).Width + 25 + UI.TableContent.DownArrow.Width)

            Dim columnTextWidths As New List(Of Single)

            For index = 0 To widestColText.Count - 1

                ' Each column takes the larger of its content width and header width.
                ' ElementAtOrDefault yields 0 past the end of either sequence.
                columnTextWidths.Add(Math.Max(widestColText.ElementAtOrDefault(index), headerLengths.ElementAtOrDefault(index)))

            Next

            Dim totalListViewWidth As Single = (columnTextWidths.Sum)
            Dim prorataWidths As IEnumerable(Of Single)

            ' Shares are fractions of the total. For example, widths of 100 and 300 give 0.25 and
            ' 0.75, and a target of 600 then yields columns of 150 and 450. With no items, header
            ' widths are used instead.
            If Items.Count > 0 Then

                prorataWidths = (From c As Single In columnTextWidths
                                 Select v = c / totalListViewWidth)
            Else
                prorataWidths = (From c As Single In headerLengths
                                 Select v = c / headerLengths.Sum)

            End If

            For index = 0 To Columns.Count - 1

                ' A column with no computed share gets width 0.
                Columns(index).Width = CInt(prorataWidths.ElementAtOrDefault(index) * targetWidth)

            Next

        End If

    End Sub

#End Region

#Region "Column Sorting"

    ''' <summary>
    ''' Column index at which OnDrawColumnHeader draws the sort arrow; it is set by callers.
    ''' </summary>
    Public Property HeaderClicked As Integer
        Get
            Return _headerClicked
        End Get
        Set
            _headerClicked = Value
        End Set
    End Property

#End Region

#Region "ItemSelection"

    Public Sub ClearSelections()

        For index = 0 To Items.Count - 1

            Items(index).Selected = False

        Next

        _multiSelectedItems.Clear()

    End Sub

#End Region

#Region "Owner Draw"

    ''' <summary>
    ''' Returns the text unchanged if it fits. Otherwise it removes up to min(99, length) characters
    ''' from the end, one at a time, and appends "...", keeping the first version that fits. If
    ''' nothing fits, the full text is returned.
    ''' </summary>
    Private Function _TruncateText(inputText As String, width As Integer) As String

        Dim truncatedString As String = inputText
        Dim appendix As String = "..."

        Dim size = _graphics.MeasureString(truncatedString, Font)

        If (size.Width < width) Then

            appendix = String.Empty

        End If

        For index = 0 To Math.Min(99, truncatedString.Length)

            size = _graphics.MeasureString((truncatedString.Substring(0, truncatedString.Length - index) & appendix), Font)

            If size.Width < width Then

                truncatedString = (truncatedString.Substring(0, truncatedString.Length - index) & appendix)

                Exit For

            End If

        Next

        Return truncatedString

    End Function

    Protected Overrides Sub OnDrawColumnHeader(e As DrawListViewColumnHeaderEventArgs)

        If View = View.Details Then

            Using backBrush As New SolidBrush(BackColor)
                e.Graphics.FillRectangle(backBrush, e.Bounds)
            End Using

            Dim textLocation = New PointF(e.Bounds.X, e.Bounds.Y)
            ' Integer division centres the arrow vertically within the header.
            Dim arrowHeightStart As Single = (e.Bounds.Height - UI.TableContent.UpArrow.Height) \ 2

            Using foreBrush As New SolidBrush(_ForeColor)
                e.Graphics.DrawString(e.Header.Text, _headerFont, foreBrush, textLocation)
            End Using

            Dim stringSize = e.Graphics.MeasureString(e.Header.Text, _headerFont)

            ' The arrow appears only on the clicked column and only while sorting is on: up for
            ' ascending, down for descending.
            If HeaderClicked = e.Header.Index AndAlso Not Sorting = SortOrder.None Then

                Dim bm = If(Sorting = SortOrder.Ascending, UI.TableContent.UpArrow, UI.TableContent.DownArrow)
                e.Graphics.DrawImage(bm, textLocation.X + stringSize.Width, textLocation.Y + arrowHeightStart)

            End If

        End If

    End Sub

    Protected Overrides Sub OnDrawSubItem(e As DrawListViewSubItemEventArgs)

        If View = View.Details Then

            Dim textLocation = New PointF(e.Bounds.X, e.Bounds.Y)

            Dim truncatedString = _TruncateText(e.SubItem.Text, e.Bounds.Width)

            ' Selected rows are filled with the fore colour and drawn with white text.
            If SelectedIndices.Contains(e.ItemIndex) Then

                Using foreBrush As New SolidBrush(_ForeColor)
                    e.Graphics.FillRectangle(foreBrush, e.Bounds)
                End Using
                e.Graphics.DrawString(truncatedString, Font, Brushes.White, textLocation)

            Else

                Using backBrush As New SolidBrush(BackColor), foreBrush As New SolidBrush(_ForeColor)
                    e.Graphics.FillRectangle(backBrush, e.Bounds)
                    e.Graphics.DrawString(truncatedString, Font, foreBrush, textLocation)
                End Using

            End If

        End If

    End Sub

    ''' <summary>
    ''' MyBase is not called here, so the ItemSelectionChanged event is not raised to handlers.
    ''' </summary>
    Protected Overrides Sub OnItemSelectionChanged(e As ListViewItemSelectionChangedEventArgs)

        ' method cannot be called when GRID is enabled or when SORTABLE is enabled

    End Sub

    ''' <summary>
    ''' MyBase is not called here, so the SelectedIndexChanged event is not raised to handlers.
    ''' </summary>
    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)

        ' method cannot be called when GRID is enabled or when SORTABLE is enabled

    End Sub

#End Region

End Class
