<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileExplorerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FileOpen1 = New RALBETO.Framework.Core.FileOpen()
        Me.SuspendLayout()
        '
        'FileOpen1
        '
        Me.FileOpen1.ApplyFilterText = Nothing
        Me.FileOpen1.AutoSize = True
        Me.FileOpen1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FileOpen1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.FileOpen1.ByCycleNumberText = Nothing
        Me.FileOpen1.ByDateText = Nothing
        Me.FileOpen1.ByFileNameText = Nothing
        Me.FileOpen1.CancelText = Nothing
        Me.FileOpen1.ClearSelectionText = Nothing
        Me.FileOpen1.DefaultDirectory = Nothing
        Me.FileOpen1.DisplayCycleFilter = False
        Me.FileOpen1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileOpen1.EnterDateToFilterByText = Nothing
        Me.FileOpen1.EnterFileNameToFilterByText = Nothing
        Me.FileOpen1.ExcludeBy = ""
        Me.FileOpen1.FilesCreatedTodayOnlyText = Nothing
        Me.FileOpen1.FilterSettingsText = Nothing
        Me.FileOpen1.FilterText = Nothing
        Me.FileOpen1.FromText = Nothing
        Me.FileOpen1.InitialDirectory = Nothing
        Me.FileOpen1.InvalidCycleNumberText = Nothing
        Me.FileOpen1.InvalidDateText = Nothing
        Me.FileOpen1.InvalidFileNameText = Nothing
        Me.FileOpen1.IsWizard = False
        Me.FileOpen1.Location = New System.Drawing.Point(0, 0)
        Me.FileOpen1.Margin = New System.Windows.Forms.Padding(4)
        Me.FileOpen1.MultiSelect = True
        Me.FileOpen1.MustBeInListViewToNavigateText = Nothing
        Me.FileOpen1.Name = "FileOpen1"
        Me.FileOpen1.NavigateFolders = False
        Me.FileOpen1.NavigateImages = False
        Me.FileOpen1.NoFilterText = Nothing
        Me.FileOpen1.OpenText = Nothing
        Me.FileOpen1.Result = System.Windows.Forms.DialogResult.None
        Me.FileOpen1.SelectAllText = Nothing
        Me.FileOpen1.SelectedFiles = Nothing
        Me.FileOpen1.SelectedFolder = Nothing
        Me.FileOpen1.ShowDetailsText = Nothing
        Me.FileOpen1.ShowDiskText = Nothing
        Me.FileOpen1.ShowGridText = Nothing
        Me.FileOpen1.ShowListText = Nothing
        Me.FileOpen1.ShowUsbText = Nothing
        Me.FileOpen1.Size = New System.Drawing.Size(1932, 1092)
        Me.FileOpen1.TabIndex = 1
        Me.FileOpen1.ToText = Nothing
        '
        'FileExplorerForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1932, 1092)
        Me.Controls.Add(Me.FileOpen1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "FileExplorerForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FileExplorerForm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileOpen1 As FileOpen
End Class
