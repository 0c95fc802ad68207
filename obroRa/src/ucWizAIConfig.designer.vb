<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizAIConfig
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
        Me.components = New System.ComponentModel.Container()
        Me.tmrAi = New System.Windows.Forms.Timer(Me.components)
        Me.UcAISetup1 = New obroRa.ucAISetup()
        Me.SuspendLayout()
        '
        'tmrAi
        '
        Me.tmrAi.Interval = 800
        '
        'UcAISetup1
        '
        Me.UcAISetup1.Location = New System.Drawing.Point(0, 0)
        Me.UcAISetup1.Margin = New System.Windows.Forms.Padding(0)
        Me.UcAISetup1.Name = "UcAISetup1"
        Me.UcAISetup1.Padding = New System.Windows.Forms.Padding(4)
        Me.UcAISetup1.Size = New System.Drawing.Size(1543, 816)
        Me.UcAISetup1.TabIndex = 0
        '
        'ucWizAIConfig
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.UcAISetup1)
        Me.Name = "ucWizAIConfig"
        Me.Size = New System.Drawing.Size(1647, 842)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents tmrAi As Timer
    Friend WithEvents UcAISetup1 As ucAISetup
End Class
