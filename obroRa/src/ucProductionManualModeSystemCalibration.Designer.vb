<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProductionManualModeSystemCalibration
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
        Me.btnHomeMotors = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnJBCal = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnSPCal = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnSP2Cal = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btn_CalSummary = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ucMoldMap = New RALBETO.Framework.Core.UI.MoldMap()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btSelectAll = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btClearAll = New RALBETO.Framework.Core.UI.ActionButton()
        Me.tlpMain.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 400.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowCount = 6
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Size = New System.Drawing.Size(1500, 800)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.TabIndex = 0
        '
        'btnHomeMotors
        '
        Me.btnHomeMotors.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnHomeMotors.Size = New System.Drawing.Size(382, 70)
        Me.btnHomeMotors.Name = "btnHomeMotors"
        Me.btnHomeMotors.TabIndex = 1
        '
        'btnJBCal
        '
        Me.btnJBCal.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnJBCal.Size = New System.Drawing.Size(382, 70)
        Me.btnJBCal.Name = "btnJBCal"
        Me.btnJBCal.TabIndex = 2
        '
        'btnSPCal
        '
        Me.btnSPCal.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSPCal.Size = New System.Drawing.Size(382, 70)
        Me.btnSPCal.Name = "btnSPCal"
        Me.btnSPCal.TabIndex = 3
        '
        'btnSP2Cal
        '
        Me.btnSP2Cal.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSP2Cal.Size = New System.Drawing.Size(382, 70)
        Me.btnSP2Cal.Name = "btnSP2Cal"
        Me.btnSP2Cal.TabIndex = 4
        '
        'btn_CalSummary
        '
        Me.btn_CalSummary.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_CalSummary.Size = New System.Drawing.Size(382, 70)
        Me.btn_CalSummary.Name = "btn_CalSummary"
        Me.btn_CalSummary.TabIndex = 5
        '
        'ucMoldMap
        '
        Me.ucMoldMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucMoldMap.Name = "ucMoldMap"
        Me.ucMoldMap.TabIndex = 6
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'btSelectAll
        '
        Me.btSelectAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btSelectAll.Size = New System.Drawing.Size(300, 60)
        Me.btSelectAll.Name = "btSelectAll"
        Me.btSelectAll.TabIndex = 8
        '
        'btClearAll
        '
        Me.btClearAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btClearAll.Size = New System.Drawing.Size(300, 60)
        Me.btClearAll.Name = "btClearAll"
        Me.btClearAll.TabIndex = 9
        Me.Controls.Add(Me.tlpMain)
        Me.tlpMain.Controls.Add(Me.btnHomeMotors, 0, 0)
        Me.tlpMain.Controls.Add(Me.btnJBCal, 0, 1)
        Me.tlpMain.Controls.Add(Me.btnSPCal, 0, 2)
        Me.tlpMain.Controls.Add(Me.btnSP2Cal, 0, 3)
        Me.tlpMain.Controls.Add(Me.btn_CalSummary, 0, 4)
        Me.tlpMain.Controls.Add(Me.ucMoldMap, 1, 0)
        Me.tlpMain.SetRowSpan(Me.ucMoldMap, 5)
        Me.tlpMain.Controls.Add(Me.TableLayoutPanel1, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btSelectAll, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btClearAll, 1, 0)
        '
        'ucProductionManualModeSystemCalibration
        '
        Me.Name = "ucProductionManualModeSystemCalibration"
        Me.Size = New System.Drawing.Size(1500, 800)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tlpMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub


    Private WithEvents btnJBCal As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnHomeMotors As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnSPCal As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Private WithEvents ucMoldMap As RALBETO.Framework.Core.UI.MoldMap
    Private WithEvents btn_CalSummary As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnSP2Cal As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btClearAll As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btSelectAll As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
