<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KeyBoardForm
    Inherits System.Windows.Forms.Form

    'Form써는 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PromptLabel = New System.Windows.Forms.Label
        Me.ButtonsFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.ValueTextBox = New System.Windows.Forms.TextBox
        Me.ValueTextBoxFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.btnCancel = New RALBETO.Framework.Core.UI.ActionButton
        Me.btnOK = New RALBETO.Framework.Core.UI.ActionButton
        Me.UcKeyBoard1 = New RALBETO.Framework.Core.UI.KeyBoard
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel
        tlpMain = New System.Windows.Forms.TableLayoutPanel
        tlpMain.SuspendLayout()
        Me.ButtonsFlowLayoutPanel.SuspendLayout()
        Me.ValueTextBoxFlowLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        tlpMain.ColumnCount = 1
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.Controls.Add(Me.PromptLabel, 0, 0)
        tlpMain.Controls.Add(Me.ButtonsFlowLayoutPanel, 0, 3)
        tlpMain.Controls.Add(Me.UcKeyBoard1, 0, 2)
        tlpMain.Controls.Add(Me.ValueTextBoxFlowLayoutPanel, 0, 1)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Font = New System.Drawing.Font("Source Sans Pro", 26.0!)
        tlpMain.Location = New System.Drawing.Point(10, 10)
        tlpMain.Margin = New System.Windows.Forms.Padding(0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 4
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        tlpMain.Size = New System.Drawing.Size(1380, 680)
        tlpMain.TabIndex = 6
        '
        'PromptLabel
        '
        Me.PromptLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PromptLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PromptLabel.Location = New System.Drawing.Point(4, 4)
        Me.PromptLabel.Margin = New System.Windows.Forms.Padding(4)
        Me.PromptLabel.Name = "PromptLabel"
        Me.PromptLabel.Size = New System.Drawing.Size(1372, 52)
        Me.PromptLabel.TabIndex = 5
        Me.PromptLabel.Text = "Prompt"
        Me.PromptLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonsFlowLayoutPanel
        '
        Me.ButtonsFlowLayoutPanel.AutoSize = True
        Me.ButtonsFlowLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonsFlowLayoutPanel.Controls.Add(Me.btnCancel)
        Me.ButtonsFlowLayoutPanel.Controls.Add(Me.btnOK)
        Me.ButtonsFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonsFlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.ButtonsFlowLayoutPanel.Location = New System.Drawing.Point(0, 620)
        Me.ButtonsFlowLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonsFlowLayoutPanel.Name = "ButtonsFlowLayoutPanel"
        Me.ButtonsFlowLayoutPanel.Size = New System.Drawing.Size(1380, 60)
        Me.ButtonsFlowLayoutPanel.TabIndex = 6
        '
        'ValueTextBox
        '
        Me.ValueTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ValueTextBox.BackColor = System.Drawing.Color.White
        Me.ValueTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ValueTextBox.Font = New System.Drawing.Font("Source Sans Pro", 27.0!, System.Drawing.FontStyle.Bold)
        Me.ValueTextBox.Location = New System.Drawing.Point(3, 3)
        Me.ValueTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ValueTextBox.Name = "ValueTextBox"
        Me.ValueTextBox.Size = New System.Drawing.Size(168, 46)
        Me.ValueTextBox.TabIndex = 0
        Me.ValueTextBox.Text = "Value"
        '
        'ValueTextBoxFlowLayoutPanel
        '
        Me.ValueTextBoxFlowLayoutPanel.Controls.Add(Me.ValueTextBox)
        Me.ValueTextBoxFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ValueTextBoxFlowLayoutPanel.Location = New System.Drawing.Point(3, 63)
        Me.ValueTextBoxFlowLayoutPanel.Name = "ValueTextBoxFlowLayoutPanel"
        Me.ValueTextBoxFlowLayoutPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.ValueTextBoxFlowLayoutPanel.Size = New System.Drawing.Size(1374, 54)
        Me.ValueTextBoxFlowLayoutPanel.TabIndex = 7
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.AutoSize = False
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(1130, 0)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnCancel.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(250, 60)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.AutoSize = False
        Me.btnOK.BackColor = System.Drawing.Color.White
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(870, 0)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnOK.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(250, 60)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'UcKeyBoard1
        '
        Me.UcKeyBoard1.AllowSpecialCharacters = False
        Me.UcKeyBoard1.BackColor = System.Drawing.Color.White
        Me.UcKeyBoard1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcKeyBoard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcKeyBoard1.EnablePeriod = False
        Me.UcKeyBoard1.InputTextBox = Me.ValueTextBox
        Me.UcKeyBoard1.IsPassword = False
        Me.UcKeyBoard1.Location = New System.Drawing.Point(0, 130)
        Me.UcKeyBoard1.Margin = New System.Windows.Forms.Padding(0, 10, 0, 10)
        Me.UcKeyBoard1.Name = "UcKeyBoard1"
        Me.UcKeyBoard1.Size = New System.Drawing.Size(1380, 480)
        Me.UcKeyBoard1.TabIndex = 2
        '
        'KeyBoardForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1400, 700)
        Me.Controls.Add(tlpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "KeyBoardForm"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        Me.ButtonsFlowLayoutPanel.ResumeLayout(False)
        Me.ValueTextBoxFlowLayoutPanel.ResumeLayout(False)
        Me.ValueTextBoxFlowLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents PromptLabel As System.Windows.Forms.Label
    Private WithEvents ValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ButtonsFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents btnCancel As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnOK As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents UcKeyBoard1 As RALBETO.Framework.Core.UI.KeyBoard
    Friend WithEvents ValueTextBoxFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
End Class
