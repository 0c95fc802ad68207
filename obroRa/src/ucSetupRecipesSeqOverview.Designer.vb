<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetupRecipesSeqOverview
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.ucMoldMap = New RALBETO.Framework.Core.UI.MoldMap()
        Me.picExpand = New System.Windows.Forms.PictureBox()
        Me.ucOverview = New obroRa.ucSetupRecipesDDOverviewContainer()
        Me.btClearNumCycles = New RALBETO.Framework.Core.UI.ActionButton()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 3
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.TabIndex = 0
        '
        'ucMoldMap
        '
        Me.ucMoldMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucMoldMap.Size = New System.Drawing.Size(500, 700)
        Me.ucMoldMap.Name = "ucMoldMap"
        Me.ucMoldMap.TabIndex = 1
        '
        'picExpand
        '
        Me.picExpand.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picExpand.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picExpand.Name = "picExpand"
        Me.picExpand.TabIndex = 2
        '
        'ucOverview
        '
        Me.ucOverview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucOverview.Name = "ucOverview"
        Me.ucOverview.TabIndex = 3
        '
        'btClearNumCycles
        '
        Me.btClearNumCycles.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btClearNumCycles.Size = New System.Drawing.Size(350, 60)
        Me.btClearNumCycles.Name = "btClearNumCycles"
        Me.btClearNumCycles.TabIndex = 4
        Me.Controls.Add(Me.tlpMain)
        Me.tlpMain.Controls.Add(Me.ucMoldMap, 0, 0)
        Me.tlpMain.Controls.Add(Me.picExpand, 1, 0)
        Me.tlpMain.Controls.Add(Me.ucOverview, 2, 0)
        Me.tlpMain.Controls.Add(Me.btClearNumCycles, 2, 1)
        '
        'ucSetupRecipesSeqOverview
        '
        Me.Name = "ucSetupRecipesSeqOverview"
        Me.Size = New System.Drawing.Size(1500, 800)
        Me.tlpMain.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub


    Private WithEvents picExpand As System.Windows.Forms.PictureBox
    Private WithEvents ucOverview As obroRa.ucSetupRecipesDDOverviewContainer
    Private WithEvents ucMoldMap As RALBETO.Framework.Core.UI.MoldMap
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Private WithEvents btClearNumCycles As RALBETO.Framework.Core.UI.ActionButton
End Class
