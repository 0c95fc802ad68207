Imports RALBETO.Framework.Core.UI

''' <summary>
''' Popup that edits the pressure profile (time / pressure points) of the current zone
''' (ucSetupRecipesDDEditor.CurrentZone) as pending values; OK stores them, Cancel leaves them.
''' </summary>
Public Class ucSetupProfileEditor
    Inherits UserControl

    Private ReadOnly dgvPoints As New DataGridView
    Private WithEvents btnOk As New ActionButton
    Private WithEvents btnCancel As New ActionButton
    ''' <summary>
    ''' The zone is fixed at load, so OK writes back to the zone that was read, even if CurrentZone
    ''' changes while the popup is open.
    ''' </summary>
    Private _zone As Integer

    Public Sub New()
        Size = New Size(800, 700)
        BackColor = UiStyles.PaleBackgroundColor
        dgvPoints.Dock = DockStyle.Fill
        dgvPoints.RowHeadersVisible = False
        dgvPoints.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvPoints.Font = New Font("Source Sans Pro", 14)
        ' Column 0 holds time (X) and column 1 holds pressure (Y). Typing both columns as Single
        ' makes the grid store the parsed numbers that CSng converts on OK.
        dgvPoints.Columns.Add(New DataGridViewTextBoxColumn With {.ValueType = GetType(Single)})
        dgvPoints.Columns.Add(New DataGridViewTextBoxColumn With {.ValueType = GetType(Single)})
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 70, .FlowDirection = FlowDirection.RightToLeft}
        ' With RightToLeft flow, the first button added is placed rightmost: Cancel sits at the
        ' right edge and OK to its left.
        For Each btn In {btnCancel, btnOk}
            btn.Size = New Size(200, 60)
            buttons.Controls.Add(btn)
        Next
        ' The Fill grid is added before the bottom button panel, so the grid fills the space above
        ' the buttons.
        Controls.Add(dgvPoints)
        Controls.Add(buttons)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If DesignMode Then Return
        btnOk.Text = LanguageI18N.I18N_OK
        btnCancel.Text = LanguageI18N.I18N_Cancel
        dgvPoints.Columns(0).HeaderText = LanguageI18N.I18N_TimeSecParen
        dgvPoints.Columns(1).HeaderText = $"{LanguageI18N.I18N_PressureProfile} ({Globals.GetPressureUnits})"
        _zone = ucSetupRecipesDDEditor.CurrentZone
        For Each point In Globals.Controller.PressureProfiles.ToPointArray(_zone)
            dgvPoints.Rows.Add(point.X, point.Y)
        Next
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' EndEdit commits a cell still being edited, so a value typed but not yet left is included
        ' in the points.
        dgvPoints.EndEdit()
        ' The new-row placeholder and rows with an empty cell are skipped, and grid order is kept.
        ' For example, rows (0,5), (1,empty) and (2,7) give the points (0,5) and (2,7). An empty
        ' grid gives an empty array.
        Dim points = dgvPoints.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow AndAlso r.Cells(0).Value IsNot Nothing AndAlso r.Cells(1).Value IsNot Nothing) _
            .Select(Function(r) New PointF(CSng(r.Cells(0).Value), CSng(r.Cells(1).Value))).ToArray()
        Globals.Controller.PressureProfiles.FromPointArray(_zone, points)
        BaseWorkspaceForm.ClosePopup(DialogResult.OK)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel never calls FromPointArray, so the pending profile is left as it was.
        BaseWorkspaceForm.ClosePopup(DialogResult.Cancel)
    End Sub
End Class
