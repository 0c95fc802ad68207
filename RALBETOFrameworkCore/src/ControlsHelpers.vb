''' <summary>
''' Recursive helpers for walking a WinForms control tree, down through every nested child or up
''' through the parent chain. The results are collected into lists. GetChildren returns Nothing
''' rather than an empty list when given Nothing.
''' </summary>
Public Module ControlsHelpers


    Public Function GetChildren(ByVal currentControl As Control) As IEnumerable(Of Control)

        Dim returnedControls As New List(Of Control)

        If currentControl Is Nothing Then
            Return Nothing
        End If

        ' Each child is added before its own descendants, so the result is in depth-first
        ' pre-order. For example, a panel holding a button comes out as panel, then button.
        For Each selectedControl As Control In currentControl.Controls
            returnedControls.Add(selectedControl)
            If selectedControl.HasChildren Then
                returnedControls.AddRange(GetChildren(selectedControl))
            End If
        Next
        Return returnedControls
    End Function

    Public Function GetChildren(Of T As Control)(ByVal currentControl As Control) As IEnumerable(Of Control)
        If currentControl Is Nothing Then
            Return Nothing
        End If
        ' TypeOf also matches subclasses of T. The result stays typed as Control, and the Where
        ' filter runs lazily over the already-built list.
        Return GetChildren(currentControl).Where(Function(c) TypeOf c Is T)
    End Function

    Public Function GetParents(ByVal currentControl As Control) As IEnumerable(Of Control)

        Dim returnedControls As New List(Of Control)

        ' Parents are listed nearest first, ending with the top-level container.
        If currentControl.Parent IsNot Nothing Then
            returnedControls.Add(currentControl.Parent)
            returnedControls.AddRange(GetParents(currentControl.Parent))
        End If

        Return returnedControls

    End Function

End Module
