<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProductionRunModeGridPlots
    Inherits System.Windows.Forms.UserControl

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
        Me.ScrollingPanel = New System.Windows.Forms.Panel()
        Me.PlotLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ScrollingPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ScrollingPanel
        '
        Me.ScrollingPanel.BackColor = System.Drawing.SystemColors.Control
        Me.ScrollingPanel.Controls.Add(Me.PlotLayoutPanel)
        Me.ScrollingPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollingPanel.Location = New System.Drawing.Point(0, 0)
        Me.ScrollingPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ScrollingPanel.Name = "ScrollingPanel"
        Me.ScrollingPanel.Size = New System.Drawing.Size(1920, 830)
        Me.ScrollingPanel.TabIndex = 11
        '
        'PlotLayoutPanel
        '
        Me.PlotLayoutPanel.AutoSize = True
        Me.PlotLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PlotLayoutPanel.BackColor = System.Drawing.SystemColors.Control
        Me.PlotLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.PlotLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.PlotLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.PlotLayoutPanel.Name = "PlotLayoutPanel"
        Me.PlotLayoutPanel.Size = New System.Drawing.Size(0, 0)
        Me.PlotLayoutPanel.TabIndex = 0
        Me.PlotLayoutPanel.WrapContents = False
        '
        'ucProductionRunModeGridPlots
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.ScrollingPanel)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucProductionRunModeGridPlots"
        Me.Size = New System.Drawing.Size(1920, 830)
        Me.ScrollingPanel.ResumeLayout(False)
        Me.ScrollingPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ScrollingPanel As System.Windows.Forms.Panel
    Friend WithEvents PlotLayoutPanel As System.Windows.Forms.FlowLayoutPanel
End Class
