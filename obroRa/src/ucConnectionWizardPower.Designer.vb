<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucConnectionWizardPower
    Inherits obroRa.frmConnectionWizard.WizardPanel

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
        Me.lblPoweredOn = New System.Windows.Forms.Label()
        Dim pnlPowerOn As System.Windows.Forms.Panel
        pnlPowerOn = New System.Windows.Forms.Panel()
        pnlPowerOn.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPowerOn
        '
        pnlPowerOn.Controls.Add(Me.lblPoweredOn)
        pnlPowerOn.Location = New System.Drawing.Point(0, 0)
        pnlPowerOn.Margin = New System.Windows.Forms.Padding(0)
        pnlPowerOn.Name = "pnlPowerOn"
        pnlPowerOn.Size = New System.Drawing.Size(546, 500)
        pnlPowerOn.TabIndex = 13
        '
        'lblPoweredOn
        '
        Me.lblPoweredOn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPoweredOn.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPoweredOn.Location = New System.Drawing.Point(0, 0)
        Me.lblPoweredOn.Name = "lblPoweredOn"
        Me.lblPoweredOn.Size = New System.Drawing.Size(546, 500)
        Me.lblPoweredOn.TabIndex = 0
        Me.lblPoweredOn.Text = "Please make sure cables are connected and controllers are powered on."
        Me.lblPoweredOn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucConnectionWizardPower
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.Controls.Add(pnlPowerOn)
        Me.Name = "ucConnectionWizardPower"
        Me.Size = New System.Drawing.Size(546, 500)
        pnlPowerOn.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents lblPoweredOn As System.Windows.Forms.Label
End Class
