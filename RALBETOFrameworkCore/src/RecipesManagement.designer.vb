<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecipesManagement
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                RemoveHandler Language.LanguageChanged, AddressOf _I18NUpdate
            End If
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecipesManagement))
        Dim ScrollableTable1_ColumnDefinition1 As RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition()
        Dim ScrollableTable1_ColumnDefinition2 As RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition()
        Dim ScrollableTable4_ColumnDefinition3 As RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition()
        Dim ScrollableTable4_ColumnDefinition4 As RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition()
        Dim ScrollableTable3_ColumnDefinition5 As RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition()
        Dim ScrollableTable3_ColumnDefinition6 As RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition()
        Me.RecipeInstructions = New System.Windows.Forms.Label()
        Me.ActiveRecipe = New System.Windows.Forms.Label()
        Me.Delete = New System.Windows.Forms.Button()
        Me.Rename = New System.Windows.Forms.Button()
        Me.DragInstructions = New System.Windows.Forms.Label()
        Me.ActiveRecipeLabel = New System.Windows.Forms.Label()
        Me.Report = New System.Windows.Forms.Button()
        Me.InsertUsbInstructions = New System.Windows.Forms.Label()
        Me.RecipesOnUsb = New RALBETO.Framework.Core.UI.ScrollableTable()
        Me.RecipesOnDisk = New RALBETO.Framework.Core.UI.ScrollableTable()
        Me.RecipesOnMold = New RALBETO.Framework.Core.UI.ScrollableTable()
        Me.ShowUSB = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ShowDisk = New RALBETO.Framework.Core.UI.ActionButton()
        Me.NewRecipe = New RALBETO.Framework.Core.UI.ActionButton()
        Me.SuspendLayout()
        '
        'RecipeInstructions
        '
        Me.RecipeInstructions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RecipeInstructions.BackColor = System.Drawing.Color.Transparent
        Me.RecipeInstructions.Font = New System.Drawing.Font("Source Sans Pro", 18.0!)
        Me.RecipeInstructions.ForeColor = System.Drawing.Color.Black
        Me.RecipeInstructions.Location = New System.Drawing.Point(12, 175)
        Me.RecipeInstructions.Margin = New System.Windows.Forms.Padding(0)
        Me.RecipeInstructions.Name = "RecipeInstructions"
        Me.RecipeInstructions.Size = New System.Drawing.Size(217, 646)
        Me.RecipeInstructions.TabIndex = 60
        Me.RecipeInstructions.Text = resources.GetString("RecipeInstructions.Text")
        '
        'ActiveRecipe
        '
        Me.ActiveRecipe.AllowDrop = True
        Me.ActiveRecipe.BackColor = System.Drawing.Color.White
        Me.ActiveRecipe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ActiveRecipe.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActiveRecipe.ForeColor = System.Drawing.Color.Black
        Me.ActiveRecipe.Location = New System.Drawing.Point(237, 29)
        Me.ActiveRecipe.Margin = New System.Windows.Forms.Padding(0)
        Me.ActiveRecipe.Name = "ActiveRecipe"
        Me.ActiveRecipe.Size = New System.Drawing.Size(717, 61)
        Me.ActiveRecipe.TabIndex = 59
        Me.ActiveRecipe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Delete
        '
        Me.Delete.AllowDrop = True
        Me.Delete.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Delete.BackColor = System.Drawing.SystemColors.Window
        Me.Delete.FlatAppearance.BorderColor = System.Drawing.Color.LightBlue
        Me.Delete.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Window
        Me.Delete.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Window
        Me.Delete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Delete.Font = New System.Drawing.Font("Source Sans Pro", 18.0!)
        Me.Delete.Location = New System.Drawing.Point(1237, 762)
        Me.Delete.Name = "Delete"
        Me.Delete.Size = New System.Drawing.Size(228, 82)
        Me.Delete.TabIndex = 57
        Me.Delete.Text = "Delete"
        Me.Delete.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Delete.UseVisualStyleBackColor = False
        '
        'Rename
        '
        Me.Rename.AllowDrop = True
        Me.Rename.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Rename.BackColor = System.Drawing.SystemColors.Window
        Me.Rename.FlatAppearance.BorderColor = System.Drawing.Color.LightBlue
        Me.Rename.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Window
        Me.Rename.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Window
        Me.Rename.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Rename.Font = New System.Drawing.Font("Source Sans Pro", 18.0!)
        Me.Rename.Location = New System.Drawing.Point(981, 762)
        Me.Rename.Name = "Rename"
        Me.Rename.Size = New System.Drawing.Size(228, 82)
        Me.Rename.TabIndex = 58
        Me.Rename.Text = "Rename"
        Me.Rename.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Rename.UseVisualStyleBackColor = False
        '
        'DragInstructions
        '
        Me.DragInstructions.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DragInstructions.BackColor = System.Drawing.Color.Transparent
        Me.DragInstructions.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DragInstructions.ForeColor = System.Drawing.Color.Black
        Me.DragInstructions.Location = New System.Drawing.Point(979, 715)
        Me.DragInstructions.Margin = New System.Windows.Forms.Padding(0)
        Me.DragInstructions.Name = "DragInstructions"
        Me.DragInstructions.Size = New System.Drawing.Size(744, 44)
        Me.DragInstructions.TabIndex = 49
        Me.DragInstructions.Text = "Drag selected item here to..."
        Me.DragInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActiveRecipeLabel
        '
        Me.ActiveRecipeLabel.BackColor = System.Drawing.Color.Transparent
        Me.ActiveRecipeLabel.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActiveRecipeLabel.ForeColor = System.Drawing.Color.Black
        Me.ActiveRecipeLabel.Location = New System.Drawing.Point(12, 29)
        Me.ActiveRecipeLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.ActiveRecipeLabel.Name = "ActiveRecipeLabel"
        Me.ActiveRecipeLabel.Size = New System.Drawing.Size(217, 63)
        Me.ActiveRecipeLabel.TabIndex = 50
        Me.ActiveRecipeLabel.Text = "Active Recipe:"
        Me.ActiveRecipeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Report
        '
        Me.Report.AllowDrop = True
        Me.Report.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Report.BackColor = System.Drawing.SystemColors.Window
        Me.Report.FlatAppearance.BorderColor = System.Drawing.Color.LightBlue
        Me.Report.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Window
        Me.Report.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Window
        Me.Report.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Report.Font = New System.Drawing.Font("Source Sans Pro", 18.0!)
        Me.Report.Location = New System.Drawing.Point(1492, 762)
        Me.Report.Name = "Report"
        Me.Report.Size = New System.Drawing.Size(228, 82)
        Me.Report.TabIndex = 61
        Me.Report.Text = "Report"
        Me.Report.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Report.UseVisualStyleBackColor = False
        Me.Report.Visible = False
        '
        'InsertUsbInstructions
        '
        Me.InsertUsbInstructions.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.InsertUsbInstructions.BackColor = System.Drawing.Color.Transparent
        Me.InsertUsbInstructions.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InsertUsbInstructions.ForeColor = System.Drawing.Color.Black
        Me.InsertUsbInstructions.Location = New System.Drawing.Point(979, 7)
        Me.InsertUsbInstructions.Margin = New System.Windows.Forms.Padding(0)
        Me.InsertUsbInstructions.Name = "InsertUsbInstructions"
        Me.InsertUsbInstructions.Size = New System.Drawing.Size(730, 63)
        Me.InsertUsbInstructions.TabIndex = 62
        Me.InsertUsbInstructions.Text = "my name is alex sample and i live in exampletown"
        Me.InsertUsbInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RecipesOnUsb
        '
        Me.RecipesOnUsb.AllowDrop = True
        Me.RecipesOnUsb.Anchor = System.Windows.Forms.AnchorStyles.Left
        ScrollableTable1_ColumnDefinition1.backColor = System.Drawing.Color.White
        ScrollableTable1_ColumnDefinition1.HeaderValue = "Recipes on USB"
        ScrollableTable1_ColumnDefinition1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ScrollableTable1_ColumnDefinition1.Width = 500
        ScrollableTable1_ColumnDefinition2.backColor = System.Drawing.Color.White
        ScrollableTable1_ColumnDefinition2.HeaderValue = "Date"
        ScrollableTable1_ColumnDefinition2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ScrollableTable1_ColumnDefinition2.Width = 270
        Me.RecipesOnUsb.ColumnDefinitions = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition() {ScrollableTable1_ColumnDefinition1, ScrollableTable1_ColumnDefinition2}
        Me.RecipesOnUsb.DragAndDropIcon = Nothing
        Me.RecipesOnUsb.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecipesOnUsb.HeaderFont = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecipesOnUsb.HeaderHeight = 80
        Me.RecipesOnUsb.IndexToDragContentDisplay = 0
        Me.RecipesOnUsb.IsDragDropCapable = True
        Me.RecipesOnUsb.IsSingleClickCapable = True
        Me.RecipesOnUsb.Location = New System.Drawing.Point(979, 73)
        Me.RecipesOnUsb.Name = "RecipesOnUsb"
        Me.RecipesOnUsb.Size = New System.Drawing.Size(744, 636)
        Me.RecipesOnUsb.TabIndex = 56
        Me.RecipesOnUsb.Tag = "Usb"
        Me.RecipesOnUsb.Visible = False
        '
        'RecipesOnDisk
        '
        Me.RecipesOnDisk.AllowDrop = True
        Me.RecipesOnDisk.Anchor = System.Windows.Forms.AnchorStyles.Left
        ScrollableTable4_ColumnDefinition3.backColor = System.Drawing.Color.White
        ScrollableTable4_ColumnDefinition3.HeaderValue = "Recipes on Tablet"
        ScrollableTable4_ColumnDefinition3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ScrollableTable4_ColumnDefinition3.Width = 500
        ScrollableTable4_ColumnDefinition4.backColor = System.Drawing.Color.White
        ScrollableTable4_ColumnDefinition4.HeaderValue = "Date"
        ScrollableTable4_ColumnDefinition4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ScrollableTable4_ColumnDefinition4.Width = 270
        Me.RecipesOnDisk.ColumnDefinitions = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition() {ScrollableTable4_ColumnDefinition3, ScrollableTable4_ColumnDefinition4}
        Me.RecipesOnDisk.DragAndDropIcon = Nothing
        Me.RecipesOnDisk.Font = New System.Drawing.Font("Source Sans Pro", 27.75!)
        Me.RecipesOnDisk.HeaderFont = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecipesOnDisk.HeaderHeight = 80
        Me.RecipesOnDisk.IndexToDragContentDisplay = 0
        Me.RecipesOnDisk.IsDragDropCapable = True
        Me.RecipesOnDisk.IsSingleClickCapable = True
        Me.RecipesOnDisk.Location = New System.Drawing.Point(979, 73)
        Me.RecipesOnDisk.Name = "RecipesOnDisk"
        Me.RecipesOnDisk.Size = New System.Drawing.Size(744, 636)
        Me.RecipesOnDisk.TabIndex = 54
        Me.RecipesOnDisk.Tag = "Disk"
        '
        'RecipesOnMold
        '
        Me.RecipesOnMold.AllowDrop = True
        Me.RecipesOnMold.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        ScrollableTable3_ColumnDefinition5.backColor = System.Drawing.Color.White
        ScrollableTable3_ColumnDefinition5.HeaderValue = "#"
        ScrollableTable3_ColumnDefinition5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ScrollableTable3_ColumnDefinition5.Width = 50
        ScrollableTable3_ColumnDefinition6.backColor = System.Drawing.Color.White
        ScrollableTable3_ColumnDefinition6.HeaderValue = "Recipes on the Mold"
        ScrollableTable3_ColumnDefinition6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ScrollableTable3_ColumnDefinition6.Width = 720
        Me.RecipesOnMold.ColumnDefinitions = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition() {ScrollableTable3_ColumnDefinition5, ScrollableTable3_ColumnDefinition6}
        Me.RecipesOnMold.DragAndDropIcon = Nothing
        Me.RecipesOnMold.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecipesOnMold.HeaderFont = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecipesOnMold.HeaderHeight = 80
        Me.RecipesOnMold.IndexToDragContentDisplay = 0
        Me.RecipesOnMold.IsDragDropCapable = True
        Me.RecipesOnMold.Location = New System.Drawing.Point(237, 93)
        Me.RecipesOnMold.Name = "RecipesOnMold"
        Me.RecipesOnMold.RowHeight = 100
        Me.RecipesOnMold.Size = New System.Drawing.Size(717, 751)
        Me.RecipesOnMold.TabIndex = 55
        Me.RecipesOnMold.Tag = "Mold"
        '
        'ShowUSB
        '
        Me.ShowUSB.AlwaysHighlight = True
        Me.ShowUSB.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ShowUSB.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ShowUSB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ShowUSB.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ShowUSB.ForeColor = System.Drawing.Color.White
        Me.ShowUSB.Location = New System.Drawing.Point(1492, 7)
        Me.ShowUSB.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ShowUSB.Name = "ShowUSB"
        Me.ShowUSB.Size = New System.Drawing.Size(217, 61)
        Me.ShowUSB.TabIndex = 51
        Me.ShowUSB.Text = "Show USB"
        Me.ShowUSB.UseVisualStyleBackColor = False
        Me.ShowUSB.Visible = False
        '
        'ShowDisk
        '
        Me.ShowDisk.AlwaysHighlight = True
        Me.ShowDisk.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ShowDisk.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ShowDisk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ShowDisk.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ShowDisk.ForeColor = System.Drawing.Color.White
        Me.ShowDisk.Location = New System.Drawing.Point(979, 7)
        Me.ShowDisk.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ShowDisk.Name = "ShowDisk"
        Me.ShowDisk.Size = New System.Drawing.Size(217, 61)
        Me.ShowDisk.TabIndex = 52
        Me.ShowDisk.Text = "Show Tablet"
        Me.ShowDisk.UseVisualStyleBackColor = False
        Me.ShowDisk.Visible = False
        '
        'NewRecipe
        '
        Me.NewRecipe.BackColor = System.Drawing.Color.White
        Me.NewRecipe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NewRecipe.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.NewRecipe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.NewRecipe.Location = New System.Drawing.Point(12, 95)
        Me.NewRecipe.MinimumSize = New System.Drawing.Size(120, 60)
        Me.NewRecipe.Name = "NewRecipe"
        Me.NewRecipe.Size = New System.Drawing.Size(217, 60)
        Me.NewRecipe.TabIndex = 53
        Me.NewRecipe.Text = "New Recipe"
        Me.NewRecipe.UseVisualStyleBackColor = False
        '
        'RecipesManagement
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.InsertUsbInstructions)
        Me.Controls.Add(Me.Report)
        Me.Controls.Add(Me.RecipeInstructions)
        Me.Controls.Add(Me.RecipesOnUsb)
        Me.Controls.Add(Me.ActiveRecipe)
        Me.Controls.Add(Me.Delete)
        Me.Controls.Add(Me.Rename)
        Me.Controls.Add(Me.RecipesOnDisk)
        Me.Controls.Add(Me.RecipesOnMold)
        Me.Controls.Add(Me.ShowUSB)
        Me.Controls.Add(Me.ShowDisk)
        Me.Controls.Add(Me.NewRecipe)
        Me.Controls.Add(Me.DragInstructions)
        Me.Controls.Add(Me.ActiveRecipeLabel)
        Me.Name = "RecipesManagement"
        Me.Size = New System.Drawing.Size(1770, 850)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents RecipeInstructions As Label
    Private WithEvents ActiveRecipe As Label
    Private WithEvents Delete As Button
    Private WithEvents Rename As Button
    Private WithEvents NewRecipe As UI.ActionButton
    Private WithEvents DragInstructions As Label
    Private WithEvents ActiveRecipeLabel As Label
    Protected WithEvents Report As Button
    Private WithEvents RecipesOnMold As UI.ScrollableTable
    Private WithEvents ShowUSB As UI.ActionButton
    Private WithEvents ShowDisk As UI.ActionButton
    Private WithEvents RecipesOnUsb As UI.ScrollableTable
    Private WithEvents RecipesOnDisk As UI.ScrollableTable
    Private WithEvents InsertUsbInstructions As Label
End Class
