<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProductionManualModePinCheck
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
        Me.btOpen = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btFullFlow = New System.Windows.Forms.Button()
        Me.btTogglePinPositions = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btPurgeNozzle = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btPurgeBarrel = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ucMoldMap = New RALBETO.Framework.Core.UI.MoldMap()
        Me.btSelectAll = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btClearAll = New RALBETO.Framework.Core.UI.ActionButton()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 400.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowCount = 7
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.TabIndex = 0
        '
        'btOpen
        '
        Me.btOpen.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btOpen.Size = New System.Drawing.Size(350, 80)
        Me.btOpen.Font = New System.Drawing.Font("Source Sans Pro", 16.0!)
        Me.btOpen.Name = "btOpen"
        Me.btOpen.TabIndex = 1
        '
        'btClose
        '
        Me.btClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btClose.Size = New System.Drawing.Size(350, 80)
        Me.btClose.Font = New System.Drawing.Font("Source Sans Pro", 16.0!)
        Me.btClose.Name = "btClose"
        Me.btClose.TabIndex = 2
        '
        'btFullFlow
        '
        Me.btFullFlow.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btFullFlow.Size = New System.Drawing.Size(350, 80)
        Me.btFullFlow.Font = New System.Drawing.Font("Source Sans Pro", 16.0!)
        Me.btFullFlow.Name = "btFullFlow"
        Me.btFullFlow.TabIndex = 3
        '
        'btTogglePinPositions
        '
        Me.btTogglePinPositions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btTogglePinPositions.Size = New System.Drawing.Size(350, 70)
        Me.btTogglePinPositions.Name = "btTogglePinPositions"
        Me.btTogglePinPositions.TabIndex = 4
        '
        'btPurgeNozzle
        '
        Me.btPurgeNozzle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btPurgeNozzle.Size = New System.Drawing.Size(350, 70)
        Me.btPurgeNozzle.Name = "btPurgeNozzle"
        Me.btPurgeNozzle.TabIndex = 5
        '
        'btPurgeBarrel
        '
        Me.btPurgeBarrel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btPurgeBarrel.Size = New System.Drawing.Size(350, 70)
        Me.btPurgeBarrel.Name = "btPurgeBarrel"
        Me.btPurgeBarrel.TabIndex = 6
        '
        'ucMoldMap
        '
        Me.ucMoldMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucMoldMap.Name = "ucMoldMap"
        Me.ucMoldMap.TabIndex = 7
        '
        'btSelectAll
        '
        Me.btSelectAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btSelectAll.Size = New System.Drawing.Size(350, 60)
        Me.btSelectAll.Name = "btSelectAll"
        Me.btSelectAll.TabIndex = 8
        '
        'btClearAll
        '
        Me.btClearAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btClearAll.Size = New System.Drawing.Size(350, 60)
        Me.btClearAll.Name = "btClearAll"
        Me.btClearAll.TabIndex = 9
        Me.Controls.Add(Me.tlpMain)
        Me.tlpMain.Controls.Add(Me.btOpen, 0, 0)
        Me.tlpMain.Controls.Add(Me.btClose, 0, 1)
        Me.tlpMain.Controls.Add(Me.btFullFlow, 0, 2)
        Me.tlpMain.Controls.Add(Me.btTogglePinPositions, 0, 3)
        Me.tlpMain.Controls.Add(Me.btPurgeNozzle, 0, 4)
        Me.tlpMain.Controls.Add(Me.btPurgeBarrel, 0, 5)
        Me.tlpMain.Controls.Add(Me.ucMoldMap, 1, 0)
        Me.tlpMain.SetRowSpan(Me.ucMoldMap, 6)
        Me.tlpMain.Controls.Add(Me.btSelectAll, 0, 6)
        Me.tlpMain.Controls.Add(Me.btClearAll, 1, 6)
        '
        'ucProductionManualModePinCheck
        '
        Me.Name = "ucProductionManualModePinCheck"
        Me.Size = New System.Drawing.Size(1500, 800)
        Me.tlpMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub


    Private WithEvents ucMoldMap As RALBETO.Framework.Core.UI.MoldMap
    Private WithEvents btSelectAll As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btClearAll As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btTogglePinPositions As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Private WithEvents btOpen As System.Windows.Forms.Button
    Private WithEvents btClose As System.Windows.Forms.Button
    Private WithEvents btFullFlow As System.Windows.Forms.Button
    Private WithEvents btPurgeNozzle As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btPurgeBarrel As RALBETO.Framework.Core.UI.ActionButton
End Class
