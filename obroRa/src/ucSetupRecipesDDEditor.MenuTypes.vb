Partial Public Class ucSetupRecipesDDEditor

    ''' <summary>
    ''' A sequence item that can be dragged from the editor's menu; Item names the step item.
    ''' </summary>
    Public Class MenuItem
        Inherits PictureBox
        Public Property Item As SSE.Item

        Public Sub New()
            SizeMode = PictureBoxSizeMode.AutoSize
            Cursor = Cursors.Hand
        End Sub
    End Class

    ''' <summary>
    ''' A group of menu items laid out in a row.
    ''' </summary>
    Public Class MenuGroup
        Inherits FlowLayoutPanel

        Public Sub New()
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            WrapContents = False
        End Sub
    End Class

    ''' <summary>
    ''' Grid of menu groups (even columns) with empty gutter columns of GutterWidth between them.
    ''' </summary>
    Public Class MenuGroupPanel
        Inherits TableLayoutPanel

        Private _gutterWidth As Integer

        Public Property GutterWidth As Integer
            Get
                Return _gutterWidth
            End Get
            Set(value As Integer)
                _gutterWidth = value
                _ApplyGutters()
            End Set
        End Property

        Public Sub New()
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim column = GetColumn(e.Control)
            If column >= ColumnCount Then ColumnCount = column + 1
            Dim row = GetRow(e.Control)
            If row >= RowCount Then RowCount = row + 1
            _ApplyGutters()
        End Sub

        Private Sub _ApplyGutters()
            ColumnStyles.Clear()
            For i = 0 To ColumnCount - 1
                If i Mod 2 = 1 Then
                    ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, _gutterWidth))
                Else
                    ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' State of the editor's plot.
    ''' </summary>
    Private Class PlotContext
    End Class

    ''' <summary>
    ''' Where a dragged item would be dropped.
    ''' </summary>
    Private Class _DropZone
        ''' <summary>The step dropped on, or the place of the new step.</summary>
        Public ReadOnly StepIndex As Integer
        Public ReadOnly OnStep As Boolean

        Public Sub New(stepIndex As Integer, onStep As Boolean)
            Me.StepIndex = stepIndex
            Me.OnStep = onStep
        End Sub
    End Class
End Class
