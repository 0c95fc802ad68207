Imports System.ComponentModel

Namespace Components
Partial Public Class UpDownList
    Inherits UserControl

    '''<summary>Default value for the ButtonRatio property</summary>
    Private Const _defaultButtonRatio As Double = 1.0 / 3.0

    '''<summary>The exact ratio of arrow buttons' width to the control's height
    '''  1/3 is the default</summary>
    '''<remarks>DO NOT LET THIS BE 0</remarks>
    Private _buttonRatio As Double = _defaultButtonRatio

    '''<summary>The exact ratio of arrow buttons' width to the control's height
    '''  1/3 is the default</summary>
    <DefaultValue(_defaultButtonRatio)> _
    Public Property ButtonRatio() As Double
        Get
            Return _buttonRatio
        End Get
        Set(value As Double)
            ' The layout is redone only when the value actually changes.
            If _buttonRatio <> value Then
                _buttonRatio = value
                _RepositionControls()
            End If
        End Set
    End Property

    '''<summary>The items in the list box
    '''  Useful because MS decided to not make ListControl's members virtual, and adding
    '''    a "new" subroutine for Items conflicts with another public member "List"</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Editor("System.Windows.Forms.Design.ListControlStringCollectionEditor, System.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
    <MergableProperty(False)> _
    <Category("Data")> _
    Public ReadOnly Property Items() As ObjectCollection

    '''<summary>When LeftIsDown is true, the left arrow is a Down arrow</summary>
    <DefaultValue(True)> _
    Public Property LeftIsDown() As Boolean
        Get
            ' This value has no field of its own. The setter always keeps the two arrows pointing
            ' opposite ways.
            Return LeftArrow.Direction = ArrowDirection.Down
        End Get
        Set(value As Boolean)
            If value Then
                LeftArrow.Direction = ArrowDirection.Down
                RightArrow.Direction = ArrowDirection.Up
            Else
                LeftArrow.Direction = ArrowDirection.Up
                RightArrow.Direction = ArrowDirection.Down
            End If
        End Set
    End Property

    '''<summary>Backing variable for the MinButtonWidth property</summary>
    Private _minButtonWidth As Integer = 10

    '''<summary>The smallest a button can be</summary>
    <DefaultValue(10)>
    Public Property MinButtonWidth() As Integer
        Get
            Return _minButtonWidth
        End Get
        Set(value As Integer)
            If _minButtonWidth <> value Then
                _minButtonWidth = value
                _RepositionControls()
            End If
        End Set
    End Property

    '''<summary>The smallest the text area can be</summary>
    Private _minItemWidth As Integer = 10

    '''<summary>The smallest the text area can be</summary>
    <DefaultValue(10)>
    Public Property MinItemWidth() As Integer
        Get
            Return _minItemWidth
        End Get
        Set(value As Integer)
            If _minItemWidth <> value Then
                _minItemWidth = value
                _RepositionControls()
            End If
        End Set
    End Property

    '''<summary>When disabled, hides the left and right buttons</summary>
    <DefaultValue(True)>
    Public Property ShowButtons() As Boolean
        Get
            Return LeftArrow.Visible
        End Get
        Set(value As Boolean)
            ' The visibility of both arrows follows LeftArrow.Visible, which also serves as the
            ' stored value.
            If value <> LeftArrow.Visible Then
                LeftArrow.Visible = value
                RightArrow.Visible = value
                _RepositionControls()
            End If
        End Set
    End Property

    '''<summary>Backing variable for the VisibleItemCount property</summary>
    Private _visibleItemCount As Integer = 3

    '''<summary>The number of items shown at once</summary>
    <DefaultValue(3)>
    Public Property VisibleItemCount() As Integer
        Get
            Return _visibleItemCount
        End Get
        Set(value As Integer)
            ' Zero or negative values are ignored with no error.
            If _visibleItemCount <> value AndAlso value > 0 Then
                _visibleItemCount = value
                _ResizeItemBox()
            End If
        End Set
    End Property

    '''<summary>The current selected item, if any</summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedIndex As Integer
        Get
            Return ItemBox.SelectedIndex
        End Get
        Set(value As Integer)
            If ItemBox.SelectedIndex <> value Then
                ItemBox.SelectedIndex = value
                ' A selection made from code is always centered in the view.
                _ShowSelection(True)
            End If
        End Set
    End Property
    Public Event SelectedIndexChanged As EventHandler

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedItem() As Object
        Get
            Return ItemBox.SelectedItem
        End Get
        Set(value As Object)
            ' Unlike SelectedIndex, this recenters even when the item is already selected.
            ItemBox.SelectedItem = value
            _ShowSelection(True)
        End Set
    End Property
    Public Event SelectedItemChanged As EventHandler

    Public Sub New()
        InitializeComponent()

        _Items = New ObjectCollection(Me)
    End Sub

    '''<inheritdoc />
    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)

        ' A new font changes the row height, so the list height is recomputed.
        _ResizeItemBox()
    End Sub

    '''<inheritdoc />
    Protected Overrides Sub OnLeave(e As EventArgs)
        MyBase.OnLeave(e)

        ' On leaving, the view scrolls only if the selection is off screen.
        _ShowSelection(False)
    End Sub

    '''<inheritdoc />
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' The list is sized before the arrow states are computed.
        _ResizeItemBox()
        _UpdateUI()
    End Sub

    '''<inheritdoc />
    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)

        _ResizeItemBox()
    End Sub

    '''<summary>Resizes the Text area to match the font size</summary>
    Private Sub _ResizeItemBox()
        ' Worked example: with 3 visible items and a font height of 13.58, ceil(40.74) + 3 gives
        ' 44. Changing the height raises ItemBox.SizeChanged, which lays out the controls. If the
        ' height is unchanged, no event fires, so the layout is called directly.
        Dim setHeight As Integer = CInt(Math.Ceiling(VisibleItemCount * Font.GetHeight()) + 3)

        If setHeight <> ItemBox.Height Then
            ItemBox.Height = setHeight
        Else
            _RepositionControls()
        End If
    End Sub

    '''<summary>Watch for address list resizing</summary>
    Private Sub _ItemBox_SizeChanged(sender As Object, e As EventArgs) Handles ItemBox.SizeChanged
        _RepositionControls()
    End Sub

    '''<summary>Resizes and repositions the address list and buttons</summary>
    Private Sub _RepositionControls()
        ' When the buttons are shown, the list sits 1 pixel below the top, so the control is 2
        ' pixels taller than the list.
        Dim buttonOffset As Integer = If(ShowButtons, 1, 0)
        Dim newHeight As Integer = ItemBox.Height + 2 * buttonOffset

        ' Setting Height raises OnSizeChanged, which comes back here. Only the pass where the
        ' height already matches goes on to place the controls.
        If newHeight <> Height Then
            Height = newHeight
        Else
            ' Buttons are never narrower than MinButtonWidth. For example, a height of 46 with the
            ' default ratio gives ceil(15.33), which is 16 pixels.
            Dim buttonWidth As Integer = If(ShowButtons, Math.Max(MinButtonWidth, CInt(Math.Ceiling(ButtonRatio * Height))), 0)

            Dim newWidth As Integer = 2 * buttonWidth + MinItemWidth

            ' The control is only ever widened here, never shrunk. The resize re-enters this
            ' method, and the next pass does the placement.
            If newWidth > Width Then
                Width = newWidth
            Else
                ' The list takes all the width left between the two buttons.
                ItemBox.Width = Width - 2 * buttonWidth

                If ShowButtons Then
                    LeftArrow.Location = New Point(0, 0)
                    ' The buttons are 1 pixel shorter than the control.
                    LeftArrow.Size = New Size(buttonWidth, Height - 1)

                    ItemBox.Location = New Point(LeftArrow.Right, 1)

                    RightArrow.Location = New Point(ItemBox.Right, 0)
                    RightArrow.Size = LeftArrow.Size
                Else
                    ItemBox.Location = New Point(0, 0)
                End If
            End If
        End If
    End Sub

    '''<summary>Adjusts the display if needed to show the recently selected item</summary>
    Private Sub _ShowSelection(forceCenter As Boolean)
        Dim currentIndex As Integer = Me.SelectedIndex
        If currentIndex = -1 Then
            Return
        End If

        Dim topIndex As Integer = ItemBox.TopIndex

        ' Without forceCenter, the view is left alone while the selected row is already on screen.
        If Not forceCenter AndAlso topIndex <= currentIndex AndAlso currentIndex < topIndex + VisibleItemCount Then
            Return
        End If

        ' CInt rounds halves to even. With 3 rows this gives 1 row before and 1 after. With 4 rows
        ' it gives 2 before and 1 after. With 6 rows it gives 2 before and 3 after.
        Dim preItemCount As Integer = CInt((VisibleItemCount - 1) / 2)
        Dim postItemCount As Integer = VisibleItemCount - preItemCount - 1
        Dim totalCount As Integer = Items.Count

        ' Near the end of the list, the last item is pinned to the bottom row instead of
        ' centering.
        If currentIndex + postItemCount >= totalCount Then
            ItemBox.TopIndex = totalCount - VisibleItemCount
        Else
            ' Near the start, the top index is kept at 0 or above.
            ItemBox.TopIndex = Math.Max(0, currentIndex - preItemCount)
        End If

        _UpdateUI()
    End Sub

    '''<inheritdoc cref="MouseEventArgs" />
    Private Sub _arrowDown(sender As Object, e As EventArgs) Handles LeftArrow.MouseDown, RightArrow.MouseDown
        Dim button As ArrowButton = DirectCast(sender, ArrowButton)
        ' Capture makes MouseUp reach this button even if the mouse is released elsewhere, so the
        ' repeat timer still stops.
        button.Capture = True

        ' A Down arrow moves TopIndex by +1 and an Up arrow by -1.
        _repeatAmount = If(button.Direction = ArrowDirection.Down, 1, -1)

        ' The first step happens at once on press. The timer only starts if more scrolling is
        ' possible.
        ' These are screen coordinates, because MousePosition is tested against them.
        _repeatControl = button.RectangleToScreen(button.ClientRectangle)
        If _DoRepeat() Then
            ' Each new press restarts the slow initial delay.
            _repeatTimer.Interval = _repeatTimer_StartInterval
            _repeatTimer.Enabled = True
        End If

        _UpdateUI()
    End Sub

    '''<inheritdoc cref="MouseEventArgs" />
    Private Sub _arrowUp(sender As Object, e As EventArgs) Handles LeftArrow.MouseUp, RightArrow.MouseUp
        DirectCast(sender, Control).Capture = False
        ' Releasing either arrow stops repeating.
        _repeatTimer.Enabled = False
    End Sub

