<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizMainMoldMap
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
        Me.UcMoldEditor1 = New obroRa.ucMoldEditor()
        Me.SuspendLayout()
        '
        'UcMoldEditor1
        '
        Me.UcMoldEditor1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcMoldEditor1.Location = New System.Drawing.Point(0, 0)
        Me.UcMoldEditor1.Margin = New System.Windows.Forms.Padding(0)
        Me.UcMoldEditor1.Name = "UcMoldEditor1"
        Me.UcMoldEditor1.ShowEditMold = False
        Me.UcMoldEditor1.Size = New System.Drawing.Size(1680, 820)
        Me.UcMoldEditor1.TabIndex = 0
        '
        'ucWizMainMoldMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.UcMoldEditor1)
        Me.Name = "ucWizMainMoldMap"
        Me.Size = New System.Drawing.Size(1920, 870)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcMoldEditor1 As ucMoldEditor

End Class
