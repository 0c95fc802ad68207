<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PrintDialog
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.ConfirmationMessage = New System.Windows.Forms.Label()
        Me.DefaultPrinterLabel = New System.Windows.Forms.Label()
        Me.YesButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.NoButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.SuspendLayout()
        '
        'ConfirmationMessage
        '
        Me.ConfirmationMessage.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ConfirmationMessage.Font = New System.Drawing.Font("Source Sans Pro", 32.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfirmationMessage.Location = New System.Drawing.Point(360, 406)
        Me.ConfirmationMessage.Name = "ConfirmationMessage"
        Me.ConfirmationMessage.Size = New System.Drawing.Size(1200, 100)
        Me.ConfirmationMessage.TabIndex = 65
        Me.ConfirmationMessage.Text = "Continue to print?"
        Me.ConfirmationMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DefaultPrinterLabel
        '
        Me.DefaultPrinterLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DefaultPrinterLabel.Font = New System.Drawing.Font("Source Sans Pro", 32.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DefaultPrinterLabel.Location = New System.Drawing.Point(360, 298)
        Me.DefaultPrinterLabel.Name = "DefaultPrinterLabel"
        Me.DefaultPrinterLabel.Size = New System.Drawing.Size(1200, 100)
        Me.DefaultPrinterLabel.TabIndex = 66
        Me.DefaultPrinterLabel.Text = "Default printer:"
        Me.DefaultPrinterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'YesButton
        '
        Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesButton.AutoSize = True
        Me.YesButton.BackColor = System.Drawing.Color.White
        Me.YesButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YesButton.Font = New System.Drawing.Font("Source Sans Pro", 28.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.YesButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.YesButton.Location = New System.Drawing.Point(1700, 962)
        Me.YesButton.Margin = New System.Windows.Forms.Padding(0, 10, 10, 10)
        Me.YesButton.MinimumSize = New System.Drawing.Size(120, 81)
        Me.YesButton.Name = "YesButton"
        Me.YesButton.Size = New System.Drawing.Size(180, 81)
        Me.YesButton.TabIndex = 63
        Me.YesButton.Text = "Yes"
        Me.YesButton.UseVisualStyleBackColor = False
        '
        'NoButton
        '
        Me.NoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoButton.AutoSize = True
        Me.NoButton.BackColor = System.Drawing.Color.White
        Me.NoButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NoButton.Font = New System.Drawing.Font("Source Sans Pro", 28.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.NoButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.NoButton.Location = New System.Drawing.Point(1501, 962)
        Me.NoButton.Margin = New System.Windows.Forms.Padding(0, 10, 10, 10)
        Me.NoButton.MinimumSize = New System.Drawing.Size(120, 81)
        Me.NoButton.Name = "NoButton"
        Me.NoButton.Size = New System.Drawing.Size(180, 81)
        Me.NoButton.TabIndex = 64
        Me.NoButton.Text = "No"
        Me.NoButton.UseVisualStyleBackColor = False
        '
        'PrintDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.DefaultPrinterLabel)
        Me.Controls.Add(Me.ConfirmationMessage)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.NoButton)
        Me.Name = "PrintDialog"
        Me.Size = New System.Drawing.Size(1920, 1080)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ConfirmationMessage As Label
    Friend WithEvents DefaultPrinterLabel As Label
    Friend WithEvents YesButton As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents NoButton As RALBETO.Framework.Core.UI.ActionButton
End Class
