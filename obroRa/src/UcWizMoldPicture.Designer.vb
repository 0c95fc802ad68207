<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizMoldPicture
    Inherits WizardForm.WizardStepControl

    'Control overrides dispose to clean up the component list.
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Control Designer
    ' It can be modified using the Control Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.WizMoldPictureInstructions1 = New System.Windows.Forms.Label()
        Me.WizMoldPictureOptionCamera = New RALBETO.Framework.Core.UI.OptionButton()
        Me.WizMoldPictureOptionFromFile = New RALBETO.Framework.Core.UI.OptionButton()
        Me.WizMoldPictureOptionBlank = New RALBETO.Framework.Core.UI.OptionButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.WizMoldPictureInstructions2 = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizMoldPictureInstructions1
        '
        Me.WizMoldPictureInstructions1.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizMoldPictureInstructions1.Location = New System.Drawing.Point(3, 19)
        Me.WizMoldPictureInstructions1.Name = "WizMoldPictureInstructions1"
        Me.WizMoldPictureInstructions1.Size = New System.Drawing.Size(1744, 172)
        Me.WizMoldPictureInstructions1.TabIndex = 4
        Me.WizMoldPictureInstructions1.Text = "The use of an image of the part or the mold showing the nozzle locations is highl" & _
    "y recommended."
        Me.WizMoldPictureInstructions1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WizMoldPictureOptionCamera
        '
        Me.WizMoldPictureOptionCamera.Appearance = System.Windows.Forms.Appearance.Button
        Me.WizMoldPictureOptionCamera.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizMoldPictureOptionCamera.BackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionCamera.FlatAppearance.BorderSize = 0
        Me.WizMoldPictureOptionCamera.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionCamera.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionCamera.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionCamera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WizMoldPictureOptionCamera.Font = New System.Drawing.Font("Source Sans Pro", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizMoldPictureOptionCamera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.WizMoldPictureOptionCamera.IsSelected = False
        Me.WizMoldPictureOptionCamera.Location = New System.Drawing.Point(41, 48)
        Me.WizMoldPictureOptionCamera.Name = "WizMoldPictureOptionCamera"
        Me.WizMoldPictureOptionCamera.Size = New System.Drawing.Size(995, 80)
        Me.WizMoldPictureOptionCamera.TabIndex = 0
        Me.WizMoldPictureOptionCamera.Text = "Take a picture with the tablet."
        Me.WizMoldPictureOptionCamera.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.WizMoldPictureOptionCamera.UseVisualStyleBackColor = False
        '
        'WizMoldPictureOptionFromFile
        '
        Me.WizMoldPictureOptionFromFile.Appearance = System.Windows.Forms.Appearance.Button
        Me.WizMoldPictureOptionFromFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizMoldPictureOptionFromFile.BackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionFromFile.Checked = True
        Me.WizMoldPictureOptionFromFile.FlatAppearance.BorderSize = 0
        Me.WizMoldPictureOptionFromFile.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionFromFile.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionFromFile.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionFromFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WizMoldPictureOptionFromFile.Font = New System.Drawing.Font("Source Sans Pro", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizMoldPictureOptionFromFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.WizMoldPictureOptionFromFile.IsSelected = True
        Me.WizMoldPictureOptionFromFile.Location = New System.Drawing.Point(41, 141)
        Me.WizMoldPictureOptionFromFile.Name = "WizMoldPictureOptionFromFile"
        Me.WizMoldPictureOptionFromFile.Size = New System.Drawing.Size(995, 96)
        Me.WizMoldPictureOptionFromFile.TabIndex = 1
        Me.WizMoldPictureOptionFromFile.TabStop = True
        Me.WizMoldPictureOptionFromFile.Text = "Recall an existing image from USB drive jpg, bmp, tiff, png..."
        Me.WizMoldPictureOptionFromFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.WizMoldPictureOptionFromFile.UseVisualStyleBackColor = False
        '
        'WizMoldPictureOptionBlank
        '
        Me.WizMoldPictureOptionBlank.Appearance = System.Windows.Forms.Appearance.Button
        Me.WizMoldPictureOptionBlank.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizMoldPictureOptionBlank.BackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionBlank.FlatAppearance.BorderSize = 0
        Me.WizMoldPictureOptionBlank.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionBlank.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionBlank.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.WizMoldPictureOptionBlank.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WizMoldPictureOptionBlank.Font = New System.Drawing.Font("Source Sans Pro", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizMoldPictureOptionBlank.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.WizMoldPictureOptionBlank.IsSelected = False
        Me.WizMoldPictureOptionBlank.Location = New System.Drawing.Point(41, 251)
        Me.WizMoldPictureOptionBlank.Name = "WizMoldPictureOptionBlank"
        Me.WizMoldPictureOptionBlank.Size = New System.Drawing.Size(995, 144)
        Me.WizMoldPictureOptionBlank.TabIndex = 2
        Me.WizMoldPictureOptionBlank.Text = "Leave it blank."
        Me.WizMoldPictureOptionBlank.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.WizMoldPictureOptionBlank.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.WizMoldPictureOptionBlank.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.WizMoldPictureOptionBlank)
        Me.Panel1.Controls.Add(Me.WizMoldPictureOptionCamera)
        Me.Panel1.Controls.Add(Me.WizMoldPictureOptionFromFile)
        Me.Panel1.Location = New System.Drawing.Point(341, 298)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1072, 397)
        Me.Panel1.TabIndex = 8
        '
        'WizMoldPictureInstructions2
        '
        Me.WizMoldPictureInstructions2.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizMoldPictureInstructions2.Location = New System.Drawing.Point(5, 191)
        Me.WizMoldPictureInstructions2.Name = "WizMoldPictureInstructions2"
        Me.WizMoldPictureInstructions2.Size = New System.Drawing.Size(1745, 81)
        Me.WizMoldPictureInstructions2.TabIndex = 9
        Me.WizMoldPictureInstructions2.Text = "How would you like to obtain the image?"
        Me.WizMoldPictureInstructions2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.WizMoldPictureInstructions1)
        Me.pnlMain.Controls.Add(Me.WizMoldPictureInstructions2)
        Me.pnlMain.Controls.Add(Me.Panel1)
        Me.pnlMain.Location = New System.Drawing.Point(20, 39)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1750, 847)
        Me.pnlMain.TabIndex = 10
        '
        'ucWizMoldPicture
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlMain)
        Me.Name = "ucWizMoldPicture"
        Me.Size = New System.Drawing.Size(1920, 905)
        Me.Panel1.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizMoldPictureInstructions1 As System.Windows.Forms.Label
    Friend WithEvents WizMoldPictureOptionCamera As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents WizMoldPictureOptionBlank As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents WizMoldPictureOptionFromFile As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WizMoldPictureInstructions2 As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
End Class
