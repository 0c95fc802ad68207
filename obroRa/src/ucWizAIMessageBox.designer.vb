<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizAIMessageBox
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
        Me.stepPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.stepPanel.Location = New System.Drawing.Point(0, 0)
        Me.stepPanel.Name = "stepPanel"
        Me.stepPanel.Size = New System.Drawing.Size(1920, 870)
        Me.stepPanel.TabIndex = 0
        '
        'lblmessage
        '
        Me.lblmessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblmessage.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmessage.Location = New System.Drawing.Point(0, 0)
        Me.lblmessage.Name = "lblmessage"
        Me.lblmessage.Size = New System.Drawing.Size(1920, 870)
        Me.lblmessage.TabIndex = 0
        Me.lblmessage.Text = "Calibration " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Make sure to retract the screw to release the " & _
        "manifold pressure" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Countinue? " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblmessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucWizAIMessageBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.stepPanel)
        Me.Name = "ucWizAIMessageBox"
        Me.Size = New System.Drawing.Size(1920, 870)
        Me.stepPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents stepPanel As System.Windows.Forms.Panel
    Friend WithEvents lblmessage As System.Windows.Forms.Label
End Class
