''' <summary>
''' Custom flow layout panel.
'''   1. Has AutoSize support. When controls are resized, panel autosizes to fit.
'''   2. The AutoSize resize of taller children is performed before any child is resized.
'''      This addresses cases where:
'''        a. Child control is dynamically made taller, or
'''        b. Sibling above a large child grows in size, pushing it lower and beyond the 
'''           bottom of the panel.
''' 
''' Standard FlowLayoutPanel control
'''   1. Does not support AutoSize.
'''   2. Control resize is top down. Tall child controls sometimes overlap shorter following controls.
''' </summary>
Public Class FleauxLayoutPanel
    Inherits Panel

#Region "Member variables"

    Private _layoutEngine As New FleauxLayoutEngine
    Private _preferredSize As Size = Size.Empty

#End Region

#Region "Constructors"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets the layout engine to use.
    ''' This is always a FleauxLayoutEngine.
    ''' </summary>

    Public Overrides ReadOnly Property LayoutEngine As System.Windows.Forms.Layout.LayoutEngine
        Get
            Return _layoutEngine
        End Get
    End Property

#End Region

#Region "Public Overrides"
    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        ' Any child resize re-runs the layout, so the rows and the preferred size track children
        ' that grow or shrink after being added.
        AddHandler e.Control.SizeChanged, AddressOf child_SizeChanged
    End Sub

    Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
        MyBase.OnControlRemoved(e)
        RemoveHandler e.Control.SizeChanged, AddressOf child_SizeChanged
    End Sub

    ''' <summary>
    ''' Returns the size of the panel.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Overridden to support autosize.</remarks>
    Overrides Function GetPreferredSize(proposedSize As Size) As Size
        ' This returns the size from the last Layout pass, raised to MinimumSize. proposedSize is
        ' ignored. Before the first layout, _preferredSize is Size.Empty, so the result is
        ' MinimumSize.
        Dim result As Size = New Size(Math.Max(MyBase.MinimumSize.Width, _preferredSize.Width),
                                      Math.Max(MyBase.MinimumSize.Height, _preferredSize.Height))
        Return result
    End Function

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Layout in response to the control resizing.
    ''' </summary>
    Private Sub child_SizeChanged(sender As Object, e As EventArgs)
        PerformLayout()
    End Sub

#End Region

#Region "FleauxLayoutEngine"

    ''' <summary>
    ''' Custom flow layout engine.
    ''' </summary>
    Private Class FleauxLayoutEngine
        Inherits System.Windows.Forms.Layout.LayoutEngine

        Public Overrides Function Layout(container As Object, layoutEventArgs As LayoutEventArgs) As Boolean
            Dim panel As FleauxLayoutPanel = CType(container, FleauxLayoutPanel)
            Dim displayRect As Rectangle = panel.DisplayRectangle

            Dim position As Point = displayRect.Location

            Dim startOfNextRowY As Integer = position.Y
            Dim maxHeightY As Integer = position.Y

            For Each child As Control In panel.Controls
                If Not child.Visible Then
                    Continue For
                End If
                ' Start a new row if control will extend past right edge.
                If position.X + child.Margin.Horizontal + child.Width >= displayRect.Right Then
                    position.X = displayRect.Location.X
                    ' The new row starts below the lowest bottom edge seen so far, including
                    ' bottom margins.
                    position.Y = maxHeightY
                    startOfNextRowY = maxHeightY
                End If

                position.Offset(child.Margin.Left, child.Margin.Top)

                child.Location = position

                ' Auto size tall children before any controls are resized.
                ' This addresses cases where:
                '    1. Child control is dynamically made taller, or
                '    2. Sibling above a large child grows in size, pushing it lower and beyond the bottom of the panel.
                If child.AutoSize Then
                    ' Setting Size can raise this child's SizeChanged, which asks the panel for
                    ' another layout.
                    child.Size = child.GetPreferredSize(displayRect.Size)
                End If

                ' This is the bottom edge including the bottom margin. It is taken after any
                ' AutoSize resize, so a child that just grew pushes the next row down.
                Dim potentialNewRowStartY As Integer = position.Y + child.Height + child.Margin.Bottom
                If potentialNewRowStartY > maxHeightY Then
                    maxHeightY = potentialNewRowStartY
                End If

                ' Update location for next control. At least for now, we always only progress rightwards rather than downwards.
                position.X += child.Width + child.Margin.Right
                ' This undoes the top-margin offset, so every child in a row starts from the same
                ' row top.
                position.Y = startOfNextRowY
            Next

            ' The height changes by however much the content overflows or underfills the display
            ' rectangle; the width is kept. Example: with Height 200, DisplayRectangle Y=10 and
            ' Height 180, and content ending at 250, the preferred height is 200+(250-10)-180 = 260.
            panel._preferredSize = New Size(panel.Width, panel.Height + (maxHeightY - displayRect.Y) - displayRect.Height)

            ' True asks the parent to lay out again, so an AutoSize panel picks up its new
            ' preferred size.
            Return panel.AutoSize
        End Function

    End Class

#End Region

End Class
