<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorViewerCycleCounters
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
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CloseButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ClearCountersButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ReportButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ControllerTurnedOnLabel = New System.Windows.Forms.Label()
        Me.InjectionCycleOnBarrel3 = New System.Windows.Forms.Label()
        Me.InjectionCycleOnBarrel3Label = New System.Windows.Forms.Label()
        Me.InjectionCycleOnBarrel2 = New System.Windows.Forms.Label()
        Me.InjectionCycleOnBarrel2Label = New System.Windows.Forms.Label()
        Me.InjectionCycleOnBarrel1 = New System.Windows.Forms.Label()
        Me.InjectionCycleOnBarrel1Label = New System.Windows.Forms.Label()
        Me.MoldClamped = New System.Windows.Forms.Label()
        Me.MoldClampedLabel = New System.Windows.Forms.Label()
        Me.ControllerTurnedOn = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.SeparatorPanel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.FatalFollowingErrorsFailedRecoveriesLabel = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.FatalFollowingErrorsRecovered = New System.Windows.Forms.Label()
        Me.FatalFollowingError = New System.Windows.Forms.Label()
        Me.PinForcedClosed = New System.Windows.Forms.Label()
        Me.FatalFollowingErrorsRecoveredLabel = New System.Windows.Forms.Label()
        Me.PinLeftOpened = New System.Windows.Forms.Label()
        Me.FatalFollowingErrorLabel = New System.Windows.Forms.Label()
        Me.SequenceNotCompleted = New System.Windows.Forms.Label()
        Me.PinForcedClosedLabel = New System.Windows.Forms.Label()
        Me.SequenceNotCompletedLabel = New System.Windows.Forms.Label()
        Me.PinLeftOpenedLabel = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.FatalFollowingErrorsFailedRecoveries = New System.Windows.Forms.Label()
        Me.MotorNavBar = New RALBETO.Framework.Core.NavigationBar()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 5)
        Me.FlowLayoutPanel1.Controls.Add(Me.CloseButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.ClearCountersButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.ReportButton)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 722)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0, 10, 10, 10)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1736, 60)
        Me.FlowLayoutPanel1.TabIndex = 5
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.CloseButton.Location = New System.Drawing.Point(1486, 0)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.CloseButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(250, 60)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'ClearCountersButton
        '
        Me.ClearCountersButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ClearCountersButton.BackColor = System.Drawing.Color.White
        Me.ClearCountersButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ClearCountersButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ClearCountersButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ClearCountersButton.Location = New System.Drawing.Point(1226, 0)
        Me.ClearCountersButton.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ClearCountersButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ClearCountersButton.Name = "ClearCountersButton"
        Me.ClearCountersButton.Size = New System.Drawing.Size(250, 60)
        Me.ClearCountersButton.TabIndex = 4
        Me.ClearCountersButton.Text = "Clear Counters"
        Me.ClearCountersButton.UseVisualStyleBackColor = False
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ReportButton.BackColor = System.Drawing.Color.White
        Me.ReportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ReportButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ReportButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ReportButton.Location = New System.Drawing.Point(966, 0)
        Me.ReportButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ReportButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ReportButton.Name = "ReportButton"
        Me.ReportButton.Size = New System.Drawing.Size(250, 60)
        Me.ReportButton.TabIndex = 5
        Me.ReportButton.Text = "Report"
        Me.ReportButton.UseVisualStyleBackColor = False
        '
        'ControllerTurnedOnLabel
        '
        Me.ControllerTurnedOnLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControllerTurnedOnLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ControllerTurnedOnLabel.Location = New System.Drawing.Point(0, 0)
        Me.ControllerTurnedOnLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.ControllerTurnedOnLabel.Name = "ControllerTurnedOnLabel"
        Me.ControllerTurnedOnLabel.Size = New System.Drawing.Size(555, 100)
        Me.ControllerTurnedOnLabel.TabIndex = 16
        Me.ControllerTurnedOnLabel.Text = "Controller Turned On"
        Me.ControllerTurnedOnLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InjectionCycleOnBarrel3
        '
        Me.InjectionCycleOnBarrel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InjectionCycleOnBarrel3.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InjectionCycleOnBarrel3.Location = New System.Drawing.Point(555, 408)
        Me.InjectionCycleOnBarrel3.Margin = New System.Windows.Forms.Padding(0)
        Me.InjectionCycleOnBarrel3.Name = "InjectionCycleOnBarrel3"
        Me.InjectionCycleOnBarrel3.Size = New System.Drawing.Size(238, 100)
        Me.InjectionCycleOnBarrel3.TabIndex = 23
        Me.InjectionCycleOnBarrel3.Text = "0"
        Me.InjectionCycleOnBarrel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InjectionCycleOnBarrel3Label
        '
        Me.InjectionCycleOnBarrel3Label.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InjectionCycleOnBarrel3Label.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.InjectionCycleOnBarrel3Label.Location = New System.Drawing.Point(0, 408)
        Me.InjectionCycleOnBarrel3Label.Margin = New System.Windows.Forms.Padding(0)
        Me.InjectionCycleOnBarrel3Label.Name = "InjectionCycleOnBarrel3Label"
        Me.InjectionCycleOnBarrel3Label.Size = New System.Drawing.Size(555, 100)
        Me.InjectionCycleOnBarrel3Label.TabIndex = 16
        Me.InjectionCycleOnBarrel3Label.Text = "Injection Cycle On Barrel 3"
        Me.InjectionCycleOnBarrel3Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InjectionCycleOnBarrel2
        '
        Me.InjectionCycleOnBarrel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InjectionCycleOnBarrel2.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InjectionCycleOnBarrel2.Location = New System.Drawing.Point(555, 306)
        Me.InjectionCycleOnBarrel2.Margin = New System.Windows.Forms.Padding(0)
        Me.InjectionCycleOnBarrel2.Name = "InjectionCycleOnBarrel2"
        Me.InjectionCycleOnBarrel2.Size = New System.Drawing.Size(238, 100)
        Me.InjectionCycleOnBarrel2.TabIndex = 23
        Me.InjectionCycleOnBarrel2.Text = "0"
        Me.InjectionCycleOnBarrel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InjectionCycleOnBarrel2Label
        '
        Me.InjectionCycleOnBarrel2Label.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InjectionCycleOnBarrel2Label.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.InjectionCycleOnBarrel2Label.Location = New System.Drawing.Point(0, 306)
        Me.InjectionCycleOnBarrel2Label.Margin = New System.Windows.Forms.Padding(0)
        Me.InjectionCycleOnBarrel2Label.Name = "InjectionCycleOnBarrel2Label"
        Me.InjectionCycleOnBarrel2Label.Size = New System.Drawing.Size(555, 100)
        Me.InjectionCycleOnBarrel2Label.TabIndex = 16
        Me.InjectionCycleOnBarrel2Label.Text = "Injection Cycle On Barrel 2"
        Me.InjectionCycleOnBarrel2Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InjectionCycleOnBarrel1
        '
        Me.InjectionCycleOnBarrel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InjectionCycleOnBarrel1.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InjectionCycleOnBarrel1.Location = New System.Drawing.Point(555, 204)
        Me.InjectionCycleOnBarrel1.Margin = New System.Windows.Forms.Padding(0)
        Me.InjectionCycleOnBarrel1.Name = "InjectionCycleOnBarrel1"
        Me.InjectionCycleOnBarrel1.Size = New System.Drawing.Size(238, 100)
        Me.InjectionCycleOnBarrel1.TabIndex = 23
        Me.InjectionCycleOnBarrel1.Text = "0"
        Me.InjectionCycleOnBarrel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InjectionCycleOnBarrel1Label
        '
        Me.InjectionCycleOnBarrel1Label.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InjectionCycleOnBarrel1Label.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.InjectionCycleOnBarrel1Label.Location = New System.Drawing.Point(0, 204)
        Me.InjectionCycleOnBarrel1Label.Margin = New System.Windows.Forms.Padding(0)
        Me.InjectionCycleOnBarrel1Label.Name = "InjectionCycleOnBarrel1Label"
        Me.InjectionCycleOnBarrel1Label.Size = New System.Drawing.Size(555, 100)
        Me.InjectionCycleOnBarrel1Label.TabIndex = 16
        Me.InjectionCycleOnBarrel1Label.Text = "Injection Cycle On Barrel 1"
        Me.InjectionCycleOnBarrel1Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MoldClamped
        '
        Me.MoldClamped.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MoldClamped.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MoldClamped.Location = New System.Drawing.Point(555, 102)
        Me.MoldClamped.Margin = New System.Windows.Forms.Padding(0)
        Me.MoldClamped.Name = "MoldClamped"
        Me.MoldClamped.Size = New System.Drawing.Size(238, 100)
        Me.MoldClamped.TabIndex = 23
        Me.MoldClamped.Text = "0"
        Me.MoldClamped.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MoldClampedLabel
        '
        Me.MoldClampedLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MoldClampedLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.MoldClampedLabel.Location = New System.Drawing.Point(0, 102)
        Me.MoldClampedLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.MoldClampedLabel.Name = "MoldClampedLabel"
        Me.MoldClampedLabel.Size = New System.Drawing.Size(555, 100)
        Me.MoldClampedLabel.TabIndex = 16
        Me.MoldClampedLabel.Text = "Mold Clamped"
        Me.MoldClampedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ControllerTurnedOn
        '
        Me.ControllerTurnedOn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControllerTurnedOn.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControllerTurnedOn.Location = New System.Drawing.Point(555, 0)
        Me.ControllerTurnedOn.Margin = New System.Windows.Forms.Padding(0)
        Me.ControllerTurnedOn.Name = "ControllerTurnedOn"
        Me.ControllerTurnedOn.Size = New System.Drawing.Size(238, 100)
        Me.ControllerTurnedOn.TabIndex = 22
        Me.ControllerTurnedOn.Text = "0"
        Me.ControllerTurnedOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Panel10, 0, 9)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel4, 0, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel3, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel2, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.InjectionCycleOnBarrel3, 1, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.InjectionCycleOnBarrel2, 1, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.InjectionCycleOnBarrel1, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.InjectionCycleOnBarrel3Label, 0, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.MoldClamped, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.InjectionCycleOnBarrel2Label, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.ControllerTurnedOn, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.InjectionCycleOnBarrel1Label, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.ControllerTurnedOnLabel, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.MoldClampedLabel, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(42, 85)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 12
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(793, 612)
        Me.TableLayoutPanel3.TabIndex = 24
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel3.SetColumnSpan(Me.Panel10, 2)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(0, 508)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(793, 2)
        Me.Panel10.TabIndex = 28
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel3.SetColumnSpan(Me.Panel4, 2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 406)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(793, 2)
        Me.Panel4.TabIndex = 27
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel3.SetColumnSpan(Me.Panel3, 2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 304)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(793, 2)
        Me.Panel3.TabIndex = 26
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel3.SetColumnSpan(Me.Panel2, 2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 202)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(793, 2)
        Me.Panel2.TabIndex = 25
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel3.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 100)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(793, 2)
        Me.Panel1.TabIndex = 24
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.SeparatorPanel, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.MotorNavBar, 3, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1746, 792)
        Me.TableLayoutPanel1.TabIndex = 25
        '
        'SeparatorPanel
        '
        Me.SeparatorPanel.AutoSize = True
        Me.SeparatorPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SeparatorPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.SeparatorPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeparatorPanel.Location = New System.Drawing.Point(843, 15)
        Me.SeparatorPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SeparatorPanel.Name = "SeparatorPanel"
        Me.TableLayoutPanel1.SetRowSpan(Me.SeparatorPanel, 2)
        Me.SeparatorPanel.Size = New System.Drawing.Size(2, 682)
        Me.SeparatorPanel.TabIndex = 25
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel11, 0, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel5, 0, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel6, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.FatalFollowingErrorsFailedRecoveriesLabel, 0, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel7, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel8, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.FatalFollowingErrorsRecovered, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.FatalFollowingError, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.PinForcedClosed, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.FatalFollowingErrorsRecoveredLabel, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.PinLeftOpened, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.FatalFollowingErrorLabel, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.SequenceNotCompleted, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PinForcedClosedLabel, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.SequenceNotCompletedLabel, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PinLeftOpenedLabel, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel9, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.FatalFollowingErrorsFailedRecoveries, 1, 10)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(853, 85)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 12
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(850, 612)
        Me.TableLayoutPanel2.TabIndex = 26
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel11, 2)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(0, 610)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(850, 2)
        Me.Panel11.TabIndex = 31
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel5, 2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 508)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(850, 2)
        Me.Panel5.TabIndex = 30
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel6, 2)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 406)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(850, 2)
        Me.Panel6.TabIndex = 27
        '
        'FatalFollowingErrorsFailedRecoveriesLabel
        '
        Me.FatalFollowingErrorsFailedRecoveriesLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FatalFollowingErrorsFailedRecoveriesLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FatalFollowingErrorsFailedRecoveriesLabel.Location = New System.Drawing.Point(0, 510)
        Me.FatalFollowingErrorsFailedRecoveriesLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.FatalFollowingErrorsFailedRecoveriesLabel.Name = "FatalFollowingErrorsFailedRecoveriesLabel"
        Me.FatalFollowingErrorsFailedRecoveriesLabel.Size = New System.Drawing.Size(595, 100)
        Me.FatalFollowingErrorsFailedRecoveriesLabel.TabIndex = 28
        Me.FatalFollowingErrorsFailedRecoveriesLabel.Text = "Fatal Following Errors Failed Recoveries"
        Me.FatalFollowingErrorsFailedRecoveriesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel7, 2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 304)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(850, 2)
        Me.Panel7.TabIndex = 26
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel8, 2)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(0, 202)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(850, 2)
        Me.Panel8.TabIndex = 25
        '
        'FatalFollowingErrorsRecovered
        '
        Me.FatalFollowingErrorsRecovered.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FatalFollowingErrorsRecovered.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FatalFollowingErrorsRecovered.Location = New System.Drawing.Point(595, 408)
        Me.FatalFollowingErrorsRecovered.Margin = New System.Windows.Forms.Padding(0)
        Me.FatalFollowingErrorsRecovered.Name = "FatalFollowingErrorsRecovered"
        Me.FatalFollowingErrorsRecovered.Size = New System.Drawing.Size(255, 100)
        Me.FatalFollowingErrorsRecovered.TabIndex = 23
        Me.FatalFollowingErrorsRecovered.Text = "0"
        Me.FatalFollowingErrorsRecovered.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FatalFollowingError
        '
        Me.FatalFollowingError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FatalFollowingError.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FatalFollowingError.Location = New System.Drawing.Point(595, 306)
        Me.FatalFollowingError.Margin = New System.Windows.Forms.Padding(0)
        Me.FatalFollowingError.Name = "FatalFollowingError"
        Me.FatalFollowingError.Size = New System.Drawing.Size(255, 100)
        Me.FatalFollowingError.TabIndex = 23
        Me.FatalFollowingError.Text = "0"
        Me.FatalFollowingError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PinForcedClosed
        '
        Me.PinForcedClosed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PinForcedClosed.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PinForcedClosed.Location = New System.Drawing.Point(595, 204)
        Me.PinForcedClosed.Margin = New System.Windows.Forms.Padding(0)
        Me.PinForcedClosed.Name = "PinForcedClosed"
        Me.PinForcedClosed.Size = New System.Drawing.Size(255, 100)
        Me.PinForcedClosed.TabIndex = 23
        Me.PinForcedClosed.Text = "0"
        Me.PinForcedClosed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FatalFollowingErrorsRecoveredLabel
        '
        Me.FatalFollowingErrorsRecoveredLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FatalFollowingErrorsRecoveredLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FatalFollowingErrorsRecoveredLabel.Location = New System.Drawing.Point(0, 408)
        Me.FatalFollowingErrorsRecoveredLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.FatalFollowingErrorsRecoveredLabel.Name = "FatalFollowingErrorsRecoveredLabel"
        Me.FatalFollowingErrorsRecoveredLabel.Size = New System.Drawing.Size(595, 100)
        Me.FatalFollowingErrorsRecoveredLabel.TabIndex = 16
        Me.FatalFollowingErrorsRecoveredLabel.Text = "Fatal Following Errors Recovered"
        Me.FatalFollowingErrorsRecoveredLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PinLeftOpened
        '
        Me.PinLeftOpened.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PinLeftOpened.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PinLeftOpened.Location = New System.Drawing.Point(595, 102)
        Me.PinLeftOpened.Margin = New System.Windows.Forms.Padding(0)
        Me.PinLeftOpened.Name = "PinLeftOpened"
        Me.PinLeftOpened.Size = New System.Drawing.Size(255, 100)
        Me.PinLeftOpened.TabIndex = 23
        Me.PinLeftOpened.Text = "0"
        Me.PinLeftOpened.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FatalFollowingErrorLabel
        '
        Me.FatalFollowingErrorLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FatalFollowingErrorLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FatalFollowingErrorLabel.Location = New System.Drawing.Point(0, 306)
        Me.FatalFollowingErrorLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.FatalFollowingErrorLabel.Name = "FatalFollowingErrorLabel"
        Me.FatalFollowingErrorLabel.Size = New System.Drawing.Size(595, 100)
        Me.FatalFollowingErrorLabel.TabIndex = 16
        Me.FatalFollowingErrorLabel.Text = "Fatal Following Error"
        Me.FatalFollowingErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SequenceNotCompleted
        '
        Me.SequenceNotCompleted.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SequenceNotCompleted.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SequenceNotCompleted.Location = New System.Drawing.Point(595, 0)
        Me.SequenceNotCompleted.Margin = New System.Windows.Forms.Padding(0)
        Me.SequenceNotCompleted.Name = "SequenceNotCompleted"
        Me.SequenceNotCompleted.Size = New System.Drawing.Size(255, 100)
        Me.SequenceNotCompleted.TabIndex = 22
        Me.SequenceNotCompleted.Text = "0"
        Me.SequenceNotCompleted.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PinForcedClosedLabel
        '
        Me.PinForcedClosedLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PinForcedClosedLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.PinForcedClosedLabel.Location = New System.Drawing.Point(0, 204)
        Me.PinForcedClosedLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.PinForcedClosedLabel.Name = "PinForcedClosedLabel"
        Me.PinForcedClosedLabel.Size = New System.Drawing.Size(595, 100)
        Me.PinForcedClosedLabel.TabIndex = 16
        Me.PinForcedClosedLabel.Text = "Pin Forced Closed at End of Sequence"
        Me.PinForcedClosedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SequenceNotCompletedLabel
        '
        Me.SequenceNotCompletedLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SequenceNotCompletedLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.SequenceNotCompletedLabel.Location = New System.Drawing.Point(0, 0)
        Me.SequenceNotCompletedLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.SequenceNotCompletedLabel.Name = "SequenceNotCompletedLabel"
        Me.SequenceNotCompletedLabel.Size = New System.Drawing.Size(595, 100)
        Me.SequenceNotCompletedLabel.TabIndex = 16
        Me.SequenceNotCompletedLabel.Text = "Sequence Not Completed"
        Me.SequenceNotCompletedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PinLeftOpenedLabel
        '
        Me.PinLeftOpenedLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PinLeftOpenedLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.PinLeftOpenedLabel.Location = New System.Drawing.Point(0, 102)
        Me.PinLeftOpenedLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.PinLeftOpenedLabel.Name = "PinLeftOpenedLabel"
        Me.PinLeftOpenedLabel.Size = New System.Drawing.Size(595, 100)
        Me.PinLeftOpenedLabel.TabIndex = 16
        Me.PinLeftOpenedLabel.Text = "Pin Left Opened at End of Sequence"
        Me.PinLeftOpenedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel9, 2)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(0, 100)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(850, 2)
        Me.Panel9.TabIndex = 24
        '
        'FatalFollowingErrorsFailedRecoveries
        '
        Me.FatalFollowingErrorsFailedRecoveries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FatalFollowingErrorsFailedRecoveries.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FatalFollowingErrorsFailedRecoveries.Location = New System.Drawing.Point(595, 510)
        Me.FatalFollowingErrorsFailedRecoveries.Margin = New System.Windows.Forms.Padding(0)
        Me.FatalFollowingErrorsFailedRecoveries.Name = "FatalFollowingErrorsFailedRecoveries"
        Me.FatalFollowingErrorsFailedRecoveries.Size = New System.Drawing.Size(255, 100)
        Me.FatalFollowingErrorsFailedRecoveries.TabIndex = 29
        Me.FatalFollowingErrorsFailedRecoveries.Text = "0"
        Me.FatalFollowingErrorsFailedRecoveries.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MotorNavBar
        '
        Me.MotorNavBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MotorNavBar.Location = New System.Drawing.Point(855, 15)
        Me.MotorNavBar.Margin = New System.Windows.Forms.Padding(10, 0, 20, 10)
        Me.MotorNavBar.Name = "MotorNavBar"
        Me.MotorNavBar.Options = New Object(-1) {}
        Me.MotorNavBar.Selection = Nothing
        Me.MotorNavBar.SelectionIndex = -1
        Me.MotorNavBar.Size = New System.Drawing.Size(828, 60)
        Me.MotorNavBar.TabIndex = 27
        '
        'ErrorViewerCycleCounters
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ErrorViewerCycleCounters"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Size = New System.Drawing.Size(1754, 800)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents CloseButton As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents ClearCountersButton As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents ReportButton As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents ControllerTurnedOnLabel As Label
    Friend WithEvents InjectionCycleOnBarrel3Label As Label
    Friend WithEvents InjectionCycleOnBarrel2Label As Label
    Friend WithEvents InjectionCycleOnBarrel1Label As Label
    Friend WithEvents MoldClampedLabel As Label
    Friend WithEvents InjectionCycleOnBarrel3 As Label
    Friend WithEvents InjectionCycleOnBarrel2 As Label
    Friend WithEvents InjectionCycleOnBarrel1 As Label
    Friend WithEvents MoldClamped As Label
    Friend WithEvents ControllerTurnedOn As Label
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents SeparatorPanel As Panel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Panel8 As Panel
    Friend WithEvents FatalFollowingErrorsRecovered As Label
    Friend WithEvents FatalFollowingError As Label
    Friend WithEvents PinForcedClosed As Label
    Friend WithEvents FatalFollowingErrorsRecoveredLabel As Label
    Friend WithEvents PinLeftOpened As Label
    Friend WithEvents FatalFollowingErrorLabel As Label
    Friend WithEvents SequenceNotCompleted As Label
    Friend WithEvents PinForcedClosedLabel As Label
    Friend WithEvents SequenceNotCompletedLabel As Label
    Friend WithEvents PinLeftOpenedLabel As Label
    Friend WithEvents Panel9 As Panel
    Friend WithEvents MotorNavBar As NavigationBar
    Friend WithEvents Panel5 As Panel
    Friend WithEvents FatalFollowingErrorsFailedRecoveriesLabel As Label
    Friend WithEvents FatalFollowingErrorsFailedRecoveries As Label
    Friend WithEvents Panel11 As Panel
    Friend WithEvents Panel10 As Panel
End Class
