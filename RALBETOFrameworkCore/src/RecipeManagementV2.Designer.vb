<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecipeManagementV2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel
        Dim tlpRightSide As System.Windows.Forms.TableLayoutPanel
        Dim tlpDropButtons As System.Windows.Forms.TableLayoutPanel
        Dim tlpLeftSide As System.Windows.Forms.TableLayoutPanel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecipeManagementV2))
        Me.RightSideFileList = New RALBETO.Framework.Core.RecipeManagementFileList()
        Me.InsertUsbInstructions = New System.Windows.Forms.Label()
        Me.pnlShowButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.ShowButton = New RALBETO.Framework.Core.UI.MenuButton()
        Me.DragInstructions = New System.Windows.Forms.Label()
        Me.Rename = New RALBETO.Framework.Core.DropTarget()
        Me.Report = New RALBETO.Framework.Core.DropTarget()
        Me.Delete = New RALBETO.Framework.Core.DropTarget()
        Me.LeftSideFileList = New RALBETO.Framework.Core.RecipeManagementFileList()
        Me.ActiveRecipeLabel = New System.Windows.Forms.Label()
        Me.RecipeInstructions = New System.Windows.Forms.Label()
        Me.ActiveRecipe = New System.Windows.Forms.Label()
        Me.NewRecipe = New RALBETO.Framework.Core.UI.ActionButton()
        tlpMain = New System.Windows.Forms.TableLayoutPanel()
        tlpRightSide = New System.Windows.Forms.TableLayoutPanel()
        tlpDropButtons = New System.Windows.Forms.TableLayoutPanel()
        tlpLeftSide = New System.Windows.Forms.TableLayoutPanel()
        tlpMain.SuspendLayout()
        tlpRightSide.SuspendLayout()
        Me.pnlShowButtons.SuspendLayout()
        tlpDropButtons.SuspendLayout()
        tlpLeftSide.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.ColumnCount = 2
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpMain.Controls.Add(tlpRightSide, 1, 0)
        tlpMain.Controls.Add(tlpLeftSide, 0, 0)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Margin = New System.Windows.Forms.Padding(0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 1
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpMain.Size = New System.Drawing.Size(1770, 850)
        tlpMain.TabIndex = 78
        '
        'tlpRightSide
        '
        tlpRightSide.ColumnCount = 1
        tlpRightSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpRightSide.Controls.Add(Me.RightSideFileList, 0, 2)
        tlpRightSide.Controls.Add(Me.InsertUsbInstructions, 0, 1)
        tlpRightSide.Controls.Add(Me.pnlShowButtons, 0, 0)
        tlpRightSide.Controls.Add(Me.DragInstructions, 0, 3)
        tlpRightSide.Controls.Add(tlpDropButtons, 0, 4)
        tlpRightSide.Dock = System.Windows.Forms.DockStyle.Fill
        tlpRightSide.Location = New System.Drawing.Point(888, 3)
        tlpRightSide.Name = "tlpRightSide"
        tlpRightSide.RowCount = 5
        tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpRightSide.Size = New System.Drawing.Size(879, 844)
        tlpRightSide.TabIndex = 0
        '
        'RightSideFileList
        '
        Me.RightSideFileList.AllowDrop = True
        Me.RightSideFileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightSideFileList.Enabled = False
        Me.RightSideFileList.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RightSideFileList.Location = New System.Drawing.Point(0, 135)
        Me.RightSideFileList.Margin = New System.Windows.Forms.Padding(0)
        Me.RightSideFileList.Name = "RightSideFileList"
        Me.RightSideFileList.Size = New System.Drawing.Size(879, 577)
        Me.RightSideFileList.TabIndex = 70
        '
        'InsertUsbInstructions
        '
        Me.InsertUsbInstructions.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.InsertUsbInstructions.BackColor = System.Drawing.Color.Transparent
        Me.InsertUsbInstructions.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InsertUsbInstructions.ForeColor = System.Drawing.Color.Black
        Me.InsertUsbInstructions.Location = New System.Drawing.Point(3, 69)
        Me.InsertUsbInstructions.Margin = New System.Windows.Forms.Padding(3)
        Me.InsertUsbInstructions.Name = "InsertUsbInstructions"
        Me.InsertUsbInstructions.Size = New System.Drawing.Size(614, 63)
        Me.InsertUsbInstructions.TabIndex = 76
        Me.InsertUsbInstructions.Text = "Insert USB Instructions"
        Me.InsertUsbInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlShowButtons
        '
        Me.pnlShowButtons.AutoSize = True
        Me.pnlShowButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlShowButtons.Controls.Add(Me.ShowButton)
        Me.pnlShowButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlShowButtons.Location = New System.Drawing.Point(0, 0)
        Me.pnlShowButtons.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.pnlShowButtons.Name = "pnlShowButtons"
        Me.pnlShowButtons.Size = New System.Drawing.Size(879, 61)
        Me.pnlShowButtons.TabIndex = 78
        Me.pnlShowButtons.Visible = False
        '
        'ShowButton
        '
        Me.ShowButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ShowButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ShowButton.Location = New System.Drawing.Point(0, 0)
        Me.ShowButton.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.ShowButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ShowButton.Name = "ShowButton"
        Me.ShowButton.Size = New System.Drawing.Size(217, 61)
        Me.ShowButton.TabIndex = 66
        Me.ShowButton.Text = "Show Tablet"
        Me.ShowButton.UseVisualStyleBackColor = False
        Me.ShowButton.Visible = False
        '
        'DragInstructions
        '
        Me.DragInstructions.BackColor = System.Drawing.Color.Transparent
        Me.DragInstructions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DragInstructions.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DragInstructions.ForeColor = System.Drawing.Color.Black
        Me.DragInstructions.Location = New System.Drawing.Point(0, 712)
        Me.DragInstructions.Margin = New System.Windows.Forms.Padding(0)
        Me.DragInstructions.Name = "DragInstructions"
        Me.DragInstructions.Size = New System.Drawing.Size(879, 44)
        Me.DragInstructions.TabIndex = 63
        Me.DragInstructions.Text = "Drag selected item here to..."
        Me.DragInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tlpDropButtons
        '
        tlpDropButtons.AutoSize = True
        tlpDropButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpDropButtons.ColumnCount = 3
        tlpDropButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        tlpDropButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        tlpDropButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        tlpDropButtons.Controls.Add(Me.Rename, 0, 0)
        tlpDropButtons.Controls.Add(Me.Report, 2, 0)
        tlpDropButtons.Controls.Add(Me.Delete, 1, 0)
        tlpDropButtons.Dock = System.Windows.Forms.DockStyle.Fill
        tlpDropButtons.Location = New System.Drawing.Point(3, 759)
        tlpDropButtons.Name = "tlpDropButtons"
        tlpDropButtons.RowCount = 1
        tlpDropButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpDropButtons.Size = New System.Drawing.Size(873, 82)
        tlpDropButtons.TabIndex = 79
        '
        'Rename
        '
        Me.Rename.AllowDrop = True
        Me.Rename.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Rename.BackColor = System.Drawing.SystemColors.Window
        Me.Rename.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Rename.Font = New System.Drawing.Font("Source Sans Pro", 18.0!)
        Me.Rename.Location = New System.Drawing.Point(31, 0)
        Me.Rename.Name = "Rename"
        Me.Rename.Padding = New System.Windows.Forms.Padding(5)
        Me.Rename.Size = New System.Drawing.Size(228, 82)
        Me.Rename.TabIndex = 72
        Me.Rename.Text = "Rename"
        '
        'Report
        '
        Me.Report.AllowDrop = True
        Me.Report.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Report.BackColor = System.Drawing.SystemColors.Window
        Me.Report.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Report.Font = New System.Drawing.Font("Source Sans Pro", 18.0!)
        Me.Report.Location = New System.Drawing.Point(613, 0)
        Me.Report.Name = "Report"
        Me.Report.Padding = New System.Windows.Forms.Padding(5)
        Me.Report.Size = New System.Drawing.Size(228, 82)
        Me.Report.TabIndex = 75
        Me.Report.Text = "Report"
        '
        'Delete
        '
        Me.Delete.AllowDrop = True
        Me.Delete.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Delete.BackColor = System.Drawing.SystemColors.Window
        Me.Delete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Delete.Font = New System.Drawing.Font("Source Sans Pro", 18.0!)
        Me.Delete.Location = New System.Drawing.Point(322, 0)
        Me.Delete.Name = "Delete"
        Me.Delete.Padding = New System.Windows.Forms.Padding(5)
        Me.Delete.Size = New System.Drawing.Size(228, 82)
        Me.Delete.TabIndex = 71
        Me.Delete.Text = "Delete"
        '
        'tlpLeftSide
        '
        tlpLeftSide.ColumnCount = 2
        tlpLeftSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpLeftSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpLeftSide.Controls.Add(Me.LeftSideFileList, 1, 1)
        tlpLeftSide.Controls.Add(Me.ActiveRecipeLabel, 0, 0)
        tlpLeftSide.Controls.Add(Me.RecipeInstructions, 0, 2)
        tlpLeftSide.Controls.Add(Me.ActiveRecipe, 1, 0)
        tlpLeftSide.Controls.Add(Me.NewRecipe, 0, 1)
        tlpLeftSide.Dock = System.Windows.Forms.DockStyle.Fill
        tlpLeftSide.Location = New System.Drawing.Point(3, 3)
        tlpLeftSide.Name = "tlpLeftSide"
        tlpLeftSide.RowCount = 3
        tlpLeftSide.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpLeftSide.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpLeftSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpLeftSide.Size = New System.Drawing.Size(879, 844)
        tlpLeftSide.TabIndex = 1
        '
        'LeftSideFileList
        '
        Me.LeftSideFileList.AllowDrop = True
        Me.LeftSideFileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftSideFileList.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LeftSideFileList.Location = New System.Drawing.Point(223, 75)
        Me.LeftSideFileList.Margin = New System.Windows.Forms.Padding(0)
        Me.LeftSideFileList.Name = "LeftSideFileList"
        tlpLeftSide.SetRowSpan(Me.LeftSideFileList, 2)
        Me.LeftSideFileList.Size = New System.Drawing.Size(656, 769)
        Me.LeftSideFileList.TabIndex = 69
        Me.LeftSideFileList.Tag = ""
        '
        'ActiveRecipeLabel
        '
        Me.ActiveRecipeLabel.BackColor = System.Drawing.Color.Transparent
        Me.ActiveRecipeLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ActiveRecipeLabel.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActiveRecipeLabel.ForeColor = System.Drawing.Color.Black
        Me.ActiveRecipeLabel.Location = New System.Drawing.Point(3, 3)
        Me.ActiveRecipeLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.ActiveRecipeLabel.Name = "ActiveRecipeLabel"
        Me.ActiveRecipeLabel.Size = New System.Drawing.Size(217, 69)
        Me.ActiveRecipeLabel.TabIndex = 64
        Me.ActiveRecipeLabel.Text = "Active Recipe:"
        Me.ActiveRecipeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RecipeInstructions
        '
        Me.RecipeInstructions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RecipeInstructions.BackColor = System.Drawing.Color.Transparent
        Me.RecipeInstructions.Font = New System.Drawing.Font("Source Sans Pro", 18.0!)
        Me.RecipeInstructions.ForeColor = System.Drawing.Color.Black
        Me.RecipeInstructions.Location = New System.Drawing.Point(3, 144)
        Me.RecipeInstructions.Margin = New System.Windows.Forms.Padding(3)
        Me.RecipeInstructions.Name = "RecipeInstructions"
        Me.RecipeInstructions.Size = New System.Drawing.Size(217, 697)
        Me.RecipeInstructions.TabIndex = 74
        Me.RecipeInstructions.Text = resources.GetString("RecipeInstructions.Text")
        '
        'ActiveRecipe
        '
        Me.ActiveRecipe.AllowDrop = True
        Me.ActiveRecipe.BackColor = System.Drawing.Color.White
        Me.ActiveRecipe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ActiveRecipe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActiveRecipe.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActiveRecipe.ForeColor = System.Drawing.Color.Black
        Me.ActiveRecipe.Location = New System.Drawing.Point(223, 0)
        Me.ActiveRecipe.Margin = New System.Windows.Forms.Padding(0)
        Me.ActiveRecipe.Name = "ActiveRecipe"
        Me.ActiveRecipe.Size = New System.Drawing.Size(656, 75)
        Me.ActiveRecipe.TabIndex = 73
        Me.ActiveRecipe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NewRecipe
        '
        Me.NewRecipe.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NewRecipe.BackColor = System.Drawing.Color.White
        Me.NewRecipe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NewRecipe.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.NewRecipe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.NewRecipe.Location = New System.Drawing.Point(29, 78)
        Me.NewRecipe.MinimumSize = New System.Drawing.Size(120, 60)
        Me.NewRecipe.Name = "NewRecipe"
        Me.NewRecipe.Size = New System.Drawing.Size(165, 60)
        Me.NewRecipe.TabIndex = 67
        Me.NewRecipe.Text = "New Recipe"
        Me.NewRecipe.UseVisualStyleBackColor = False
        '
        'RecipeManagementV2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(tlpMain)
        Me.Name = "RecipeManagementV2"
        Me.Size = New System.Drawing.Size(1770, 850)
        tlpMain.ResumeLayout(False)
        tlpRightSide.ResumeLayout(False)
        tlpRightSide.PerformLayout()
        Me.pnlShowButtons.ResumeLayout(False)
        Me.pnlShowButtons.PerformLayout()
        tlpDropButtons.ResumeLayout(False)
        tlpLeftSide.ResumeLayout(False)
        tlpLeftSide.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents InsertUsbInstructions As Label
    Private WithEvents RecipeInstructions As Label
    Private WithEvents RightSideFileList As RecipeManagementFileList
    Private WithEvents ActiveRecipe As Label
    Private WithEvents Delete As DropTarget
    Private WithEvents Rename As DropTarget
    Private WithEvents LeftSideFileList As RecipeManagementFileList
    Private WithEvents NewRecipe As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents DragInstructions As Label
    Private WithEvents ActiveRecipeLabel As Label
    Private WithEvents pnlShowButtons As FlowLayoutPanel
    Private WithEvents Report As DropTarget
    Private WithEvents ShowButton As UI.MenuButton
End Class