#Region "Repeating Scrolling Arrows"
    ' System message have a specific repeat order, and that is too linear for good mouse control
    Private WithEvents _repeatTimer As New Timer()
    Private WithEvents _scrollTimer As New Timer() With {.Interval = _repeatTimer_EndInteval}
    Private _lastScrolllIndex As Integer = -1
    Private _repeatControl As Rectangle ' Screen bounds of the pressed arrow button
    Private _repeatAmount As Integer    ' < 0 to scroll up, > 0 to scroll down, 0 to do nothing
    Private Const _repeatTimer_StartInterval As Integer = 500   ' How long before the timer first repeats
    Private Const _repeatTimer_EndInteval As Integer = 50       ' How short of an interval is it before the timer repeats no further

    '''<inheritdoc cref="MouseEventArgs" />
    Private Sub _repeatTimer_Tick(sender As Object, e As EventArgs) Handles _repeatTimer.Tick
        If _DoRepeat() Then
            If _repeatTimer.Interval > _repeatTimer_EndInteval Then
                ' The interval halves each tick down to a floor of 50: 500, 250, 125, 62, 50.
                _repeatTimer.Interval = Math.Max(_repeatTimer_EndInteval, _repeatTimer.Interval \ 2)
            End If
        Else
            _repeatTimer.Enabled = False
        End If
    End Sub

    '''<summary>Scrolls the list by _repeatAmount while the mouse is over the pressed arrow</summary>
    '''<returns>False if no further scroll is possible, otherwise true</returns>
    Private Function _DoRepeat() As Boolean
        ' While the pointer is off the pressed arrow, nothing scrolls. True is still returned, so
        ' repeating resumes when the pointer comes back.
        If _repeatControl.Contains(MousePosition) Then
            Dim newIndex As Integer = ItemBox.TopIndex + _repeatAmount
            If newIndex < 0 OrElse newIndex + VisibleItemCount > ItemBox.Items.Count Then
                Return False
            Else
                ItemBox.TopIndex = newIndex
                _UpdateUI()
                ' This result decides whether the repeat timer keeps running.
                Return newIndex > 0 AndAlso newIndex + 1 < ItemBox.Items.Count
            End If
        Else
            Return True
        End If
    End Function

    '''<summary>Watches for the list scrolling</summary>
    Private Sub _scrollTimer_Tick(sender As Object, e As EventArgs) Handles _scrollTimer.Tick
        ' The arrow states are only refreshed when the top index differs from the last one seen.
        If _lastScrolllIndex <> ItemBox.TopIndex Then
            _lastScrolllIndex = ItemBox.TopIndex
            _UpdateUI()
        End If
    End Sub
