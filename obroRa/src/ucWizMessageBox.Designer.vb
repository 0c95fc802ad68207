<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizMessageBox
    Inherits WizardForm.WizardStepControl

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
        Me.stepPanel = New System.Windows.Forms.Panel()
        Me.lblmessage = New System.Windows.Forms.Label()
        Me.stepPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'stepPanel
        '
        Me.stepPanel.Controls.Add(Me.lblmessage)
        Me.stepPanel.Location = New System.Drawing.Point(71, 54)
        Me.stepPanel.Name = "stepPanel"
        Me.stepPanel.Size = New System.Drawing.Size(1534, 741)
        Me.stepPanel.TabIndex = 0
        '
        'lblmessage
        '
        Me.lblmessage.AutoSize = True
        Me.lblmessage.Font = New System.Drawing.Font("Source Sans Pro", 25.0!)
        Me.lblmessage.Location = New System.Drawing.Point(586, 326)
        Me.lblmessage.Name = "lblmessage"
        Me.lblmessage.Size = New System.Drawing.Size(383, 52)
        Me.lblmessage.TabIndex = 0
        Me.lblmessage.Text = "Continue calibration"
        '
        'ucWizMessageBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.stepPanel)
        Me.Name = "ucWizMessageBox"
        Me.Size = New System.Drawing.Size(1920, 870)
        Me.stepPanel.ResumeLayout(False)
        Me.stepPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents stepPanel As Panel
    Friend WithEvents lblmessage As Label
End Class
