<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlotInspect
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
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ApplyToAllPlotsOption = New RALBETO.Framework.Core.UI.OptionButton()
        Me.ApplyToSinglePlotOption = New RALBETO.Framework.Core.UI.OptionButton()
        Me.SelectTouchInteractionModeLabel = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DisplayPlotInspectorOption = New RALBETO.Framework.Core.UI.OptionButton()
        Me.EnablePlotZoomOption = New RALBETO.Framework.Core.UI.OptionButton()
        Me.EnablePlotPanOption = New RALBETO.Framework.Core.UI.OptionButton()
        Me.NonePlotInteractionOption = New RALBETO.Framework.Core.UI.OptionButton()
        Me.SelectOneInteractionLabel = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ResetPlotInteractionButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.CloseButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel3, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.SelectTouchInteractionModeLabel, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.SelectOneInteractionLabel, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel2, 1, 2)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1199, 475)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.Controls.Add(Me.ApplyToAllPlotsOption)
        Me.FlowLayoutPanel3.Controls.Add(Me.ApplyToSinglePlotOption)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(602, 34)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(594, 344)
        Me.FlowLayoutPanel3.TabIndex = 81
        '
        'ApplyToAllPlotsOption
        '
        Me.ApplyToAllPlotsOption.Appearance = System.Windows.Forms.Appearance.Button
        Me.ApplyToAllPlotsOption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ApplyToAllPlotsOption.BackColor = System.Drawing.Color.Transparent
        Me.ApplyToAllPlotsOption.FlatAppearance.BorderSize = 0
        Me.ApplyToAllPlotsOption.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.ApplyToAllPlotsOption.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ApplyToAllPlotsOption.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ApplyToAllPlotsOption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ApplyToAllPlotsOption.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyToAllPlotsOption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ApplyToAllPlotsOption.IsSelected = False
        Me.ApplyToAllPlotsOption.Location = New System.Drawing.Point(3, 3)
        Me.ApplyToAllPlotsOption.Name = "ApplyToAllPlotsOption"
        Me.ApplyToAllPlotsOption.Size = New System.Drawing.Size(300, 80)
        Me.ApplyToAllPlotsOption.TabIndex = 82
        Me.ApplyToAllPlotsOption.TabStop = True
        Me.ApplyToAllPlotsOption.Text = "Apply to all Plots"
        Me.ApplyToAllPlotsOption.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ApplyToAllPlotsOption.UseVisualStyleBackColor = False
        '
        'ApplyToSinglePlotOption
        '
        Me.ApplyToSinglePlotOption.Appearance = System.Windows.Forms.Appearance.Button
        Me.ApplyToSinglePlotOption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ApplyToSinglePlotOption.BackColor = System.Drawing.Color.Transparent
        Me.ApplyToSinglePlotOption.FlatAppearance.BorderSize = 0
        Me.ApplyToSinglePlotOption.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.ApplyToSinglePlotOption.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ApplyToSinglePlotOption.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ApplyToSinglePlotOption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ApplyToSinglePlotOption.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyToSinglePlotOption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ApplyToSinglePlotOption.IsSelected = False
        Me.ApplyToSinglePlotOption.Location = New System.Drawing.Point(3, 89)
        Me.ApplyToSinglePlotOption.Name = "ApplyToSinglePlotOption"
        Me.ApplyToSinglePlotOption.Size = New System.Drawing.Size(300, 80)
        Me.ApplyToSinglePlotOption.TabIndex = 83
        Me.ApplyToSinglePlotOption.TabStop = True
        Me.ApplyToSinglePlotOption.Text = "Apply to Single Plot"
        Me.ApplyToSinglePlotOption.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ApplyToSinglePlotOption.UseVisualStyleBackColor = False
        '
        'SelectTouchInteractionModeLabel
        '
        Me.SelectTouchInteractionModeLabel.AutoSize = True
        Me.SelectTouchInteractionModeLabel.Location = New System.Drawing.Point(602, 0)
        Me.SelectTouchInteractionModeLabel.Name = "SelectTouchInteractionModeLabel"
        Me.SelectTouchInteractionModeLabel.Size = New System.Drawing.Size(354, 31)
        Me.SelectTouchInteractionModeLabel.TabIndex = 80
        Me.SelectTouchInteractionModeLabel.Text = "Select the touch interaction mode"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.DisplayPlotInspectorOption)
        Me.FlowLayoutPanel1.Controls.Add(Me.EnablePlotZoomOption)
        Me.FlowLayoutPanel1.Controls.Add(Me.EnablePlotPanOption)
        Me.FlowLayoutPanel1.Controls.Add(Me.NonePlotInteractionOption)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 34)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(593, 344)
        Me.FlowLayoutPanel1.TabIndex = 77
        '
        'DisplayPlotInspectorOption
        '
        Me.DisplayPlotInspectorOption.Appearance = System.Windows.Forms.Appearance.Button
        Me.DisplayPlotInspectorOption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DisplayPlotInspectorOption.BackColor = System.Drawing.Color.Transparent
        Me.DisplayPlotInspectorOption.FlatAppearance.BorderSize = 0
        Me.DisplayPlotInspectorOption.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.DisplayPlotInspectorOption.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.DisplayPlotInspectorOption.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.DisplayPlotInspectorOption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DisplayPlotInspectorOption.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayPlotInspectorOption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DisplayPlotInspectorOption.IsSelected = False
        Me.DisplayPlotInspectorOption.Location = New System.Drawing.Point(3, 3)
        Me.DisplayPlotInspectorOption.Name = "DisplayPlotInspectorOption"
        Me.DisplayPlotInspectorOption.Size = New System.Drawing.Size(300, 80)
        Me.DisplayPlotInspectorOption.TabIndex = 4
        Me.DisplayPlotInspectorOption.TabStop = True
        Me.DisplayPlotInspectorOption.Text = "Enable Plot Inspector"
        Me.DisplayPlotInspectorOption.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.DisplayPlotInspectorOption.UseVisualStyleBackColor = False
        '
        'EnablePlotZoomOption
        '
        Me.EnablePlotZoomOption.Appearance = System.Windows.Forms.Appearance.Button
        Me.EnablePlotZoomOption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.EnablePlotZoomOption.BackColor = System.Drawing.Color.Transparent
        Me.EnablePlotZoomOption.FlatAppearance.BorderSize = 0
        Me.EnablePlotZoomOption.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.EnablePlotZoomOption.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.EnablePlotZoomOption.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.EnablePlotZoomOption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EnablePlotZoomOption.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnablePlotZoomOption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EnablePlotZoomOption.IsSelected = False
        Me.EnablePlotZoomOption.Location = New System.Drawing.Point(3, 89)
        Me.EnablePlotZoomOption.Name = "EnablePlotZoomOption"
        Me.EnablePlotZoomOption.Size = New System.Drawing.Size(300, 80)
        Me.EnablePlotZoomOption.TabIndex = 1
        Me.EnablePlotZoomOption.TabStop = True
        Me.EnablePlotZoomOption.Text = "Enable Plot Zoom"
        Me.EnablePlotZoomOption.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.EnablePlotZoomOption.UseVisualStyleBackColor = False
        '
        'EnablePlotPanOption
        '
        Me.EnablePlotPanOption.Appearance = System.Windows.Forms.Appearance.Button
        Me.EnablePlotPanOption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.EnablePlotPanOption.BackColor = System.Drawing.Color.Transparent
        Me.EnablePlotPanOption.FlatAppearance.BorderSize = 0
        Me.EnablePlotPanOption.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.EnablePlotPanOption.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.EnablePlotPanOption.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.EnablePlotPanOption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EnablePlotPanOption.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnablePlotPanOption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EnablePlotPanOption.IsSelected = False
        Me.EnablePlotPanOption.Location = New System.Drawing.Point(3, 175)
        Me.EnablePlotPanOption.Name = "EnablePlotPanOption"
        Me.EnablePlotPanOption.Size = New System.Drawing.Size(300, 80)
        Me.EnablePlotPanOption.TabIndex = 2
        Me.EnablePlotPanOption.TabStop = True
        Me.EnablePlotPanOption.Text = "Enable Plot Pan"
        Me.EnablePlotPanOption.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.EnablePlotPanOption.UseVisualStyleBackColor = False
        '
        'NonePlotInteractionOption
        '
        Me.NonePlotInteractionOption.Appearance = System.Windows.Forms.Appearance.Button
        Me.NonePlotInteractionOption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.NonePlotInteractionOption.BackColor = System.Drawing.Color.Transparent
        Me.NonePlotInteractionOption.FlatAppearance.BorderSize = 0
        Me.NonePlotInteractionOption.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.NonePlotInteractionOption.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.NonePlotInteractionOption.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.NonePlotInteractionOption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NonePlotInteractionOption.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NonePlotInteractionOption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NonePlotInteractionOption.IsSelected = False
        Me.NonePlotInteractionOption.Location = New System.Drawing.Point(3, 261)
        Me.NonePlotInteractionOption.Name = "NonePlotInteractionOption"
        Me.NonePlotInteractionOption.Size = New System.Drawing.Size(300, 80)
        Me.NonePlotInteractionOption.TabIndex = 3
        Me.NonePlotInteractionOption.TabStop = True
        Me.NonePlotInteractionOption.Text = "None"
        Me.NonePlotInteractionOption.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.NonePlotInteractionOption.UseVisualStyleBackColor = False
        '
        'SelectOneInteractionLabel
        '
        Me.SelectOneInteractionLabel.AutoSize = True
        Me.SelectOneInteractionLabel.Location = New System.Drawing.Point(3, 0)
        Me.SelectOneInteractionLabel.Margin = New System.Windows.Forms.Padding(3, 0, 30, 0)
        Me.SelectOneInteractionLabel.Name = "SelectOneInteractionLabel"
        Me.SelectOneInteractionLabel.Size = New System.Drawing.Size(448, 31)
        Me.SelectOneInteractionLabel.TabIndex = 79
        Me.SelectOneInteractionLabel.Text = "Select one of the desired touch interactions"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.Controls.Add(Me.ResetPlotInteractionButton)
        Me.FlowLayoutPanel2.Controls.Add(Me.CloseButton)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(602, 384)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(372, 66)
        Me.FlowLayoutPanel2.TabIndex = 83
        '
        'ResetPlotInteractionButton
        '
        Me.ResetPlotInteractionButton.BackColor = System.Drawing.Color.White
        Me.ResetPlotInteractionButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ResetPlotInteractionButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ResetPlotInteractionButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ResetPlotInteractionButton.Location = New System.Drawing.Point(3, 3)
        Me.ResetPlotInteractionButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ResetPlotInteractionButton.Name = "ResetPlotInteractionButton"
        Me.ResetPlotInteractionButton.Size = New System.Drawing.Size(180, 60)
        Me.ResetPlotInteractionButton.TabIndex = 74
        Me.ResetPlotInteractionButton.Text = "Reset"
        Me.ResetPlotInteractionButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.CloseButton.Location = New System.Drawing.Point(189, 3)
        Me.CloseButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(180, 60)
        Me.CloseButton.TabIndex = 82
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'PlotInspect
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "PlotInspect"
        Me.Size = New System.Drawing.Size(1199, 475)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ResetPlotInteractionButton As UI.ActionButton
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents EnablePlotZoomOption As UI.OptionButton
    Friend WithEvents EnablePlotPanOption As UI.OptionButton
    Friend WithEvents SelectTouchInteractionModeLabel As Label
    Friend WithEvents NonePlotInteractionOption As UI.OptionButton
    Friend WithEvents SelectOneInteractionLabel As Label
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents ApplyToAllPlotsOption As UI.OptionButton
    Friend WithEvents ApplyToSinglePlotOption As UI.OptionButton
    Friend WithEvents DisplayPlotInspectorOption As UI.OptionButton
    Private WithEvents CloseButton As UI.ActionButton
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
End Class
