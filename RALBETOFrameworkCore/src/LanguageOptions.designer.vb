<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LanguageOptions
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
        Me.CurrentLanguageLabel = New System.Windows.Forms.Label()
        Me.LanguagePanel = New System.Windows.Forms.Panel()
        Me.LanguageTable = New System.Windows.Forms.TableLayoutPanel()
        Me.ApplyButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.CurrentLanguage = New System.Windows.Forms.Label()
        Me.tlpMain.SuspendLayout()
        Me.LanguagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.CurrentLanguageLabel, 0, 0)
        Me.tlpMain.Controls.Add(Me.LanguagePanel, 0, 1)
        Me.tlpMain.Controls.Add(Me.ApplyButton, 1, 2)
        Me.tlpMain.Controls.Add(Me.CurrentLanguage, 1, 0)
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.MinimumSize = New System.Drawing.Size(1086, 207)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 3
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(1086, 207)
        Me.tlpMain.TabIndex = 20
        '
        'CurrentLanguageLabel
        '
        Me.CurrentLanguageLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CurrentLanguageLabel.AutoSize = True
        Me.CurrentLanguageLabel.BackColor = System.Drawing.Color.Transparent
        Me.CurrentLanguageLabel.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurrentLanguageLabel.Location = New System.Drawing.Point(3, 13)
        Me.CurrentLanguageLabel.Margin = New System.Windows.Forms.Padding(3, 0, 30, 0)
        Me.CurrentLanguageLabel.Name = "CurrentLanguageLabel"
        Me.CurrentLanguageLabel.Size = New System.Drawing.Size(305, 46)
        Me.CurrentLanguageLabel.TabIndex = 15
        Me.CurrentLanguageLabel.Text = "Current Language:"
        Me.CurrentLanguageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LanguagePanel
        '
        Me.LanguagePanel.AutoSize = True
        Me.LanguagePanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LanguagePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpMain.SetColumnSpan(Me.LanguagePanel, 2)
        Me.LanguagePanel.Controls.Add(Me.LanguageTable)
        Me.LanguagePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LanguagePanel.Location = New System.Drawing.Point(3, 75)
        Me.LanguagePanel.Name = "LanguagePanel"
        Me.LanguagePanel.Padding = New System.Windows.Forms.Padding(8)
        Me.LanguagePanel.Size = New System.Drawing.Size(1080, 18)
        Me.LanguagePanel.TabIndex = 16
        '
        'LanguageTable
        '
        Me.LanguageTable.AutoSize = True
        Me.LanguageTable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LanguageTable.ColumnCount = 3
        Me.LanguageTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.LanguageTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.LanguageTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.LanguageTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LanguageTable.Location = New System.Drawing.Point(8, 8)
        Me.LanguageTable.Name = "LanguageTable"
        Me.LanguageTable.RowCount = 1
        Me.LanguageTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LanguageTable.Size = New System.Drawing.Size(1062, 0)
        Me.LanguageTable.TabIndex = 0
        '
        'ApplyButton
        '
        Me.ApplyButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ApplyButton.BackColor = System.Drawing.Color.White
        Me.ApplyButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ApplyButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ApplyButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ApplyButton.Location = New System.Drawing.Point(892, 126)
        Me.ApplyButton.Margin = New System.Windows.Forms.Padding(0, 30, 0, 0)
        Me.ApplyButton.MinimumSize = New System.Drawing.Size(120, 81)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(194, 81)
        Me.ApplyButton.TabIndex = 18
        Me.ApplyButton.Text = "Apply"
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'CurrentLanguage
        '
        Me.CurrentLanguage.BackColor = System.Drawing.Color.Transparent
        Me.CurrentLanguage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CurrentLanguage.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurrentLanguage.Location = New System.Drawing.Point(341, 0)
        Me.CurrentLanguage.Name = "CurrentLanguage"
        Me.CurrentLanguage.Size = New System.Drawing.Size(742, 72)
        Me.CurrentLanguage.TabIndex = 17
        Me.CurrentLanguage.Text = "English"
        Me.CurrentLanguage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LanguageOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "LanguageOptions"
        Me.Size = New System.Drawing.Size(1086, 207)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.LanguagePanel.ResumeLayout(False)
        Me.LanguagePanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents tlpMain As TableLayoutPanel
    Private WithEvents CurrentLanguageLabel As Label
    Private WithEvents LanguagePanel As Panel
    Private WithEvents LanguageTable As TableLayoutPanel
    Private WithEvents ApplyButton As UI.ActionButton
    Private WithEvents CurrentLanguage As Label
End Class