#End Region

#Region "Watch for the selection changing"
    Private Sub _ItemBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ItemBox.SelectedIndexChanged
        ' The event is re-raised with Me as the sender, so handlers see this control rather than
        ' the inner list box.
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

    Private Sub _ItemBox_SelectedValueChanged(sender As Object, e As EventArgs) Handles ItemBox.SelectedValueChanged
        RaiseEvent SelectedItemChanged(Me, e)
    End Sub

#End Region

    '''<summary>Checks the Min/Max index values for the UpDownList and updates the arrows</summary>
    Private Sub _UpdateUI()
        ' An Up arrow is disabled when the top row is item 0. A Down arrow is disabled once the
        ' last item is visible.
        Dim canGoDown As Boolean = ItemBox.TopIndex = 0
        Dim canGoUp As Boolean = ItemBox.TopIndex + VisibleItemCount >= ItemBox.Items.Count

        ' Which physical button gets which test depends on LeftIsDown.
        If LeftArrow.Direction = ArrowDirection.Down Then
            LeftArrow.Enabled = Not canGoUp
            RightArrow.Enabled = Not canGoDown
        Else
            LeftArrow.Enabled = Not canGoDown
            RightArrow.Enabled = Not canGoUp
        End If
    End Sub

    '''<summary>A IList representation of a ListBox.ObjectCollection</summary>
    Public Class ObjectCollection
        Implements System.Collections.IList
        Implements ICollection
        Implements IEnumerable

        ''' <summary>
        ''' The collection holds no items itself. Every member reads from or writes to the owner's
        ''' ItemBox.Items.
        ''' </summary>
        Private ReadOnly _owner As UpDownList
        Private ReadOnly _syncroot As New Object
        Public Sub New(owner As UpDownList)
            _owner = owner
        End Sub
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return _owner.ItemBox.Items.Count
            End Get
        End Property
        Public ReadOnly Property IsFixedSize() As Boolean Implements IList.IsFixedSize
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property IsReadOnly() As Boolean Implements IList.IsReadOnly
            Get
                Return _owner.ItemBox.Items.IsReadOnly
            End Get
        End Property
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property
        Public Property Item(index As Integer) As Object Implements IList.Item
            Get
                Return _owner.ItemBox.Items(index)
            End Get
            Set(value As Object)
                _owner.ItemBox.Items(index) = value
            End Set
        End Property
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' This lock object belongs to the wrapper, not to the inner list box.
                Return _syncroot
            End Get
        End Property

        '''<summary>A typical AddRange, for an enumerated set</summary>
        '''<param name="values">An enumerated list of values to add</param>
        Public Sub AddRange(values As ObjectCollection)
            ' Items are added one at a time, and the arrows are refreshed once at the end.
            For Each o As Object In values
                _owner.ItemBox.Items.Add(o)
            Next

            _owner._UpdateUI()
        End Sub

        '''<summary>A LINQ-accessible list of values</summary>
        '''<param name="values">An enumerated list of values to add</param>
        Public Sub AddRange(values As IEnumerable(Of Object))
            _owner.ItemBox.Items.AddRange(values.ToArray())

            _owner._UpdateUI()
        End Sub

        '''<summary>A typical AddRange, for an array</summary>
        '''<param name="values">An array of values to add</param>
        Public Sub AddRange(values As Object())
            _owner.ItemBox.Items.AddRange(values)

            _owner._UpdateUI()
        End Sub

        '''<inheritdoc />
        Public Sub Clear() Implements IList.Clear
            _owner.ItemBox.Items.Clear()

            _owner._UpdateUI()
        End Sub

        Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
            _owner.ItemBox.Items.CopyTo(array, index)
        End Sub


        '''<inheritdoc />
        Public Sub Insert(index As Integer, value As Object) Implements IList.Insert
            _owner.ItemBox.Items.Insert(index, value)

            _owner._UpdateUI()
        End Sub


        '''<inheritdoc />
        Public Sub Remove(value As Object) Implements IList.Remove
            _owner.ItemBox.Items.Remove(value)

            _owner._UpdateUI()
        End Sub


        '''<inheritdoc />
        Public Sub RemoveAt(index As Integer) Implements IList.RemoveAt
            _owner.ItemBox.Items.RemoveAt(index)

            _owner._UpdateUI()
        End Sub

        '''<inheritdoc />
        Public Function Add(value As Object) As Integer Implements IList.Add
            Dim retVal As Integer = _owner.ItemBox.Items.Add(value)

            ' Every change to the items refreshes the arrows, so their enabled state tracks the
            ' item count.
            _owner._UpdateUI()

            Return retVal
        End Function

        '''<inheritdoc />
        Public Function Contains(value As Object) As Boolean Implements IList.Contains
            Return _owner.ItemBox.Items.Contains(value)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _owner.ItemBox.Items.GetEnumerator()
        End Function

        '''<inheritdoc />
        Public Function IndexOf(value As Object) As Integer Implements IList.IndexOf
            Return _owner.ItemBox.Items.IndexOf(value)
        End Function
    End Class
End Class
End Namespace
