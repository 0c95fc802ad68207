<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucPmPinCopy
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.MoldMap1 = New RALBETO.Framework.Core.UI.MoldMap()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Step1DescriptionLabel = New System.Windows.Forms.Label()
        Me.SelectAllPinsButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.Step2DescriptionLabel = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CurrentMonitorCheckbox = New RALBETO.Framework.Core.UI.OptionButton()
        Me.AllMonitorsCheckBox = New RALBETO.Framework.Core.UI.OptionButton()
        Me.Step3DescriptionLabel = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ApplyButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.CancelButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'MoldMap1
        '
        Me.MoldMap1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MoldMap1.Name = "MoldMap1"
        Me.MoldMap1.TabIndex = 1
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.RowCount = 6
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.TabIndex = 2
        '
        'Step1DescriptionLabel
        '
        Me.Step1DescriptionLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Step1DescriptionLabel.Font = New System.Drawing.Font("Source Sans Pro", 16.0!)
        Me.Step1DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Step1DescriptionLabel.Name = "Step1DescriptionLabel"
        Me.Step1DescriptionLabel.TabIndex = 3
        '
        'SelectAllPinsButton
        '
        Me.SelectAllPinsButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SelectAllPinsButton.Size = New System.Drawing.Size(300, 60)
        Me.SelectAllPinsButton.Name = "SelectAllPinsButton"
        Me.SelectAllPinsButton.TabIndex = 4
        '
        'Step2DescriptionLabel
        '
        Me.Step2DescriptionLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Step2DescriptionLabel.Font = New System.Drawing.Font("Source Sans Pro", 16.0!)
        Me.Step2DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Step2DescriptionLabel.Name = "Step2DescriptionLabel"
        Me.Step2DescriptionLabel.TabIndex = 5
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.TabIndex = 6
        '
        'CurrentMonitorCheckbox
        '
        Me.CurrentMonitorCheckbox.Size = New System.Drawing.Size(250, 60)
        Me.CurrentMonitorCheckbox.Name = "CurrentMonitorCheckbox"
        Me.CurrentMonitorCheckbox.TabIndex = 7
        '
        'AllMonitorsCheckBox
        '
        Me.AllMonitorsCheckBox.Size = New System.Drawing.Size(250, 60)
        Me.AllMonitorsCheckBox.Name = "AllMonitorsCheckBox"
        Me.AllMonitorsCheckBox.TabIndex = 8
        '
        'Step3DescriptionLabel
        '
        Me.Step3DescriptionLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Step3DescriptionLabel.Font = New System.Drawing.Font("Source Sans Pro", 16.0!)
        Me.Step3DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Step3DescriptionLabel.Name = "Step3DescriptionLabel"
        Me.Step3DescriptionLabel.TabIndex = 9
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.TabIndex = 10
        '
        'ApplyButton
        '
        Me.ApplyButton.Size = New System.Drawing.Size(200, 60)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.TabIndex = 11
        '
        'CancelButton
        '
        Me.CancelButton.Size = New System.Drawing.Size(200, 60)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.TabIndex = 12
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.TableLayoutPanel1.Controls.Add(Me.MoldMap1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Step1DescriptionLabel, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.SelectAllPinsButton, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Step2DescriptionLabel, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel2, 0, 3)
        Me.FlowLayoutPanel2.Controls.Add(Me.CurrentMonitorCheckbox)
        Me.FlowLayoutPanel2.Controls.Add(Me.AllMonitorsCheckBox)
        Me.TableLayoutPanel4.Controls.Add(Me.Step3DescriptionLabel, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel3, 0, 5)
        Me.FlowLayoutPanel3.Controls.Add(Me.ApplyButton)
        Me.FlowLayoutPanel3.Controls.Add(Me.CancelButton)
        '
        'ucPmPinCopy
        '
        Me.Name = "ucPmPinCopy"
        Me.Size = New System.Drawing.Size(1200, 800)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub


    Private WithEvents TableLayoutPanel3 As TableLayoutPanel
    Private WithEvents Step2DescriptionLabel As Label
    Private WithEvents Step2Label As Label
    Private WithEvents TableLayoutPanel2 As TableLayoutPanel
    Private WithEvents Step1DescriptionLabel As Label
    Private WithEvents Step1Label As Label
    Private WithEvents MoldMap1 As RALBETO.Framework.Core.UI.MoldMap
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents SelectAllPinsButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Private WithEvents Step3Label As Label
    Private WithEvents Step3DescriptionLabel As Label
    Private WithEvents ApplyButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents CancelButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents TableLayoutPanel4 As TableLayoutPanel
    Private WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Private WithEvents CurrentMonitorCheckbox As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents AllMonitorsCheckBox As RALBETO.Framework.Core.UI.OptionButton
End Class
