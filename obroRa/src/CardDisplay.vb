' Shows a scrollable WinForms list of card rows, one per CardInfo, under a header whose labels are
' localized when the control loads. On load it enables vertical scrolling and builds the rows
' through the subclass's parameterless BuildDisplay. It then subscribes to PMAC.PollCompleted.
' BuildDisplay(cardInfos) creates the rows and records each row's Info in _cardRows. UpdateDisplay
' later copies Counts and Measurement into those same objects by position on a background task.
' The test routines drive the same objects with synthetic increments every 100 ms until a parent
' change cancels them.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Linq
Imports System.Threading
Imports System.Windows.Forms
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public MustInherit Class CardDisplay

#Region " Members "

    Private _verticalScroller As VerticalScroller
    ''' <summary>
    ''' Holds each built row's Info in creation order, which is grouped by Name; for example, input
    ''' names Card 1, Card 2, Card 1 give the order Card 1, Card 1, Card 2. UpdateDisplay pairs by
    ''' this order, so a source must arrive in the same order.
    ''' </summary>
    Private _cardRows As New List(Of CardInfo)
    ''' <summary>
    ''' Replaced on every UpdateDisplay call, so cancelling it stops only the most recent update
    ''' task.
    ''' </summary>
    Private _updateCancelTokenSource As CancellationTokenSource
    Private _testCancelTokenSource As CancellationTokenSource
    Private _measurementIsDigital As Boolean

#End Region

#Region " UI "

    ''' <summary>
    ''' The scroller is enabled before the rows are built, and the poll handler is attached only
    ''' after the display exists.
    ''' </summary>
    Private Sub CardDisplay_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        _verticalScroller = VerticalScroller.EnableScrolling(CardRowsViewPort)
        Helper.FillInParent(Me)

        _InitializeI18N()
        BuildDisplay()

        AddHandler PMAC.PollCompleted, AddressOf PollingActionHandler
    End Sub

    Private Sub _InitializeI18N()
        MainHeader.CardName.Text = LanguageI18N.I18N_Card
        MainHeader.CardInputNumber.Text = LanguageI18N.I18N_CardInputNumber
        MainHeader.SignalNumber.Text = LanguageI18N.I18N_ConnectorPinNum
        MainHeader.Voltage.Text = LanguageI18N.I18N_Voltage
        MainHeader.Counts.Text = LanguageI18N.I18N_Counts
    End Sub


#End Region

#Region " Test Data Updating "

    ''' <summary>
    ''' Mutates the rows' own Info objects directly rather than going through UpdateDisplay. On each
    ''' pass Counts rises by 1 and Measurement by 1 when digital or by 0.1 otherwise. Cancelling it
    ''' also cancels any pending update task.
    ''' </summary>
    Protected Sub RunTestBind()
        _testCancelTokenSource = New CancellationTokenSource()

        Task.Run(Sub()
                     Try
                         Do
                             If _testCancelTokenSource IsNot Nothing Then _testCancelTokenSource.Token.ThrowIfCancellationRequested()

                             For Each cardInfo As CardInfo In _cardRows
                                 cardInfo.Counts += 1
                                 cardInfo.Measurement += If(MeasurementIsDigital, 1, 0.1)
                             Next

                             Thread.Sleep(100)
                         Loop
                     Catch ex As OperationCanceledException
                         ' eat it
                         If _updateCancelTokenSource IsNot Nothing Then _updateCancelTokenSource.Cancel()
                     End Try
                 End Sub, _testCancelTokenSource.Token)
    End Sub

    ''' <summary>
    ''' Mutates the caller's objects and then pushes them through UpdateDisplay on every pass. Each
    ''' pass starts a new update task and replaces _updateCancelTokenSource.
    ''' </summary>
    Protected Sub RunTestUpdate(cardInfos As IEnumerable(Of CardInfo))
        _testCancelTokenSource = New CancellationTokenSource()

        Task.Run(Sub()
                     Try
                         Do
                             If _testCancelTokenSource IsNot Nothing Then _testCancelTokenSource.Token.ThrowIfCancellationRequested()

                             For Each cardInfo As CardInfo In cardInfos
                                 cardInfo.Counts += 1
                                 cardInfo.Measurement += If(MeasurementIsDigital, 1, 0.1)
                             Next

                             UpdateDisplay(cardInfos)
                             Thread.Sleep(100)
                         Loop
                     Catch ex As OperationCanceledException
                         ' eat it
                     End Try
                 End Sub, _testCancelTokenSource.Token)
    End Sub

#End Region

