<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetupRecipesNew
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
        Me.lblStaticNameRecipe = New System.Windows.Forms.Label()
        Me.tboxRecipeName = New System.Windows.Forms.TextBox()
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCreateRecipe = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnCancel = New RALBETO.Framework.Core.UI.ActionButton()
        Me.UcKeyBoard1 = New RALBETO.Framework.Core.UI.KeyBoard()
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        TableLayoutPanel1.ColumnCount = 1
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel1.Controls.Add(Me.lblStaticNameRecipe, 0, 0)
        TableLayoutPanel1.Controls.Add(Me.tboxRecipeName, 0, 1)
        TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 3)
        TableLayoutPanel1.Controls.Add(Me.UcKeyBoard1, 0, 2)
        TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        TableLayoutPanel1.Font = New System.Drawing.Font("Source Sans Pro", 26.0!)
        TableLayoutPanel1.Location = New System.Drawing.Point(10, 10)
        TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        TableLayoutPanel1.Name = "tlpMain"
        TableLayoutPanel1.RowCount = 4
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        TableLayoutPanel1.Size = New System.Drawing.Size(1480, 580)
        TableLayoutPanel1.TabIndex = 5
        '
        'lblStaticNameRecipe
        '
        Me.lblStaticNameRecipe.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblStaticNameRecipe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStaticNameRecipe.Location = New System.Drawing.Point(4, 4)
        Me.lblStaticNameRecipe.Margin = New System.Windows.Forms.Padding(4)
        Me.lblStaticNameRecipe.Name = "lblStaticNameRecipe"
        Me.lblStaticNameRecipe.Size = New System.Drawing.Size(1472, 52)
        Me.lblStaticNameRecipe.TabIndex = 5
        Me.lblStaticNameRecipe.Text = "Prompt"
        Me.lblStaticNameRecipe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tboxRecipeName
        '
        Me.tboxRecipeName.BackColor = System.Drawing.Color.White
        Me.tboxRecipeName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tboxRecipeName.Font = New System.Drawing.Font("Source Sans Pro", 27.0!, System.Drawing.FontStyle.Bold)
        Me.tboxRecipeName.Location = New System.Drawing.Point(4, 64)
        Me.tboxRecipeName.Margin = New System.Windows.Forms.Padding(4)
        Me.tboxRecipeName.Name = "tboxRecipeName"
        Me.tboxRecipeName.Size = New System.Drawing.Size(1472, 53)
        Me.tboxRecipeName.TabIndex = 0
        Me.tboxRecipeName.Text = "Value"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCreateRecipe)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCancel)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 483)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1474, 94)
        Me.FlowLayoutPanel1.TabIndex = 6
        '
        'btnCreateRecipe
        '
        Me.btnCreateRecipe.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnCreateRecipe.BackColor = System.Drawing.Color.White
        Me.btnCreateRecipe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCreateRecipe.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnCreateRecipe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnCreateRecipe.Location = New System.Drawing.Point(1245, 0)
        Me.btnCreateRecipe.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnCreateRecipe.MinimumSize = New System.Drawing.Size(120, 81)
        Me.btnCreateRecipe.Name = "btnCreateRecipe"
        Me.btnCreateRecipe.Size = New System.Drawing.Size(229, 81)
        Me.btnCreateRecipe.TabIndex = 3
        Me.btnCreateRecipe.Text = "Create Recipe"
        Me.btnCreateRecipe.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(1006, 0)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnCancel.MinimumSize = New System.Drawing.Size(120, 81)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(229, 81)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'UcKeyBoard1
        '
        Me.UcKeyBoard1.AllowSpecialCharacters = False
        Me.UcKeyBoard1.BackColor = System.Drawing.Color.White
        Me.UcKeyBoard1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcKeyBoard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcKeyBoard1.EnablePeriod = False
        Me.UcKeyBoard1.InputTextBox = Me.tboxRecipeName
        Me.UcKeyBoard1.IsPassword = False
        Me.UcKeyBoard1.Location = New System.Drawing.Point(0, 130)
        Me.UcKeyBoard1.Margin = New System.Windows.Forms.Padding(0, 10, 0, 10)
        Me.UcKeyBoard1.Name = "UcKeyBoard1"
        Me.UcKeyBoard1.Size = New System.Drawing.Size(1480, 340)
        Me.UcKeyBoard1.TabIndex = 2
        '
        'ucSetupRecipesNew
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucSetupRecipesNew"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.Size = New System.Drawing.Size(1500, 600)
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents UcKeyBoard1 As RALBETO.Framework.Core.UI.KeyBoard
    Private WithEvents btnCreateRecipe As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnCancel As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents lblStaticNameRecipe As Label
    Private WithEvents tboxRecipeName As TextBox

End Class
