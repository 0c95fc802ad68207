<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommonFormHeader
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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlExtraContent = New System.Windows.Forms.Panel()
        Me.ProductionInfo = New obroRa.ucProductInfo()
        Dim Clock As obroRa.ucDateTime = New obroRa.ucDateTime()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 3
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.ProductionInfo, 0, 0)
        Me.tlpMain.Controls.Add(Clock, 2, 0)
        Me.tlpMain.Controls.Add(Me.pnlExtraContent, 1, 1)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(546, 134)
        Me.tlpMain.TabIndex = 0
        '
        'pnlExtraContent
        '
        Me.pnlExtraContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraContent.Location = New System.Drawing.Point(222, 82)
        Me.pnlExtraContent.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlExtraContent.MinimumSize = New System.Drawing.Size(10, 10)
        Me.pnlExtraContent.Name = "pnlExtraContent"
        Me.pnlExtraContent.Size = New System.Drawing.Size(10, 52)
        Me.pnlExtraContent.TabIndex = 2
        '
        'ProductionInfo
        '
        Me.ProductionInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProductionInfo.AutoSize = True
        Me.ProductionInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ProductionInfo.Location = New System.Drawing.Point(10, 29)
        Me.ProductionInfo.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.ProductionInfo.Name = "ProductionInfo"
        Me.tlpMain.SetRowSpan(Me.ProductionInfo, 2)
        Me.ProductionInfo.Size = New System.Drawing.Size(202, 75)
        Me.ProductionInfo.TabIndex = 0
        '
        'Clock
        '
        Clock.AutoSize = True
        Clock.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Clock.Location = New System.Drawing.Point(242, 10)
        Clock.Margin = New System.Windows.Forms.Padding(10)
        Clock.MinimumSize = New System.Drawing.Size(100, 48)
        Clock.Name = "Clock"
        Clock.Size = New System.Drawing.Size(294, 62)
        Clock.TabIndex = 1
        Clock.UseLongDate = True
        Clock.UseLongTime = True
        '
        'CommonFormHeader
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.tlpMain)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "CommonFormHeader"
        Me.Size = New System.Drawing.Size(546, 134)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents ProductionInfo As obroRa.ucProductInfo
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Private WithEvents pnlExtraContent As System.Windows.Forms.Panel
End Class
