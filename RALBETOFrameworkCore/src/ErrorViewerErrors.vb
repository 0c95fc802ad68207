' Shows hardware alarms as rows of description, user and timestamp in a detail list and sorts them
' when a header is clicked. On load the list is set to owner-drawn detail view, sorted newest
' first by date. The first call to LoadAlarms adds the columns and sizes them to the scroll panel.
' Every call replaces all rows and mirrors each one into the viewer's store. Items rebuilds alarm
' objects from the row text, so the shown text is the only data kept.
Imports System.ComponentModel

Public Class ErrorViewerErrors
    Public Sub New()
        InitializeComponent()
        ' The header-click handler is only attached at run time, never in the designer.
        If Not UI.Helper.DesignMode Then
            AddHandler Me.ErrorViewer.ColumnClick, AddressOf Me._GridViewColumnClickHandler
        End If
    End Sub

    ''' <summary>
    ''' These indices must match both the order of the columns added in _SetupViewer and the order
    ''' of the sub-items built in _GetGridViewListViewItem.
    ''' </summary>
    Private Const _ALARM_DESCRIPTION_COLUMN As Integer = 0
    Private Const _USER_NAME_COLUMN As Integer = 1
    Private Const _ALARM_DATE_TIME_COLUMN As Integer = 2

    ''' <summary>
    ''' Becomes True only after a LoadAlarms call gets through without an exception, so a failed
    ''' first call adds the columns again on the next one.
    ''' </summary>
    Private _setup As Boolean = False

    Private Sub ErrorViewerErrorLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not UI.Helper.DesignMode AndAlso Not Me.DesignMode Then
            Me._ConfigureToGrid()
        End If
    End Sub

    Private Sub _I18NUpdate()

    End Sub

    Private Sub _GridViewColumnClickHandler(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs)
        ' There is one shared sort direction, not one per column, so a click on a new column flips
        ' the previous direction: after load it is Descending, and a first click on the user
        ' column sorts Ascending.
        Me.ErrorViewer.HeaderClicked = e.Column
        'Toggle the sorting direction of the column.
        Me.ErrorViewer.Sorting = If(Me.ErrorViewer.Sorting = Windows.Forms.SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)

        Select Case e.Column
            Case _ALARM_DESCRIPTION_COLUMN
                Me.ErrorViewer.ListViewItemSorter = New ListViewItemStringComparer(e.Column, Me.ErrorViewer.Sorting)
            Case _USER_NAME_COLUMN
                Me.ErrorViewer.ListViewItemSorter = New ListViewItemStringComparer(e.Column, Me.ErrorViewer.Sorting)
            ' Timestamps are stored as "G" text, which does not sort by time as a string, so this
            ' column needs the date comparer.
            Case _ALARM_DATE_TIME_COLUMN
                Me.ErrorViewer.ListViewItemSorter = New ListViewItemDateComparer(e.Column, Me.ErrorViewer.Sorting)
        End Select

        'Call the sort method to manually sort.
        Me.ErrorViewer.Sort()
        Me.ErrorViewer.Invalidate()
    End Sub

    Private Sub _ConfigureToGrid()
        _ConfigureToGrid(True, Me.ScrollPanel.Width)
    End Sub

    Private Sub _ConfigureToGrid(asGrid As Boolean, offset As Integer)
        Try
            ' The Finally block turns column resizing back on even if a setting below throws.
            Me.ErrorViewer.SuspendColumnResize = True
            Me.ErrorViewer.View = View.Details
            Me.ErrorViewer.OwnerDraw = True 'gives away drawing details to grid view handlers
            Me.ErrorViewer.Sorting = SortOrder.Descending
            Me.ErrorViewer.ListViewItemSorter = New ListViewItemDateComparer(_ALARM_DATE_TIME_COLUMN, Me.ErrorViewer.Sorting)
            Me.ErrorViewer.HeaderClicked = _ALARM_DATE_TIME_COLUMN
        Finally
            Me.ErrorViewer.SuspendColumnResize = False
        End Try
    End Sub

    Public Sub Clear()
        Me.ErrorViewer.Items.Clear()
        Me.ErrorViewer.ClearStore()
        ' Passing an empty sequence still runs the first-call setup, so Clear on a fresh control
        ' adds the columns and marks it set up.
        Me.LoadAlarms(Enumerable.Empty(Of HardwareAlarmBase))
    End Sub

    Public Sub LoadAlarms(alarms As IEnumerable(Of HardwareAlarmBase))
        Try
            If Not Me._setup Then
                Me._SetupViewer()
            End If
            Me._AddAlarms(alarms)
            If Not Me._setup Then
                ' Columns are sized only on the first load, so later loads keep any widths set
                ' since then.
                Me.ErrorViewer.ResizeColumns(Me.ScrollPanel.Width)
            End If
            Me._setup = True
        Catch
            'problem accessing one of the data elements, it is existing in memory of 
            'FileManifest, so something is odd with race condtiions or something
            'just don't do anything
        End Try
    End Sub

    Private Sub _AddAlarms(alarms As IEnumerable(Of HardwareAlarmBase))
        Try
            ' Existing rows are replaced, not appended to. An exception partway through is
            ' swallowed and leaves only the rows added so far.
            Me.ErrorViewer.Items.Clear()
            Me.ErrorViewer.ClearStore()
            For Each err As HardwareAlarmBase In alarms
                ' "G" formats with the current culture, and Items reads the text back with
                ' Date.TryParse in that same culture.
                Dim listviewItem As ListViewItem = _GetGridViewListViewItem(err.Text, err.User.Name, err.TimeStamp.ToString("G"))
                Me.ErrorViewer.Items.Add(listviewItem)
                Me.ErrorViewer.AddToStore(listviewItem)
            Next
        Catch
        End Try
    End Sub

    Private Sub _SetupViewer()
        ' ListView.Clear removes the columns as well as the items, so the three columns below are
        ' the only ones.
        Me.ErrorViewer.Clear()
        Me.ErrorViewer.ClearStore()

        'can't FindResource here as the resource assembly may not be loaded
        Me.ErrorViewer.Columns.Add(LanguageI18N.I18N_ErrorDescription, -2, HorizontalAlignment.Left)
        ' A width of -2 sizes the column to fit its header text.
        Me.ErrorViewer.Columns.Add(LanguageI18N.I18N_User, -2, HorizontalAlignment.Left)
        Me.ErrorViewer.Columns.Add(LanguageI18N.I18N_DateTime, -2, HorizontalAlignment.Left)
    End Sub

    Public ReadOnly Property Items As IEnumerable(Of HardwareAlarmBase)
        Get
            Return Me.ErrorViewer.Items.OfType(Of ListViewItem).Select(Function(l)
                                                                           Dim date1 As Date = Date.MinValue
                                                                           ' Rows whose timestamp text will not parse are
                                                                           ' returned as Nothing and dropped by the Where. The
                                                                           ' query is lazy and reads the current rows each time
                                                                           ' it is enumerated.
                                                                           If Date.TryParse(l.SubItems(_ALARM_DATE_TIME_COLUMN).Text, date1) Then
                                                                               Return New HardwareAlarmBase With {.Text = l.SubItems(_ALARM_DESCRIPTION_COLUMN).Text, .User = New User(l.SubItems(_USER_NAME_COLUMN).Text), .TimeStamp = Date.Parse(l.SubItems(_ALARM_DATE_TIME_COLUMN).Text)}
                                                                           End If
                                                                           Return Nothing
                                                                       End Function).Where(Function(l) l IsNot Nothing)
        End Get
    End Property

    Private Function _GetGridViewListViewItem(alarmDescription As String, userName As String, alarmTimeStamp As String) As ListViewItem
        Dim listViewItem As ListViewItem = New ListViewItem With {.Text = alarmDescription}
        ' Each sub-item's Tag holds its own column index.
        listViewItem.SubItems(_ALARM_DESCRIPTION_COLUMN).Tag = _ALARM_DESCRIPTION_COLUMN
        Dim listViewSubItem As ListViewItem.ListViewSubItem = New ListViewItem.ListViewSubItem()
        listViewSubItem.Text = userName
        listViewSubItem.Tag = _USER_NAME_COLUMN
        listViewItem.SubItems.Add(listViewSubItem)
        listViewSubItem = New ListViewItem.ListViewSubItem()
        listViewSubItem.Text = alarmTimeStamp
        listViewSubItem.Tag = _ALARM_DATE_TIME_COLUMN
        listViewItem.SubItems.Add(listViewSubItem)

        Return listViewItem
    End Function

End Class
