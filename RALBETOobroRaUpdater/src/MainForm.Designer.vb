<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.MainTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ProceedToUpdateButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.OutputTextBox = New System.Windows.Forms.ListBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TopMessagePanel = New System.Windows.Forms.TableLayoutPanel()
        Me.VersionsLabel = New System.Windows.Forms.Label()
        Me.OutOfDateLabel = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.IgnoreForeverButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.IgnoreOnceButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.OkButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.MainTableLayoutPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.TopMessagePanel.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTableLayoutPanel
        '
        Me.MainTableLayoutPanel.ColumnCount = 4
        Me.MainTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.MainTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.MainTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.MainTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.MainTableLayoutPanel.Controls.Add(Me.ProceedToUpdateButton, 1, 2)
        Me.MainTableLayoutPanel.Controls.Add(Me.StatusPanel, 1, 3)
        Me.MainTableLayoutPanel.Controls.Add(Me.FlowLayoutPanel2, 1, 0)
        Me.MainTableLayoutPanel.Controls.Add(Me.TopMessagePanel, 1, 1)
        Me.MainTableLayoutPanel.Controls.Add(Me.FlowLayoutPanel1, 1, 4)
        Me.MainTableLayoutPanel.Controls.Add(Me.OkButton, 2, 4)
        Me.MainTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainTableLayoutPanel.Name = "MainTableLayoutPanel"
        Me.MainTableLayoutPanel.RowCount = 6
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 4.545455!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 90.90909!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 4.545455!))
        Me.MainTableLayoutPanel.Size = New System.Drawing.Size(1454, 1026)
        Me.MainTableLayoutPanel.TabIndex = 1
        '
        'ProceedToUpdateButton
        '
        Me.ProceedToUpdateButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProceedToUpdateButton.AutoSize = False
        Me.ProceedToUpdateButton.BackColor = System.Drawing.Color.White
        Me.MainTableLayoutPanel.SetColumnSpan(Me.ProceedToUpdateButton, 2)
        Me.ProceedToUpdateButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ProceedToUpdateButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ProceedToUpdateButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ProceedToUpdateButton.Location = New System.Drawing.Point(551, 144)
        Me.ProceedToUpdateButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ProceedToUpdateButton.Name = "ProceedToUpdateButton"
        Me.ProceedToUpdateButton.Size = New System.Drawing.Size(350, 60)
        Me.ProceedToUpdateButton.TabIndex = 1
        Me.ProceedToUpdateButton.Text = "Proceed to Update"
        Me.ProceedToUpdateButton.UseVisualStyleBackColor = False
        '
        'StatusPanel
        '
        Me.StatusPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MainTableLayoutPanel.SetColumnSpan(Me.StatusPanel, 2)
        Me.StatusPanel.Controls.Add(Me.OutputTextBox)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusPanel.Location = New System.Drawing.Point(75, 210)
        Me.StatusPanel.Name = "StatusPanel"
        Me.StatusPanel.Padding = New System.Windows.Forms.Padding(2)
        Me.StatusPanel.Size = New System.Drawing.Size(1302, 704)
        Me.StatusPanel.TabIndex = 5
        '
        'OutputTextBox
        '
        Me.OutputTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutputTextBox.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OutputTextBox.FormattingEnabled = True
        Me.OutputTextBox.ItemHeight = 40
        Me.OutputTextBox.Location = New System.Drawing.Point(2, 2)
        Me.OutputTextBox.Name = "OutputTextBox"
        Me.OutputTextBox.Size = New System.Drawing.Size(1298, 700)
        Me.OutputTextBox.TabIndex = 0
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(399, 17)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(0, 0)
        Me.FlowLayoutPanel2.TabIndex = 6
        '
        'TopMessagePanel
        '
        Me.TopMessagePanel.ColumnCount = 1
        Me.MainTableLayoutPanel.SetColumnSpan(Me.TopMessagePanel, 2)
        Me.TopMessagePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TopMessagePanel.Controls.Add(Me.VersionsLabel, 0, 1)
        Me.TopMessagePanel.Controls.Add(Me.OutOfDateLabel, 0, 0)
        Me.TopMessagePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopMessagePanel.Location = New System.Drawing.Point(75, 38)
        Me.TopMessagePanel.Name = "TopMessagePanel"
        Me.TopMessagePanel.RowCount = 2
        Me.TopMessagePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TopMessagePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TopMessagePanel.Size = New System.Drawing.Size(1302, 100)
        Me.TopMessagePanel.TabIndex = 7
        '
        'VersionsLabel
        '
        Me.VersionsLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.VersionsLabel.AutoSize = True
        Me.TopMessagePanel.SetColumnSpan(Me.VersionsLabel, 2)
        Me.VersionsLabel.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionsLabel.Location = New System.Drawing.Point(440, 60)
        Me.VersionsLabel.Name = "VersionsLabel"
        Me.VersionsLabel.Size = New System.Drawing.Size(422, 40)
        Me.VersionsLabel.TabIndex = 2
        Me.VersionsLabel.Text = "Current version, new version..."
        '
        'OutOfDateLabel
        '
        Me.OutOfDateLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OutOfDateLabel.AutoSize = True
        Me.TopMessagePanel.SetColumnSpan(Me.OutOfDateLabel, 2)
        Me.OutOfDateLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OutOfDateLabel.Location = New System.Drawing.Point(324, 5)
        Me.OutOfDateLabel.Name = "OutOfDateLabel"
        Me.OutOfDateLabel.Size = New System.Drawing.Size(653, 50)
        Me.OutOfDateLabel.TabIndex = 3
        Me.OutOfDateLabel.Text = "The controller firmware is out of date:"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.IgnoreForeverButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.IgnoreOnceButton)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(75, 920)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(604, 66)
        Me.FlowLayoutPanel1.TabIndex = 8
        '
        'IgnoreForeverButton
        '
        Me.IgnoreForeverButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.IgnoreForeverButton.AutoSize = False
        Me.IgnoreForeverButton.BackColor = System.Drawing.Color.White
        Me.IgnoreForeverButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.IgnoreForeverButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.IgnoreForeverButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IgnoreForeverButton.Location = New System.Drawing.Point(305, 3)
        Me.IgnoreForeverButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.IgnoreForeverButton.Name = "IgnoreForeverButton"
        Me.IgnoreForeverButton.Size = New System.Drawing.Size(296, 60)
        Me.IgnoreForeverButton.TabIndex = 3
        Me.IgnoreForeverButton.Text = "Ignore Forever"
        Me.IgnoreForeverButton.UseVisualStyleBackColor = False
        '
        'IgnoreOnceButton
        '
        Me.IgnoreOnceButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.IgnoreOnceButton.AutoSize = False
        Me.IgnoreOnceButton.BackColor = System.Drawing.Color.White
        Me.IgnoreOnceButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.IgnoreOnceButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.IgnoreOnceButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IgnoreOnceButton.Location = New System.Drawing.Point(3, 3)
        Me.IgnoreOnceButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.IgnoreOnceButton.Name = "IgnoreOnceButton"
        Me.IgnoreOnceButton.Size = New System.Drawing.Size(296, 60)
        Me.IgnoreOnceButton.TabIndex = 2
        Me.IgnoreOnceButton.Text = "Ignore Once"
        Me.IgnoreOnceButton.UseVisualStyleBackColor = False
        '
        'OkButton
        '
        Me.OkButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.OkButton.BackColor = System.Drawing.Color.White
        Me.OkButton.Enabled = False
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OkButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.OkButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.OkButton.Location = New System.Drawing.Point(1081, 923)
        Me.OkButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(296, 60)
        Me.OkButton.TabIndex = 4
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1454, 1026)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainTableLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "MainForm"
        Me.Text = "obroRa Updater"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainTableLayoutPanel.ResumeLayout(False)
        Me.MainTableLayoutPanel.PerformLayout()
        Me.StatusPanel.ResumeLayout(False)
        Me.TopMessagePanel.ResumeLayout(False)
        Me.TopMessagePanel.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainTableLayoutPanel As TableLayoutPanel
    Friend WithEvents ProceedToUpdateButton As Framework.Core.UI.ActionButton
    Friend WithEvents StatusPanel As Panel
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents TopMessagePanel As TableLayoutPanel
    Friend WithEvents VersionsLabel As Label
    Friend WithEvents OutOfDateLabel As Label
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents IgnoreForeverButton As Framework.Core.UI.ActionButton
    Friend WithEvents IgnoreOnceButton As Framework.Core.UI.ActionButton
    Friend WithEvents OkButton As Framework.Core.UI.ActionButton
    Friend WithEvents OutputTextBox As ListBox
End Class
