<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WizardForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                RemoveHandler RALBETO.Framework.Core.Language.LanguageChanged, AddressOf _LanguageChanged
            End If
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
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tlpHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.lblStep = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnCancel = New RALBETO.Framework.Core.UI.ActionButton()
        Me.flpButtonBar = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnNext = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnSkip = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnBack = New RALBETO.Framework.Core.UI.ActionButton()
        Me.tlpMain.SuspendLayout()
        Me.tlpHeader.SuspendLayout()
        Me.flpButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.pnlMain, 0, 1)
        Me.tlpMain.Controls.Add(Me.tlpHeader, 0, 0)
        Me.tlpMain.Controls.Add(Me.flpButtonBar, 0, 2)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 3
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1920, 1092)
        Me.tlpMain.TabIndex = 13
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.ForeColor = System.Drawing.Color.Black
        Me.pnlMain.Location = New System.Drawing.Point(0, 90)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlMain.Size = New System.Drawing.Size(1920, 872)
        Me.pnlMain.TabIndex = 11
        '
        'tlpHeader
        '
        Me.tlpHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.tlpHeader.ColumnCount = 3
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.Controls.Add(Me.lblStep, 1, 0)
        Me.tlpHeader.Controls.Add(Me.lblTitle, 0, 0)
        Me.tlpHeader.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpHeader.ForeColor = System.Drawing.Color.White
        Me.tlpHeader.Location = New System.Drawing.Point(0, 0)
        Me.tlpHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpHeader.Name = "tlpHeader"
        Me.tlpHeader.RowCount = 1
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeader.Size = New System.Drawing.Size(1920, 90)
        Me.tlpHeader.TabIndex = 13
        '
        'lblStep
        '
        Me.lblStep.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblStep.AutoSize = True
        Me.lblStep.Font = New System.Drawing.Font("Source Sans Pro", 40.0!, System.Drawing.FontStyle.Bold)
        Me.lblStep.Location = New System.Drawing.Point(1356, 3)
        Me.lblStep.Name = "lblStep"
        Me.lblStep.Size = New System.Drawing.Size(367, 84)
        Me.lblStep.TabIndex = 58
        Me.lblStep.Text = "Step m of n"
        Me.lblStep.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Source Sans Pro", 40.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(170, 84)
        Me.lblTitle.TabIndex = 59
        Me.lblTitle.Text = "Title"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(1726, 0)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancel.MinimumSize = New System.Drawing.Size(120, 81)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(194, 90)
        Me.btnCancel.TabIndex = 60
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'flpButtonBar
        '
        Me.flpButtonBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.flpButtonBar.Controls.Add(Me.btnNext)
        Me.flpButtonBar.Controls.Add(Me.btnSkip)
        Me.flpButtonBar.Controls.Add(Me.btnBack)
        Me.flpButtonBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpButtonBar.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.flpButtonBar.Location = New System.Drawing.Point(0, 962)
        Me.flpButtonBar.Margin = New System.Windows.Forms.Padding(0)
        Me.flpButtonBar.Name = "flpButtonBar"
        Me.flpButtonBar.Padding = New System.Windows.Forms.Padding(10)
        Me.flpButtonBar.Size = New System.Drawing.Size(1920, 130)
        Me.flpButtonBar.TabIndex = 14
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.White
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnNext.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnNext.Location = New System.Drawing.Point(1706, 10)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnNext.MinimumSize = New System.Drawing.Size(120, 81)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(194, 81)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnSkip
        '
        Me.btnSkip.BackColor = System.Drawing.Color.White
        Me.btnSkip.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSkip.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnSkip.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnSkip.Location = New System.Drawing.Point(1492, 10)
        Me.btnSkip.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnSkip.MinimumSize = New System.Drawing.Size(120, 81)
        Me.btnSkip.Name = "btnSkip"
        Me.btnSkip.Size = New System.Drawing.Size(204, 81)
        Me.btnSkip.TabIndex = 1
        Me.btnSkip.Text = "Skip"
        Me.btnSkip.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.White
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnBack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnBack.Location = New System.Drawing.Point(1288, 10)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnBack.MinimumSize = New System.Drawing.Size(120, 81)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(194, 81)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "Back"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'WizardForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1920, 1092)
        Me.Controls.Add(Me.tlpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "WizardForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WizardForm"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpHeader.ResumeLayout(False)
        Me.tlpHeader.PerformLayout()
        Me.flpButtonBar.ResumeLayout(False)
        Me.flpButtonBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents tlpMain As TableLayoutPanel
    Private WithEvents pnlMain As Panel
    Private WithEvents tlpHeader As TableLayoutPanel
    Private WithEvents lblStep As Label
    Private WithEvents lblTitle As Label
    Private WithEvents flpButtonBar As FlowLayoutPanel
    Protected WithEvents btnNext As RALBETO.Framework.Core.UI.ActionButton
    Protected WithEvents btnSkip As RALBETO.Framework.Core.UI.ActionButton
    Protected WithEvents btnBack As RALBETO.Framework.Core.UI.ActionButton
    Protected WithEvents btnCancel As RALBETO.Framework.Core.UI.ActionButton
End Class
