<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProductionRunModeLoadRecipe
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
        Dim ColumnDefinition1 As RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition()
        Dim ColumnDefinition2 As RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition()
        Me.btnLoad = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnReport = New RALBETO.Framework.Core.UI.ActionButton()
        Me.lblStaticLoadSavedRecipe = New System.Windows.Forms.Label()
        Me.ucRecipeList = New RALBETO.Framework.Core.UI.ScrollableTable()
        Me.SuspendLayout()
        '
        'btnLoad
        '
        Me.btnLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoad.BackColor = System.Drawing.Color.White
        Me.btnLoad.Enabled = False
        Me.btnLoad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoad.Font = New System.Drawing.Font("Source Sans Pro", 22.2!)
        Me.btnLoad.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnLoad.Location = New System.Drawing.Point(1360, 10)
        Me.btnLoad.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(250, 63)
        Me.btnLoad.TabIndex = 32
        Me.btnLoad.Text = "Load"
        Me.btnLoad.UseVisualStyleBackColor = False
        '
        'btnReport
        '
        Me.btnReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReport.BackColor = System.Drawing.Color.White
        Me.btnReport.Enabled = False
        Me.btnReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReport.Font = New System.Drawing.Font("Source Sans Pro", 22.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnReport.Location = New System.Drawing.Point(1360, 795)
        Me.btnReport.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(250, 63)
        Me.btnReport.TabIndex = 27
        Me.btnReport.Text = "Report"
        Me.btnReport.UseVisualStyleBackColor = False
        '
        'lblStaticLoadSavedRecipe
        '
        Me.lblStaticLoadSavedRecipe.AutoSize = True
        Me.lblStaticLoadSavedRecipe.BackColor = System.Drawing.Color.Transparent
        Me.lblStaticLoadSavedRecipe.Font = New System.Drawing.Font("Source Sans Pro Semibold", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStaticLoadSavedRecipe.ForeColor = System.Drawing.Color.Black
        Me.lblStaticLoadSavedRecipe.Location = New System.Drawing.Point(12, 39)
        Me.lblStaticLoadSavedRecipe.Margin = New System.Windows.Forms.Padding(0)
        Me.lblStaticLoadSavedRecipe.Name = "lblStaticLoadSavedRecipe"
        Me.lblStaticLoadSavedRecipe.Size = New System.Drawing.Size(390, 31)
        Me.lblStaticLoadSavedRecipe.TabIndex = 24
        Me.lblStaticLoadSavedRecipe.Text = "Select a saved recipe to load"
        Me.lblStaticLoadSavedRecipe.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucRecipeList
        '
        Me.ucRecipeList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucRecipeList.BackColor = System.Drawing.Color.White
        ColumnDefinition1.backColor = System.Drawing.Color.White
        ColumnDefinition1.HeaderValue = "Recipe Name"
        ColumnDefinition1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ColumnDefinition1.Width = 1200
        ColumnDefinition2.backColor = System.Drawing.Color.White
        ColumnDefinition2.HeaderValue = "Date Created"
        ColumnDefinition2.Width = 300
        Me.ucRecipeList.ColumnDefinitions = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition() {ColumnDefinition1, ColumnDefinition2}
        Me.ucRecipeList.DragAndDropIcon = Nothing
        Me.ucRecipeList.Font = New System.Drawing.Font("Source Sans Pro", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ucRecipeList.HeaderFont = New System.Drawing.Font("Source Sans Pro Semibold", 21.0!, System.Drawing.FontStyle.Bold)
        Me.ucRecipeList.HeaderHeight = 93
        Me.ucRecipeList.IndexToDragContentDisplay = 0
        Me.ucRecipeList.IsDoubleClickCapable = True
        Me.ucRecipeList.IsSingleClickCapable = True
        Me.ucRecipeList.Location = New System.Drawing.Point(18, 150)
        Me.ucRecipeList.Name = "ucRecipeList"
        Me.ucRecipeList.Size = New System.Drawing.Size(1592, 626)
        Me.ucRecipeList.TabIndex = 33
        '
        'ucProductionRunModeLoadRecipe
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.btnReport)
        Me.Controls.Add(Me.lblStaticLoadSavedRecipe)
        Me.Controls.Add(Me.ucRecipeList)
        Me.Name = "ucProductionRunModeLoadRecipe"
        Me.Size = New System.Drawing.Size(1630, 880)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents btnLoad As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnReport As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents lblStaticLoadSavedRecipe As Label
    Private WithEvents ucRecipeList As RALBETO.Framework.Core.UI.ScrollableTable
End Class
