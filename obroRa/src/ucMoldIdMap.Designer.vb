<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMoldIdMap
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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.stIdMap = New RALBETO.Framework.Core.UI.ScrollableTableV2()
        Me.flpIdActionButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnAdd = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnRemove = New RALBETO.Framework.Core.UI.ActionButton()
        Me.lblCurrentId = New System.Windows.Forms.Label()
        Me.lblDefaultRecipe = New System.Windows.Forms.Label()
        Me.lblCurrentIdValue = New System.Windows.Forms.Label()
        Me.lblDefaultRecipeValue = New System.Windows.Forms.Label()
        Me.tlpMain.SuspendLayout()
        Me.flpIdActionButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.stIdMap, 0, 2)
        Me.tlpMain.Controls.Add(Me.flpIdActionButtons, 0, 3)
        Me.tlpMain.Controls.Add(Me.lblCurrentId, 0, 0)
        Me.tlpMain.Controls.Add(Me.lblDefaultRecipe, 0, 1)
        Me.tlpMain.Controls.Add(Me.lblCurrentIdValue, 1, 0)
        Me.tlpMain.Controls.Add(Me.lblDefaultRecipeValue, 1, 1)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 4
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMain.Size = New System.Drawing.Size(918, 595)
        Me.tlpMain.TabIndex = 10
        '
        'stIdMap
        '
        Me.stIdMap.AllowDrop = True
        Me.stIdMap.AllowHeaderDrop = True
        Me.stIdMap.ColumnDefinitions = New RALBETO.Framework.Core.UI.ScrollableTableV2.ColumnDefinition(-1) {}
        Me.tlpMain.SetColumnSpan(Me.stIdMap, 2)
        Me.stIdMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.stIdMap.Font = New System.Drawing.Font("Source Sans Pro", 27.75!)
        Me.stIdMap.HeaderFont = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stIdMap.HeaderHeight = 80
        Me.stIdMap.Location = New System.Drawing.Point(0, 126)
        Me.stIdMap.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.stIdMap.Name = "stIdMap"
        Me.stIdMap.RowHeight = 100
        Me.stIdMap.Size = New System.Drawing.Size(918, 406)
        Me.stIdMap.TabIndex = 71
        '
        'flpIdActionButtons
        '
        Me.flpIdActionButtons.AutoSize = True
        Me.flpIdActionButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.SetColumnSpan(Me.flpIdActionButtons, 2)
        Me.flpIdActionButtons.Controls.Add(Me.btnAdd)
        Me.flpIdActionButtons.Controls.Add(Me.btnRemove)
        Me.flpIdActionButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.flpIdActionButtons.Location = New System.Drawing.Point(0, 532)
        Me.flpIdActionButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.flpIdActionButtons.Name = "flpIdActionButtons"
        Me.flpIdActionButtons.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.flpIdActionButtons.Size = New System.Drawing.Size(918, 63)
        Me.flpIdActionButtons.TabIndex = 0
        '
        'btnAdd
        '
        Me.btnAdd.AllowDrop = True
        Me.btnAdd.BackColor = System.Drawing.Color.White
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnAdd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnAdd.Location = New System.Drawing.Point(0, 3)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAdd.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(194, 60)
        Me.btnAdd.TabIndex = 7
        Me.btnAdd.Text = "Add ID"
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'btnRemove
        '
        Me.btnRemove.AllowDrop = True
        Me.btnRemove.BackColor = System.Drawing.Color.White
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemove.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnRemove.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnRemove.Location = New System.Drawing.Point(197, 3)
        Me.btnRemove.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnRemove.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(194, 60)
        Me.btnRemove.TabIndex = 8
        Me.btnRemove.Text = "Remove ID"
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'lblCurrentId
        '
        Me.lblCurrentId.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblCurrentId.AutoSize = True
        Me.lblCurrentId.Font = New System.Drawing.Font("Source Sans Pro", 25.0!)
        Me.lblCurrentId.Location = New System.Drawing.Point(0, 9)
        Me.lblCurrentId.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblCurrentId.Name = "lblCurrentId"
        Me.lblCurrentId.Size = New System.Drawing.Size(263, 42)
        Me.lblCurrentId.TabIndex = 3
        Me.lblCurrentId.Text = "Current Identifier"
        Me.lblCurrentId.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDefaultRecipe
        '
        Me.lblDefaultRecipe.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDefaultRecipe.AutoSize = True
        Me.lblDefaultRecipe.Font = New System.Drawing.Font("Source Sans Pro", 25.0!)
        Me.lblDefaultRecipe.Location = New System.Drawing.Point(39, 72)
        Me.lblDefaultRecipe.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblDefaultRecipe.Name = "lblDefaultRecipe"
        Me.lblDefaultRecipe.Size = New System.Drawing.Size(224, 42)
        Me.lblDefaultRecipe.TabIndex = 4
        Me.lblDefaultRecipe.Text = "Default Recipe"
        Me.lblDefaultRecipe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCurrentIdValue
        '
        Me.lblCurrentIdValue.AutoSize = True
        Me.lblCurrentIdValue.BackColor = System.Drawing.Color.White
        Me.lblCurrentIdValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCurrentIdValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCurrentIdValue.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentIdValue.ForeColor = System.Drawing.Color.Black
        Me.lblCurrentIdValue.Location = New System.Drawing.Point(266, 0)
        Me.lblCurrentIdValue.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCurrentIdValue.MinimumSize = New System.Drawing.Size(1, 60)
        Me.lblCurrentIdValue.Name = "lblCurrentIdValue"
        Me.lblCurrentIdValue.Size = New System.Drawing.Size(652, 60)
        Me.lblCurrentIdValue.TabIndex = 72
        Me.lblCurrentIdValue.Text = "Current ID - read only draggable"
        Me.lblCurrentIdValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDefaultRecipeValue
        '
        Me.lblDefaultRecipeValue.AllowDrop = True
        Me.lblDefaultRecipeValue.AutoSize = True
        Me.lblDefaultRecipeValue.BackColor = System.Drawing.Color.White
        Me.lblDefaultRecipeValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDefaultRecipeValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDefaultRecipeValue.Font = New System.Drawing.Font("Source Sans Pro", 24.0!)
        Me.lblDefaultRecipeValue.ForeColor = System.Drawing.Color.Black
        Me.lblDefaultRecipeValue.Location = New System.Drawing.Point(266, 63)
        Me.lblDefaultRecipeValue.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblDefaultRecipeValue.MinimumSize = New System.Drawing.Size(1, 60)
        Me.lblDefaultRecipeValue.Name = "lblDefaultRecipeValue"
        Me.lblDefaultRecipeValue.Size = New System.Drawing.Size(652, 60)
        Me.lblDefaultRecipeValue.TabIndex = 73
        Me.lblDefaultRecipeValue.Text = "Default Recipe - Draggable/Droppable"
        Me.lblDefaultRecipeValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucMoldIdMap
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpMain)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucMoldIdMap"
        Me.Size = New System.Drawing.Size(918, 595)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.flpIdActionButtons.ResumeLayout(False)
        Me.flpIdActionButtons.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents tlpMain As TableLayoutPanel
    Private WithEvents flpIdActionButtons As FlowLayoutPanel
    Private WithEvents lblCurrentId As Label
    Private WithEvents lblDefaultRecipe As Label
    Private WithEvents btnAdd As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnRemove As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents stIdMap As RALBETO.Framework.Core.UI.ScrollableTableV2
    Private WithEvents lblCurrentIdValue As Label
    Private WithEvents lblDefaultRecipeValue As Label
End Class
