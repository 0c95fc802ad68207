<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucChangePinCount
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
        Me.tboxMoldPins = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblMaxPins = New System.Windows.Forms.Label()
        Me.lblMaxPinsAvailable = New System.Windows.Forms.Label()
        Me.btnCreateNewRecipe = New RALBETO.Framework.Core.UI.OptionButton()
        Me.btnUseActiveRecipe = New RALBETO.Framework.Core.UI.OptionButton()
        Me.lblPinsOnMold = New System.Windows.Forms.Label()
        Me.lblActiveRecipeOption = New System.Windows.Forms.Label()
        Me.btnCancel = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnOK = New RALBETO.Framework.Core.UI.ActionButton()
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Dim tlpButtons As System.Windows.Forms.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        tlpMain.SuspendLayout()
        tlpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.AutoSize = True
        tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpMain.ColumnCount = 2
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.Controls.Add(Me.tboxMoldPins, 1, 1)
        tlpMain.Controls.Add(Me.lblMaxPins, 1, 0)
        tlpMain.Controls.Add(Me.lblMaxPinsAvailable, 0, 0)
        tlpMain.Controls.Add(Me.btnCreateNewRecipe, 1, 3)
        tlpMain.Controls.Add(Me.btnUseActiveRecipe, 1, 4)
        tlpMain.Controls.Add(Me.lblPinsOnMold, 0, 1)
        tlpMain.Controls.Add(Me.lblActiveRecipeOption, 0, 3)
        tlpMain.Controls.Add(tlpButtons, 0, 6)
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 7
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.Size = New System.Drawing.Size(863, 472)
        tlpMain.TabIndex = 0
        '
        'tboxMoldPins
        '
        Me.tboxMoldPins.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.tboxMoldPins.BackColor = System.Drawing.Color.White
        Me.tboxMoldPins.DecimalPlaces = 0
        Me.tboxMoldPins.IsSelected = False
        Me.tboxMoldPins.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.[Nothing]
        Me.tboxMoldPins.Location = New System.Drawing.Point(309, 72)
        Me.tboxMoldPins.Margin = New System.Windows.Forms.Padding(4)
        Me.tboxMoldPins.Name = "tboxMoldPins"
        Me.tboxMoldPins.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxMoldPins.Prompt = Nothing
        Me.tboxMoldPins.setPressureUnits = Nothing
        Me.tboxMoldPins.Size = New System.Drawing.Size(239, 80)
        Me.tboxMoldPins.sValue = "4"
        Me.tboxMoldPins.TabIndex = 76
        '
        'lblMaxPins
        '
        Me.lblMaxPins.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMaxPins.AutoSize = True
        Me.lblMaxPins.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxPins.Location = New System.Drawing.Point(309, 4)
        Me.lblMaxPins.Margin = New System.Windows.Forms.Padding(4)
        Me.lblMaxPins.Name = "lblMaxPins"
        Me.lblMaxPins.Size = New System.Drawing.Size(49, 60)
        Me.lblMaxPins.TabIndex = 75
        Me.lblMaxPins.Text = "8"
        '
        'lblMaxPinsAvailable
        '
        Me.lblMaxPinsAvailable.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblMaxPinsAvailable.AutoSize = True
        Me.lblMaxPinsAvailable.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxPinsAvailable.Location = New System.Drawing.Point(4, 17)
        Me.lblMaxPinsAvailable.Margin = New System.Windows.Forms.Padding(4)
        Me.lblMaxPinsAvailable.Name = "lblMaxPinsAvailable"
        Me.lblMaxPinsAvailable.Size = New System.Drawing.Size(297, 34)
        Me.lblMaxPinsAvailable.TabIndex = 72
        Me.lblMaxPinsAvailable.Text = "Maximum Pins Available:"
        '
        'btnCreateNewRecipe
        '
        Me.btnCreateNewRecipe.Appearance = System.Windows.Forms.Appearance.Button
        Me.btnCreateNewRecipe.AutoSize = True
        Me.btnCreateNewRecipe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCreateNewRecipe.BackColor = System.Drawing.Color.Transparent
        Me.btnCreateNewRecipe.FlatAppearance.BorderSize = 0
        Me.btnCreateNewRecipe.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.btnCreateNewRecipe.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnCreateNewRecipe.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnCreateNewRecipe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCreateNewRecipe.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateNewRecipe.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreateNewRecipe.IsSelected = False
        Me.btnCreateNewRecipe.Location = New System.Drawing.Point(308, 219)
        Me.btnCreateNewRecipe.Name = "btnCreateNewRecipe"
        Me.btnCreateNewRecipe.Size = New System.Drawing.Size(283, 56)
        Me.btnCreateNewRecipe.TabIndex = 0
        Me.btnCreateNewRecipe.TabStop = True
        Me.btnCreateNewRecipe.Text = "Create New Recipe"
        Me.btnCreateNewRecipe.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCreateNewRecipe.UseVisualStyleBackColor = False
        '
        'btnUseActiveRecipe
        '
        Me.btnUseActiveRecipe.Appearance = System.Windows.Forms.Appearance.Button
        Me.btnUseActiveRecipe.AutoSize = True
        Me.btnUseActiveRecipe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnUseActiveRecipe.BackColor = System.Drawing.Color.Transparent
        Me.btnUseActiveRecipe.FlatAppearance.BorderSize = 0
        Me.btnUseActiveRecipe.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.btnUseActiveRecipe.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnUseActiveRecipe.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnUseActiveRecipe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUseActiveRecipe.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUseActiveRecipe.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseActiveRecipe.IsSelected = False
        Me.btnUseActiveRecipe.Location = New System.Drawing.Point(308, 281)
        Me.btnUseActiveRecipe.Name = "btnUseActiveRecipe"
        Me.btnUseActiveRecipe.Size = New System.Drawing.Size(552, 56)
        Me.btnUseActiveRecipe.TabIndex = 1
        Me.btnUseActiveRecipe.TabStop = True
        Me.btnUseActiveRecipe.Text = "Use Active Recipe - changes will be applied"
        Me.btnUseActiveRecipe.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUseActiveRecipe.UseVisualStyleBackColor = False
        '
        'lblPinsOnMold
        '
        Me.lblPinsOnMold.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblPinsOnMold.AutoSize = True
        Me.lblPinsOnMold.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPinsOnMold.Location = New System.Drawing.Point(133, 95)
        Me.lblPinsOnMold.Margin = New System.Windows.Forms.Padding(4)
        Me.lblPinsOnMold.Name = "lblPinsOnMold"
        Me.lblPinsOnMold.Size = New System.Drawing.Size(168, 34)
        Me.lblPinsOnMold.TabIndex = 73
        Me.lblPinsOnMold.Text = "Pins on Mold:"
        '
        'lblActiveRecipeOption
        '
        Me.lblActiveRecipeOption.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblActiveRecipeOption.AutoSize = True
        Me.lblActiveRecipeOption.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActiveRecipeOption.Location = New System.Drawing.Point(45, 261)
        Me.lblActiveRecipeOption.Margin = New System.Windows.Forms.Padding(4)
        Me.lblActiveRecipeOption.Name = "lblActiveRecipeOption"
        tlpMain.SetRowSpan(Me.lblActiveRecipeOption, 2)
        Me.lblActiveRecipeOption.Size = New System.Drawing.Size(256, 34)
        Me.lblActiveRecipeOption.TabIndex = 74
        Me.lblActiveRecipeOption.Text = "Active Recipe Option:"
        '
        'tlpButtons
        '
        tlpButtons.AutoSize = True
        tlpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpButtons.ColumnCount = 2
        tlpMain.SetColumnSpan(tlpButtons, 2)
        tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpButtons.Controls.Add(Me.btnCancel, 1, 0)
        tlpButtons.Controls.Add(Me.btnOK, 0, 0)
        tlpButtons.Dock = System.Windows.Forms.DockStyle.Top
        tlpButtons.Location = New System.Drawing.Point(3, 403)
        tlpButtons.Name = "tlpButtons"
        tlpButtons.RowCount = 1
        tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpButtons.Size = New System.Drawing.Size(857, 66)
        tlpButtons.TabIndex = 77
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(545, 3)
        Me.btnCancel.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(194, 60)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.BackColor = System.Drawing.Color.White
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(117, 3)
        Me.btnOK.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(194, 60)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'ucChangePinCount
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(tlpMain)
        Me.Name = "ucChangePinCount"
        Me.Size = New System.Drawing.Size(866, 475)
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        tlpButtons.ResumeLayout(False)
        tlpButtons.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents btnCreateNewRecipe As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents btnUseActiveRecipe As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents lblMaxPins As Label
    Private WithEvents lblMaxPinsAvailable As Label
    Private WithEvents lblPinsOnMold As Label
    Private WithEvents lblActiveRecipeOption As Label
    Private WithEvents tboxMoldPins As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents btnCancel As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnOK As RALBETO.Framework.Core.UI.ActionButton
End Class
