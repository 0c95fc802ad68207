<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucUserName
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
        Dim picUser As System.Windows.Forms.PictureBox
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucUserName))
        Me.Clock = New obroRa.ucDateTime()
        Me.lblUserName = New System.Windows.Forms.Label()
        picUser = New System.Windows.Forms.PictureBox()
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Dim flpUser As System.Windows.Forms.FlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        CType(picUser, System.ComponentModel.ISupportInitialize).BeginInit()
        tlpMain.SuspendLayout()
        flpUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'picUser
        '
        picUser.Anchor = System.Windows.Forms.AnchorStyles.Top
        picUser.Image = CType(resources.GetObject("picUser.Image"), System.Drawing.Image)
        picUser.Location = New System.Drawing.Point(3, 3)
        picUser.Name = "picUser"
        picUser.Size = New System.Drawing.Size(48, 51)
        picUser.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        picUser.TabIndex = 3
        picUser.TabStop = False
        picUser.Visible = False
        '
        'tlpMain
        '
        tlpMain.AutoSize = True
        tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpMain.ColumnCount = 1
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.Controls.Add(Me.Clock, 0, 0)
        tlpMain.Controls.Add(flpUser, 0, 1)
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Margin = New System.Windows.Forms.Padding(0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 2
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.Size = New System.Drawing.Size(314, 119)
        tlpMain.TabIndex = 5
        '
        'Clock
        '
        Me.Clock.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Clock.AutoSize = True
        Me.Clock.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Clock.Location = New System.Drawing.Point(10, 0)
        Me.Clock.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.Clock.MinimumSize = New System.Drawing.Size(100, 48)
        Me.Clock.Name = "Clock"
        Me.Clock.Size = New System.Drawing.Size(294, 62)
        Me.Clock.TabIndex = 0
        Me.Clock.UseLongDate = True
        Me.Clock.UseLongTime = True
        '
        'flpUser
        '
        flpUser.AutoSize = True
        flpUser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        flpUser.Controls.Add(picUser)
        flpUser.Controls.Add(Me.lblUserName)
        flpUser.Location = New System.Drawing.Point(0, 62)
        flpUser.Margin = New System.Windows.Forms.Padding(0)
        flpUser.Name = "flpUser"
        flpUser.Size = New System.Drawing.Size(214, 57)
        flpUser.TabIndex = 4
        '
        'lblUserName
        '
        Me.lblUserName.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(57, 0)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(154, 38)
        Me.lblUserName.TabIndex = 54
        Me.lblUserName.Text = "User Name"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucUserName
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(tlpMain)
        Me.Name = "ucUserName"
        Me.Size = New System.Drawing.Size(314, 119)
        CType(picUser, System.ComponentModel.ISupportInitialize).EndInit()
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        flpUser.ResumeLayout(False)
        flpUser.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents Clock As obroRa.ucDateTime

End Class