#Region " Create/Update Method "

    ''' <summary>
    ''' Any change of parent cancels both background loops. The poll handler is removed only when
    ''' the control is detached, meaning Parent becomes Nothing.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)

        If Me.Parent Is Nothing Then
            RemoveHandler PMAC.PollCompleted, AddressOf PollingActionHandler
        End If

        If _testCancelTokenSource IsNot Nothing Then _testCancelTokenSource.Cancel()
        If _updateCancelTokenSource IsNot Nothing Then _updateCancelTokenSource.Cancel()
    End Sub

    Protected Sub BuildDisplay(cardInfos As IEnumerable(Of CardInfo))
        ' if no info then just bail
        If cardInfos Is Nothing Then Return

        ' _cardRows is replaced before the old rows go away, so a running update then walks the
        ' new, filling list.
        _cardRows = New List(Of CardInfo)()

        ' clear them out core or nothing will be cleaned up
        For Each oldRow As Control In CardRowsContentPanel.Controls.Cast(Of Control)().ToList()
            oldRow.Dispose()
        Next
        CardRowsContentPanel.Controls.Clear()
        Dim sizeF As New SizeF
        Dim g = CreateGraphics()
        sizeF = g.MeasureString("0000", MainHeader.Font)
        ' The header is 1.2 times the height of "0000" in its own font.
        MainHeader.Height = CInt(sizeF.Height * 1.2)

        'Build rows by cardName
        For Each cardNameGroup As IGrouping(Of String, CardInfo) In cardInfos.GroupBy(Function(c) c.Name)
            ' Only the first input of a card shows the card name and the top divider. InputNumber
            ' "1" or "A10" qualifies, while "12" does not. Width is taken from Parent, so a parent
            ' must already be set.
            For Each cardInfo As CardInfo In cardNameGroup
                ' Create row
                Dim row = New CardRow(cardInfo) With {
                    .Width = Parent.Width,
                    .ShowCardName = cardInfo.InputNumber.StartsWith("A1") OrElse cardInfo.InputNumber = "1",
                    .DisplayTopDivider = cardInfo.InputNumber.StartsWith("A1") OrElse cardInfo.InputNumber = "1",
                    .MeasurementIsDigital = MeasurementIsDigital
                }
                ' now recalculate.  Calculate needs to happen after show card name. The text
                ' row gets the text's height; the top and bottom divider rows come on top of it.
                sizeF = g.MeasureString("0000", row.Font)
                ' For example, a 15-pixel text height with 2-pixel divider rows gives a row height
                ' of 19.
                row.Height = CInt(sizeF.Height + row.MainLayoutPanel.RowStyles(0).Height + row.MainLayoutPanel.RowStyles(2).Height)
                _cardRows.Add(row.Info)

                ' watch for proper dockings
                CardRowsContentPanel.Controls.Add(row)
            Next
        Next
        g.Dispose()
    End Sub

    Protected Sub HideCountsColumn()
        _HideColumn("Counts")
    End Sub

    Protected Sub _HideColumn(columnName As String)
        ' Finds the header label with that Name and takes its column index. It then zeroes that
        ' column in the header and in every CardRow, which relies on rows sharing the header's
        ' column layout. First throws if no label has that name.
        Dim index = MainHeader.MainLayoutPanel.GetColumn(ControlsHelpers.GetChildren(Of Label)(MainHeader.MainLayoutPanel).First(Function(l) l.Name = columnName))
        MainHeader.MainLayoutPanel.ColumnStyles(index).Width = 0

        For Each row As CardRow In ControlsHelpers.GetChildren(Of CardRow)(CardRowsViewPort)
            row.MainLayoutPanel.ColumnStyles(index).Width = 0
        Next
    End Sub

    Protected Sub SetMeasurementTitle(title As String)
        MainHeader.Voltage.Text = title
    End Sub

    ''' <summary>
    ''' The setter pushes the value to existing rows, while BuildDisplay applies it to rows created
    ''' later.
    ''' </summary>
    Protected Property MeasurementIsDigital As Boolean
        Get
            Return _measurementIsDigital
        End Get
        Set(value As Boolean)
            _measurementIsDigital = value
            For Each row As CardRow In ControlsHelpers.GetChildren(Of CardRow)(CardRowsViewPort)
                row.MeasurementIsDigital = _measurementIsDigital
            Next
        End Set
    End Property

#End Region

#Region " Update to GUI Time "


    Protected Sub UpdateDisplay(cardInfos As IEnumerable(Of CardInfo))
        ' if nothing then bail
        If cardInfos Is Nothing Then Return

        ' we can only update certain values here, we cannot change the name, input number, or
        ' signal number
        ' pass in just the values that needs to be updated, then in the end we will
        ' raise the values for the row to update itself.

        _updateCancelTokenSource = New CancellationTokenSource()

        Task.Run(Sub()
                     Try
                         Dim sourceEnumerator As IEnumerator(Of CardInfo) = cardInfos.GetEnumerator()
                         Dim rowEnumerator As IEnumerator(Of CardInfo) = _cardRows.GetEnumerator()
                         ' Because And does not short-circuit, both enumerators advance on every
                         ' test, and the loop stops at the shorter sequence. For example, 32
                         ' sources against 16 rows update 16 rows.
                         While sourceEnumerator.MoveNext() And rowEnumerator.MoveNext()
                             If _updateCancelTokenSource IsNot Nothing Then _updateCancelTokenSource.Token.ThrowIfCancellationRequested()
                             rowEnumerator.Current.Counts = sourceEnumerator.Current.Counts
                             rowEnumerator.Current.Measurement = sourceEnumerator.Current.Measurement
                         End While
                     Catch ex As OperationCanceledException
                         ' eat it
                     End Try
                 End Sub, _updateCancelTokenSource.Token)
    End Sub

#End Region

#Region " Testing Framwork Presence "

    ''' <summary>
    ''' Yields 32 items: Card 1 and Card 2 with inputs "1" through "16" each. For i = 3, the fourth
    ''' argument is 3 + 0.3 = 3.3.
    ''' </summary>
    Protected Iterator Function GetTestData() As IEnumerable(Of CardInfo)
        For i As Integer = 1 To 16
            Yield New CardInfo("Card 1", $"{i}", i, i + 0.1 * i, i)
        Next
        For i As Integer = 1 To 16
            Yield New CardInfo("Card 2", $"{i}", i, i + 0.1 * i, i)
        Next
    End Function

    ''' <summary>
    ''' Attached to PMAC.PollCompleted on load and removed when the control is detached.
    ''' </summary>
    Protected MustOverride Sub PollingActionHandler(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Called once from the Load handler. The override supplies the data, typically by calling
    ''' BuildDisplay(cardInfos).
    ''' </summary>
    Protected MustOverride Sub BuildDisplay()

#End Region

End Class
