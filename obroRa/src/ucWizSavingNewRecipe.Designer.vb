<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizSavingNewRecipe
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
        Me.lblCreatingNewRecipe = New System.Windows.Forms.Label()
        Me.TimerAddDot = New System.Windows.Forms.Timer(Me.components)
        Me.TimerStartStop = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblCreatingNewRecipe
        '
        Me.lblCreatingNewRecipe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblCreatingNewRecipe.AutoSize = True
        Me.lblCreatingNewRecipe.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreatingNewRecipe.Location = New System.Drawing.Point(487, 408)
        Me.lblCreatingNewRecipe.Margin = New System.Windows.Forms.Padding(4)
        Me.lblCreatingNewRecipe.Name = "lblCreatingNewRecipe"
        Me.lblCreatingNewRecipe.Size = New System.Drawing.Size(441, 60)
        Me.lblCreatingNewRecipe.TabIndex = 73
        Me.lblCreatingNewRecipe.Text = "Creating New Recipe"
        '
        'TimerAddDot
        '
        Me.TimerAddDot.Interval = 500
        '
        'TimerStartStop
        '
        Me.TimerStartStop.Interval = 2000
        '
        'ucWizSavingNewRecipe
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.lblCreatingNewRecipe)
        Me.Name = "ucWizSavingNewRecipe"
        Me.Size = New System.Drawing.Size(1920, 870)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblCreatingNewRecipe As System.Windows.Forms.Label
    Friend WithEvents TimerAddDot As System.Windows.Forms.Timer
    Friend WithEvents TimerStartStop As System.Windows.Forms.Timer
End Class
