<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSwitch
    Inherits System.Windows.Forms.UserControl

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                RemoveHandler RALBETO.Framework.Core.Language.LanguageChanged, AddressOf _I18NUpdate
            End If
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
        Me.offLabel = New System.Windows.Forms.Label()
        Me.Divider = New System.Windows.Forms.PictureBox()
        Me.onLabel = New System.Windows.Forms.Label()
        Me.UcSlider1 = New obroRa.ucSlider()
        Me.tlpMain.SuspendLayout()
        CType(Me.Divider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.BackColor = System.Drawing.Color.Transparent
        Me.tlpMain.ColumnCount = 3
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Controls.Add(Me.UcSlider1, 0, 0)
        Me.tlpMain.Controls.Add(Me.offLabel, 2, 1)
        Me.tlpMain.Controls.Add(Me.Divider, 1, 1)
        Me.tlpMain.Controls.Add(Me.onLabel, 0, 1)
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(146, 81)
        Me.tlpMain.TabIndex = 17
        '
        'offLabel
        '
        Me.offLabel.AutoSize = True
        Me.offLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.offLabel.Font = New System.Drawing.Font("Source Sans Pro", 18.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.offLabel.Location = New System.Drawing.Point(78, 49)
        Me.offLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.offLabel.Name = "offLabel"
        Me.offLabel.Size = New System.Drawing.Size(48, 32)
        Me.offLabel.TabIndex = 14
        Me.offLabel.Text = "Off"
        Me.offLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Divider
        '
        Me.Divider.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Divider.BackgroundImage = My.Resources.Resources.Diamond
        Me.Divider.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Divider.ErrorImage = Nothing
        Me.Divider.InitialImage = Nothing
        Me.Divider.Location = New System.Drawing.Point(68, 55)
        Me.Divider.Margin = New System.Windows.Forms.Padding(0)
        Me.Divider.Name = "Divider"
        Me.Divider.Size = New System.Drawing.Size(10, 20)
        Me.Divider.TabIndex = 15
        Me.Divider.TabStop = False
        '
        'onLabel
        '
        Me.onLabel.AutoSize = True
        Me.onLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.onLabel.Font = New System.Drawing.Font("Source Sans Pro", 18.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.onLabel.Location = New System.Drawing.Point(22, 49)
        Me.onLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.onLabel.Name = "onLabel"
        Me.onLabel.Size = New System.Drawing.Size(46, 32)
        Me.onLabel.TabIndex = 13
        Me.onLabel.Text = "On"
        Me.onLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UcSlider1
        '
        Me.UcSlider1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.UcSlider1.BackColor = System.Drawing.Color.Transparent
        Me.tlpMain.SetColumnSpan(Me.UcSlider1, 3)
        Me.UcSlider1.Location = New System.Drawing.Point(11, 0)
        Me.UcSlider1.Margin = New System.Windows.Forms.Padding(0)
        Me.UcSlider1.Name = "UcSlider1"
        Me.UcSlider1.Size = New System.Drawing.Size(124, 49)
        Me.UcSlider1.TabIndex = 16
        '
        'ucSwitch
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "ucSwitch"
        Me.Size = New System.Drawing.Size(146, 81)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        CType(Me.Divider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents offLabel As System.Windows.Forms.Label
    Private WithEvents onLabel As System.Windows.Forms.Label
    Private WithEvents Divider As System.Windows.Forms.PictureBox
    Private WithEvents UcSlider1 As obroRa.ucSlider
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel

End Class
