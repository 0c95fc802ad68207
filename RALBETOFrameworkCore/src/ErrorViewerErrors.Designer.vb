<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorViewerErrors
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
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ScrollPanel = New System.Windows.Forms.Panel()
        Me.ErrorViewer = New RALBETO.Framework.Core.FileListView()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.HeaderPanel.Location = New System.Drawing.Point(1741, 0)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(146, 54)
        Me.HeaderPanel.TabIndex = 53
        '
        'ScrollPanel
        '
        Me.ScrollPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ScrollPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ScrollPanel.Location = New System.Drawing.Point(1845, 0)
        Me.ScrollPanel.Margin = New System.Windows.Forms.Padding(104, 0, 0, 0)
        Me.ScrollPanel.Name = "ScrollPanel"
        Me.ScrollPanel.Size = New System.Drawing.Size(42, 683)
        Me.ScrollPanel.TabIndex = 52
        '
        'ErrorViewer
        '
        Me.ErrorViewer.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ErrorViewer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ErrorViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ErrorViewer.Font = New System.Drawing.Font("Source Sans Pro", 27.75!)
        Me.ErrorViewer.HeaderClicked = 0
        Me.ErrorViewer.Location = New System.Drawing.Point(0, 0)
        Me.ErrorViewer.Name = "ErrorViewer"
        Me.ErrorViewer.Size = New System.Drawing.Size(1887, 683)
        Me.ErrorViewer.SuspendColumnResize = False
        Me.ErrorViewer.TabIndex = 6
        Me.ErrorViewer.TileSize = New System.Drawing.Size(60, 128)
        Me.ErrorViewer.UseCompatibleStateImageBehavior = False
        Me.ErrorViewer.View = System.Windows.Forms.View.Details
        '
        'ErrorViewerErrors
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.ScrollPanel)
        Me.Controls.Add(Me.ErrorViewer)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ErrorViewerErrors"
        Me.Size = New System.Drawing.Size(1887, 683)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrorViewer As RALBETO.Framework.Core.FileListView
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ScrollPanel As System.Windows.Forms.Panel
End Class
