<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ErrorViewerSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ErrorsToSaveLabel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.HowManyErrorsToDisplayLabel = New System.Windows.Forms.Label()
        Me.MaximumOfErrorsToDisplay = New RALBETO.Framework.Core.UI.OptionButton()
        Me.ErrorsToDisplayFromPast = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.FromPastErrorsToDisplay = New RALBETO.Framework.Core.UI.OptionButton()
        Me.ErrorsToDisplayMaximum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.CloseButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ErrorsToSave = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorsToSaveLabel
        '
        Me.ErrorsToSaveLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ErrorsToSaveLabel.Location = New System.Drawing.Point(10, 0)
        Me.ErrorsToSaveLabel.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ErrorsToSaveLabel.Name = "ErrorsToSaveLabel"
        Me.ErrorsToSaveLabel.Size = New System.Drawing.Size(573, 80)
        Me.ErrorsToSaveLabel.TabIndex = 6
        Me.ErrorsToSaveLabel.Text = "How many errors to save?"
        Me.ErrorsToSaveLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.HowManyErrorsToDisplayLabel, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.MaximumOfErrorsToDisplay, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ErrorsToDisplayFromPast, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.FromPastErrorsToDisplay, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.ErrorsToDisplayMaximum, 1, 1)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(446, 396)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(854, 1)
        Me.TableLayoutPanel3.TabIndex = 12
        '
        'HowManyErrorsToDisplayLabel
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.HowManyErrorsToDisplayLabel, 2)
        Me.HowManyErrorsToDisplayLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.HowManyErrorsToDisplayLabel.Location = New System.Drawing.Point(10, 10)
        Me.HowManyErrorsToDisplayLabel.Margin = New System.Windows.Forms.Padding(10, 10, 0, 0)
        Me.HowManyErrorsToDisplayLabel.Name = "HowManyErrorsToDisplayLabel"
        Me.HowManyErrorsToDisplayLabel.Size = New System.Drawing.Size(833, 80)
        Me.HowManyErrorsToDisplayLabel.TabIndex = 12
        Me.HowManyErrorsToDisplayLabel.Text = "How many errors to include in the report and display?"
        Me.HowManyErrorsToDisplayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MaximumOfErrorsToDisplay
        '
        Me.MaximumOfErrorsToDisplay.Appearance = System.Windows.Forms.Appearance.Button
        Me.MaximumOfErrorsToDisplay.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MaximumOfErrorsToDisplay.BackColor = System.Drawing.Color.Transparent
        Me.MaximumOfErrorsToDisplay.FlatAppearance.BorderSize = 0
        Me.MaximumOfErrorsToDisplay.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.MaximumOfErrorsToDisplay.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.MaximumOfErrorsToDisplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.MaximumOfErrorsToDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MaximumOfErrorsToDisplay.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.MaximumOfErrorsToDisplay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MaximumOfErrorsToDisplay.IsSelected = False
        Me.MaximumOfErrorsToDisplay.Location = New System.Drawing.Point(20, 90)
        Me.MaximumOfErrorsToDisplay.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.MaximumOfErrorsToDisplay.Name = "MaximumOfErrorsToDisplay"
        Me.MaximumOfErrorsToDisplay.Size = New System.Drawing.Size(563, 80)
        Me.MaximumOfErrorsToDisplay.TabIndex = 10
        Me.MaximumOfErrorsToDisplay.TabStop = True
        Me.MaximumOfErrorsToDisplay.Text = "Maximum Of"
        Me.MaximumOfErrorsToDisplay.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.MaximumOfErrorsToDisplay.UseVisualStyleBackColor = False
        '
        'ErrorsToDisplayFromPast
        '
        Me.ErrorsToDisplayFromPast.BackColor = System.Drawing.Color.White
        Me.ErrorsToDisplayFromPast.DecimalPlaces = 0
        Me.ErrorsToDisplayFromPast.Enabled = False
        Me.ErrorsToDisplayFromPast.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ErrorsToDisplayFromPast.IsSelected = False
        Me.ErrorsToDisplayFromPast.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
        Me.ErrorsToDisplayFromPast.Location = New System.Drawing.Point(614, 180)
        Me.ErrorsToDisplayFromPast.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.ErrorsToDisplayFromPast.Name = "ErrorsToDisplayFromPast"
        Me.ErrorsToDisplayFromPast.Padding = New System.Windows.Forms.Padding(1)
        Me.ErrorsToDisplayFromPast.Prompt = Nothing
        Me.ErrorsToDisplayFromPast.setPressureUnits = Nothing
        Me.ErrorsToDisplayFromPast.Size = New System.Drawing.Size(240, 80)
        Me.ErrorsToDisplayFromPast.Text = "2"
        Me.ErrorsToDisplayFromPast.TabIndex = 9
        '
        'FromPastErrorsToDisplay
        '
        Me.FromPastErrorsToDisplay.Appearance = System.Windows.Forms.Appearance.Button
        Me.FromPastErrorsToDisplay.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FromPastErrorsToDisplay.BackColor = System.Drawing.Color.Transparent
        Me.FromPastErrorsToDisplay.FlatAppearance.BorderSize = 0
        Me.FromPastErrorsToDisplay.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.FromPastErrorsToDisplay.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.FromPastErrorsToDisplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.FromPastErrorsToDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FromPastErrorsToDisplay.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FromPastErrorsToDisplay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FromPastErrorsToDisplay.IsSelected = False
        Me.FromPastErrorsToDisplay.Location = New System.Drawing.Point(20, 180)
        Me.FromPastErrorsToDisplay.Margin = New System.Windows.Forms.Padding(20, 10, 0, 0)
        Me.FromPastErrorsToDisplay.Name = "FromPastErrorsToDisplay"
        Me.FromPastErrorsToDisplay.Size = New System.Drawing.Size(563, 80)
        Me.FromPastErrorsToDisplay.TabIndex = 11
        Me.FromPastErrorsToDisplay.TabStop = True
        Me.FromPastErrorsToDisplay.Text = "From Past"
        Me.FromPastErrorsToDisplay.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.FromPastErrorsToDisplay.UseVisualStyleBackColor = False
        '
        'ErrorsToDisplayMaximum
        '
        Me.ErrorsToDisplayMaximum.BackColor = System.Drawing.Color.White
        Me.ErrorsToDisplayMaximum.DecimalPlaces = 0
        Me.ErrorsToDisplayMaximum.Enabled = False
        Me.ErrorsToDisplayMaximum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ErrorsToDisplayMaximum.IsSelected = False
        Me.ErrorsToDisplayMaximum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
        Me.ErrorsToDisplayMaximum.Location = New System.Drawing.Point(614, 90)
        Me.ErrorsToDisplayMaximum.Margin = New System.Windows.Forms.Padding(0)
        Me.ErrorsToDisplayMaximum.Name = "ErrorsToDisplayMaximum"
        Me.ErrorsToDisplayMaximum.Padding = New System.Windows.Forms.Padding(1)
        Me.ErrorsToDisplayMaximum.Prompt = Nothing
        Me.ErrorsToDisplayMaximum.setPressureUnits = Nothing
        Me.ErrorsToDisplayMaximum.Size = New System.Drawing.Size(240, 80)
        Me.ErrorsToDisplayMaximum.Text = "2"
        Me.ErrorsToDisplayMaximum.TabIndex = 8
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.CloseButton.Location = New System.Drawing.Point(1486, 722)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(0, 10, 10, 10)
        Me.CloseButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(250, 60)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'ErrorsToSave
        '
        Me.ErrorsToSave.BackColor = System.Drawing.Color.White
        Me.ErrorsToSave.DecimalPlaces = 0
        Me.ErrorsToSave.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ErrorsToSave.IsSelected = False
        Me.ErrorsToSave.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
        Me.ErrorsToSave.Location = New System.Drawing.Point(614, 0)
        Me.ErrorsToSave.Margin = New System.Windows.Forms.Padding(0)
        Me.ErrorsToSave.Name = "ErrorsToSave"
        Me.ErrorsToSave.Padding = New System.Windows.Forms.Padding(1)
        Me.ErrorsToSave.Prompt = Nothing
        Me.ErrorsToSave.setPressureUnits = Nothing
        Me.ErrorsToSave.Size = New System.Drawing.Size(240, 80)
        Me.ErrorsToSave.Text = "100"
        Me.ErrorsToSave.TabIndex = 15
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CloseButton, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 0.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1746, 792)
        Me.TableLayoutPanel1.TabIndex = 17
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.ErrorsToSave, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ErrorsToSaveLabel, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(446, 316)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(854, 80)
        Me.TableLayoutPanel2.TabIndex = 16
        '
        'ErrorViewerSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ErrorViewerSettings"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Size = New System.Drawing.Size(1754, 800)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ErrorsToSaveLabel As Label
    Friend WithEvents ErrorsToDisplayFromPast As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents ErrorsToDisplayMaximum As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents FromPastErrorsToDisplay As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents MaximumOfErrorsToDisplay As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents ErrorsToSave As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents CloseButton As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents HowManyErrorsToDisplayLabel As Label
End Class
