<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LanguageOptionsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.LanguageOptions1 = New RALBETO.Framework.Core.LanguageOptions()
        Me.SuspendLayout()
        '
        'LanguageOptions1
        '
        Me.LanguageOptions1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LanguageOptions1.AutoSize = True
        Me.LanguageOptions1.Location = New System.Drawing.Point(357, 109)
        Me.LanguageOptions1.Name = "LanguageOptions1"
        Me.LanguageOptions1.Size = New System.Drawing.Size(1086, 783)
        Me.LanguageOptions1.TabIndex = 0
        '
        'LanguageOptionsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1800, 1000)
        Me.Controls.Add(Me.LanguageOptions1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "LanguageOptionsForm"
        Me.Text = "LanguageOptions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LanguageOptions1 As Framework.Core.LanguageOptions
End Class
