<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlotOptionsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.RecallTracesPlotOptions1 = New RALBETO.Framework.Core.RecallTracesPlotOptions()
        Me.SuspendLayout()
        '
        'RecallTracesPlotOptions1
        '
        Me.RecallTracesPlotOptions1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.RecallTracesPlotOptions1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.RecallTracesPlotOptions1.DisplayLanguageOption = False
        Me.RecallTracesPlotOptions1.Location = New System.Drawing.Point(142, 19)
        Me.RecallTracesPlotOptions1.Margin = New System.Windows.Forms.Padding(4)
        Me.RecallTracesPlotOptions1.Name = "RecallTracesPlotOptions1"
        Me.RecallTracesPlotOptions1.Size = New System.Drawing.Size(1516, 962)
        Me.RecallTracesPlotOptions1.TabIndex = 0
        '
        'PlotOptionsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1800, 1000)
        Me.Controls.Add(Me.RecallTracesPlotOptions1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "PlotOptionsForm"
        Me.Padding = New System.Windows.Forms.Padding(20)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "PlotOptionsForm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RecallTracesPlotOptions1 As RALBETO.Framework.Core.RecallTracesPlotOptions
End Class
