''' <summary>
''' A navigation bar with previous/next buttons, and a central button for prior selection
''' access.
''' </summary>
Public Class NavigationBar

#Region " PUBLIC INTERFACE "

    ''' To put logic for displaying itemas in selection.
    Public Delegate Function TextLabelDelegate(ByVal content As Object) As Object
    ''' Selection clicked event handler.
    Public Event SelectionClicked As EventHandler
    ''' Selection changed event handler.
    Public Event SelectionChanged As EventHandler
    ''' Default text delegate to display items in selection.
    '''
    ''' <param name="content">Content</param>
    ''' <returns>Function result</returns>
    Public Function DefaultTextLabelDelegate(ByVal content As Object) As Object
        Return content.ToString
    End Function
    ''' Gets or sets the delegate to display the items in selection.
    Public MyTextLabeler As TextLabelDelegate
    ''' Gets or sets the options.
    Public Property Options As Object()
        Get
            Return _options
        End Get
        Set(value As Object())
            ' Reading SelectionIndex before _options is replaced finds the current selection in
            ' the old array, so its position can carry over to the new one.
            Dim lastIndex As Integer = SelectionIndex
            _options = value
            ' An index of -1 means the current selection is not in the old array, so the first
            ' item is chosen; on an empty array the SelectionIndex setter leaves the selection as
            ' it was.
            If lastIndex = -1 Then
                SelectionIndex = 0
            ElseIf lastIndex >= value.Count Then
                ' The index is clamped to the new end. For example, a selection at index 5 becomes
                ' index 2 when three options are assigned.
                SelectionIndex = value.Count - 1
            Else
                ' The same position is reapplied to the new array, and SelectionChanged is raised
                ' only if the object there is a different reference.
                SelectionIndex = lastIndex
            End If

            ' With zero or one option, all three buttons are disabled. Each Enabled change on the
            ' arrow buttons swaps their image through btZone_EnabledChange.
            btNextZone.Enabled = value.Count > 1
            btPreviousZone.Enabled = btNextZone.Enabled
            btSelection.Enabled = btNextZone.Enabled
        End Set
    End Property
    ''' Gets or sets the selection, raising SelectionChanged event if changed.
    Public Property Selection As Object
        Get
            Return btSelection.Tag
        End Get
        Set(value As Object)

            ' Nothing is ignored, so this property cannot clear the selection.
            If value Is Nothing Then Exit Property
            If MyTextLabeler Is Nothing Then
                Me.MyTextLabeler = Function(o)
                                       Return o.ToString
                                   End Function
            End If
            ' The label text is refreshed on every assignment, even when the same object is set
            ' again, so a changed MyTextLabeler takes effect on reassignment.
            btSelection.Text = CStr(MyTextLabeler.Invoke(value))
            ' IsNot compares references, so an equal but distinct object still replaces Tag and
            ' raises SelectionChanged.
            If btSelection.Tag IsNot value Then
                btSelection.Tag = value
                RaiseEvent SelectionChanged(Me, New EventArgs)
            End If

        End Set
    End Property
    ''' Gets or sets the value of Selection through its array index.
    Public Property SelectionIndex As Integer
        Get
            ' The result is -1 when the selection is not found in Options, including when Options
            ' is empty.
            Return Array.IndexOf(Options, Selection)
        End Get
        Set(value As Integer)
            ' An out-of-range index is silently ignored instead of throwing.
            If value < 0 OrElse value >= Options.Count Then Exit Property
            Selection = Options(value)
        End Set
    End Property

#End Region

#Region " PRIVATE INTERFACE "

    Private _imgNextDisabled As Image = Nothing
    Private _imgNextEnabled As Image = Nothing
    Private _imgPrevDisabled As Image = Nothing
    Private _imgPrevEnabled As Image = Nothing
    Private _options() As Object = {}

#Region " METHODS "

    Private Sub btNextZone_Click(sender As Object, e As EventArgs) Handles btNextZone.Click

        Dim currentSelection = Array.IndexOf(Options, Selection)
        ' The index wraps forward. With three options and the selection at index 2, it becomes 3,
        ' equals Count and resets to 0.
        If currentSelection = -1 Then
            currentSelection = 0
        Else
            currentSelection += 1
            If currentSelection = Options.Count Then currentSelection = 0
        End If
        Selection = Options(currentSelection)

    End Sub

    Private Sub btPreviousZone_Click(sender As Object, e As EventArgs) Handles btPreviousZone.Click

        Dim currentSelection = Array.IndexOf(Options, Selection)
        ' Index 0, or a selection not found in Options, wraps to the last item. With three
        ' options, that is index 2.
        If currentSelection <= 0 Then
            currentSelection = Options.Count - 1
        Else
            currentSelection -= 1
        End If
        Selection = Options(currentSelection)

    End Sub

    Private Sub btSelection_Click(sender As Object, e As EventArgs) Handles btSelection.Click

        RaiseEvent SelectionClicked(Me, New EventArgs)

    End Sub

    Private Sub btZone_EnabledChange(sender As Object, e As EventArgs) Handles btNextZone.EnabledChanged, btPreviousZone.EnabledChanged

        UpdateButtonImage(sender)

    End Sub

    Private Sub UpdateButtonImage(button As Button)

        ' Any button other than btNextZone is treated as the previous button.
        If button Is btNextZone Then
            button.Image = IIf(button.Enabled, _imgNextEnabled, _imgNextDisabled)
        Else
            button.Image = IIf(button.Enabled, _imgPrevEnabled, _imgPrevDisabled)
        End If

    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)

        MyBase.OnSizeChanged(e)

        ' Images are rebuilt on the first sizing, while there are none yet, and whenever the
        ' height differs from row 0. Setting columns 0 and 4 to the height keeps both arrow
        ' buttons square.
        If Me.btPreviousZone.Image Is Nothing OrElse Me.Height <> Me.tlpContent.RowStyles(0).Height Then

            Me.tlpContent.RowStyles(0).Height = Me.Height
            Me.tlpContent.ColumnStyles(0).Width = Me.Height
            Me.tlpContent.ColumnStyles(4).Width = Me.Height

            ' Pen width and inset scale with the height. At a height of 40, the width is 4 and the
            ' inset is 10, so the previous arrow runs (30,10), (10,20), (30,30).
            Dim penNormal As New Pen(Color.White, Me.Height / 10)
            Dim penDisabled As New Pen(Color.Black, Me.Height / 10)
            Dim inset As Integer = Me.Height / 4
            Dim linesPrevious() As PointF = {
                New PointF(Me.Height - inset, inset),
                New PointF(inset, Me.Height / 2),
                New PointF(Me.Height - inset, Me.Height - inset)
            }
            Dim linesNext() As PointF = {
                New PointF(inset, inset),
                New PointF(Me.Height - inset, Me.Height / 2),
                New PointF(inset, Me.Height - inset)
            }

            ' The old images are disposed only after the new ones are assigned, so a button never
            ' shows a disposed image.
            Dim oldImages() As Image = {Me._imgNextDisabled, Me._imgNextEnabled, Me._imgPrevDisabled, Me._imgPrevEnabled}
            Me._imgNextDisabled = CreateButtonImage(Me.btNextZone.BackColor, penDisabled, inset, linesNext)
            Me._imgNextEnabled = CreateButtonImage(Me.btNextZone.BackColor, penNormal, inset, linesNext)
            Me._imgPrevDisabled = CreateButtonImage(Me.btPreviousZone.BackColor, penDisabled, inset, linesPrevious)
            Me._imgPrevEnabled = CreateButtonImage(Me.btPreviousZone.BackColor, penNormal, inset, linesPrevious)
            penNormal.Dispose()
            penDisabled.Dispose()
            UpdateButtonImage(Me.btNextZone)
            UpdateButtonImage(Me.btPreviousZone)
            For Each oldImage As Image In oldImages
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Next

        End If

    End Sub

    Private Function CreateButtonImage(backColor As Color, pen As Pen, inset As Integer, lines() As PointF) As Image

        ' The bitmap is Height by Height, matching the coordinates of the line points. The
        ' Graphics object is disposed before returning, and the caller owns the image.
        Dim img = New Bitmap(Me.Height, Me.Height)
        With Graphics.FromImage(img)

            .Clear(backColor)
            .DrawLines(pen, lines)
            .Dispose()

        End With

        Return img

    End Function

#End Region

#End Region

End Class
