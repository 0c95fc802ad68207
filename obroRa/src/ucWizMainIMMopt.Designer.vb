<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizMainIMMopt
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
        Me.UcSetupSettingsImmOpts1 = New obroRa.ucSetupSettingsImmOpts()
        Me.SuspendLayout()
        '
        'UcSetupSettingsImmOpts1
        '
        Me.UcSetupSettingsImmOpts1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.UcSetupSettingsImmOpts1.AutoSize = True
        Me.UcSetupSettingsImmOpts1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcSetupSettingsImmOpts1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.UcSetupSettingsImmOpts1.Location = New System.Drawing.Point(0, 0)
        Me.UcSetupSettingsImmOpts1.Name = "UcSetupSettingsImmOpts1"
        Me.UcSetupSettingsImmOpts1.Size = New System.Drawing.Size(1321, 752)
        Me.UcSetupSettingsImmOpts1.TabIndex = 0
        '
        'ucWizMainIMMopt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.UcSetupSettingsImmOpts1)
        Me.Name = "ucWizMainIMMopt"
        Me.Size = New System.Drawing.Size(1920, 870)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UcSetupSettingsImmOpts1 As ucSetupSettingsImmOpts

End Class
