<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetZoneTypeAssignmentsHelper
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                RemoveHandler RALBETO.Framework.Core.Language.LanguageChanged, AddressOf UpdateLanguage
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ucMoldMap = New RALBETO.Framework.Core.UI.MoldMap()
        Me.pnlTableView = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ScrollHider = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.One = New System.Windows.Forms.Label()
        Me.TouchPinsLabel = New System.Windows.Forms.Label()
        Me.btnSelectAllPins = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnViewMap_Table = New RALBETO.Framework.Core.UI.ActionButton()
        Me.Two = New System.Windows.Forms.Label()
        Me.SelectDefect = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.opt1 = New RALBETO.Framework.Core.UI.OptionButton()
        Me.opt2 = New RALBETO.Framework.Core.UI.OptionButton()
        Me.opDF = New RALBETO.Framework.Core.UI.OptionButton()
        Me.opThermal = New RALBETO.Framework.Core.UI.OptionButton()
        Me.Three = New System.Windows.Forms.Label()
        Me.ApplyEnabled = New System.Windows.Forms.Label()
        Me.btnApply = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnExit = New RALBETO.Framework.Core.UI.ActionButton()
        Me.pnlTableView.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ucMoldMap and, over it, the table of zones (the same place; one of them is shown)
        '
        Me.ucMoldMap.Location = New System.Drawing.Point(0, 0)
        Me.ucMoldMap.Name = "ucMoldMap"
        Me.ucMoldMap.Size = New System.Drawing.Size(1000, 860)
        Me.pnlTableView.Controls.Add(Me.FlowLayoutPanel1)
        Me.pnlTableView.Controls.Add(Me.ScrollHider)
        Me.pnlTableView.Location = New System.Drawing.Point(0, 0)
        Me.pnlTableView.Name = "pnlTableView"
        Me.pnlTableView.Size = New System.Drawing.Size(1000, 860)
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1000, 860)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.ScrollHider.Dock = System.Windows.Forms.DockStyle.Right
        Me.ScrollHider.Name = "ScrollHider"
        Me.ScrollHider.Size = New System.Drawing.Size(0, 860)
        '
        'Panel1: the three steps (touch pins, select the type, apply)
        '
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.One, Me.TouchPinsLabel, Me.btnSelectAllPins, Me.btnViewMap_Table, Me.Two, Me.SelectDefect, Me.FlowLayoutPanel2, Me.Three, Me.ApplyEnabled, Me.btnApply, Me.btnExit})
        Me.Panel1.Location = New System.Drawing.Point(1020, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(730, 860)
        Me.One.Location = New System.Drawing.Point(0, 10)
        Me.One.Size = New System.Drawing.Size(50, 50)
        Me.One.Text = "1"
        Me.TouchPinsLabel.Location = New System.Drawing.Point(60, 10)
        Me.TouchPinsLabel.Size = New System.Drawing.Size(660, 50)
        Me.btnSelectAllPins.Location = New System.Drawing.Point(60, 70)
        Me.btnSelectAllPins.Size = New System.Drawing.Size(320, 60)
        Me.btnViewMap_Table.Location = New System.Drawing.Point(400, 70)
        Me.btnViewMap_Table.Size = New System.Drawing.Size(320, 60)
        Me.Two.Location = New System.Drawing.Point(0, 160)
        Me.Two.Size = New System.Drawing.Size(50, 50)
        Me.Two.Text = "2"
        Me.SelectDefect.Location = New System.Drawing.Point(60, 160)
        Me.SelectDefect.Size = New System.Drawing.Size(660, 50)
        Me.FlowLayoutPanel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.opt1, Me.opt2, Me.opDF, Me.opThermal})
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(60, 220)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(660, 300)
        Me.opt1.Checked = True
        Me.opt1.Name = "opt1"
        Me.opt1.Size = New System.Drawing.Size(600, 60)
        Me.opt2.Name = "opt2"
        Me.opt2.Size = New System.Drawing.Size(600, 60)
        Me.opDF.Name = "opDF"
        Me.opDF.Size = New System.Drawing.Size(600, 60)
        Me.opDF.Visible = False
        Me.opThermal.Name = "opThermal"
        Me.opThermal.Size = New System.Drawing.Size(600, 60)
        Me.Three.Location = New System.Drawing.Point(0, 540)
        Me.Three.Size = New System.Drawing.Size(50, 50)
        Me.Three.Text = "3"
        Me.ApplyEnabled.Location = New System.Drawing.Point(60, 540)
        Me.ApplyEnabled.Size = New System.Drawing.Size(660, 50)
        Me.btnApply.Location = New System.Drawing.Point(60, 600)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(320, 60)
        Me.btnExit.Location = New System.Drawing.Point(400, 780)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(320, 60)
        '
        'ucSetZoneTypeAssignmentsHelper
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlTableView)
        Me.Controls.Add(Me.ucMoldMap)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Source Sans Pro", 20.25!)
        Me.Name = "ucSetZoneTypeAssignmentsHelper"
        Me.Size = New System.Drawing.Size(1750, 881)
        Me.pnlTableView.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnExit As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents Three As System.Windows.Forms.Label
    Friend WithEvents Two As System.Windows.Forms.Label
    Friend WithEvents One As System.Windows.Forms.Label
    Friend WithEvents btnApply As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents SelectDefect As System.Windows.Forms.Label
    Friend WithEvents TouchPinsLabel As System.Windows.Forms.Label
    Friend WithEvents ucMoldMap As RALBETO.Framework.Core.UI.MoldMap
    Friend WithEvents btnSelectAllPins As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents ApplyEnabled As System.Windows.Forms.Label
    Friend WithEvents opt1 As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents opt2 As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents opDF As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents btnViewMap_Table As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents ScrollHider As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlTableView As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents opThermal As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
End Class
