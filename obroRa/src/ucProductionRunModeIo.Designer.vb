<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProductionRunModeIo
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
        Me.lblHdrSignalName = New System.Windows.Forms.Label()
        Me.lblHdrValue = New System.Windows.Forms.Label()
        Me.picGatesOpenedValue = New obroRa.ucProductionRunModeIo.OvalShape()
        Me.lineBorder = New obroRa.ucProductionRunModeIo.LineShape()
        Me.lblGatesClosed = New System.Windows.Forms.Label()
        Me.lblGatesOpenedValue = New System.Windows.Forms.Label()
        Me.tlpHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpContent = New System.Windows.Forms.TableLayoutPanel()
        Me.lblScrewPosition = New System.Windows.Forms.Label()
        Me.pltGatesOpened = New RALBETO.Framework.Plotting.WaveformGraph()
        Me.WaveformPlot7 = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.XAxis8 = New RALBETO.Framework.Plotting.XAxis()
        Me.YAxis8 = New RALBETO.Framework.Plotting.YAxis()
        Me.lblScrewPositionLabel = New System.Windows.Forms.Label()
        Me.cboxScrewPosition = New RALBETO.Framework.Core.UI.CheckBox()
        CType(Me.picGatesOpenedValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpHeader.SuspendLayout()
        Me.tlpContent.SuspendLayout()
        CType(Me.pltGatesOpened, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WaveformPlot7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XAxis8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YAxis8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHdrSignalName
        '
        Me.lblHdrSignalName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblHdrSignalName.AutoSize = True
        Me.lblHdrSignalName.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHdrSignalName.Location = New System.Drawing.Point(0, 1)
        Me.lblHdrSignalName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHdrSignalName.Name = "lblHdrSignalName"
        Me.lblHdrSignalName.Size = New System.Drawing.Size(174, 38)
        Me.lblHdrSignalName.TabIndex = 14
        Me.lblHdrSignalName.Text = "Signal Name"
        '
        'lblHdrValue
        '
        Me.lblHdrValue.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblHdrValue.AutoSize = True
        Me.lblHdrValue.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHdrValue.Location = New System.Drawing.Point(836, 1)
        Me.lblHdrValue.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHdrValue.Name = "lblHdrValue"
        Me.lblHdrValue.Size = New System.Drawing.Size(85, 38)
        Me.lblHdrValue.TabIndex = 14
        Me.lblHdrValue.Text = "Value"
        '
        'picGatesOpenedValue
        '
        Me.picGatesOpenedValue.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picGatesOpenedValue.ErrorImage = Nothing
        Me.picGatesOpenedValue.InitialImage = Nothing
        Me.picGatesOpenedValue.Location = New System.Drawing.Point(661, 17)
        Me.picGatesOpenedValue.Margin = New System.Windows.Forms.Padding(0)
        Me.picGatesOpenedValue.Name = "picGatesOpenedValue"
        Me.picGatesOpenedValue.Size = New System.Drawing.Size(45, 45)
        Me.picGatesOpenedValue.TabIndex = 66
        Me.picGatesOpenedValue.TabStop = False
        '
        'lineBorder
        '
        Me.lineBorder.BackColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.lineBorder.Location = New System.Drawing.Point(0, 39)
        Me.lineBorder.Name = "lineBorder"
        Me.lineBorder.Size = New System.Drawing.Size(1878, 1)
        Me.lineBorder.TabIndex = 68
        '
        'lblGatesClosed
        '
        Me.lblGatesClosed.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblGatesClosed.AutoSize = True
        Me.lblGatesClosed.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblGatesClosed.Location = New System.Drawing.Point(4, 23)
        Me.lblGatesClosed.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblGatesClosed.Name = "lblGatesClosed"
        Me.lblGatesClosed.Size = New System.Drawing.Size(102, 32)
        Me.lblGatesClosed.TabIndex = 14
        Me.lblGatesClosed.Text = "boolean"
        '
        'lblGatesOpenedValue
        '
        Me.lblGatesOpenedValue.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblGatesOpenedValue.AutoSize = True
        Me.lblGatesOpenedValue.Font = New System.Drawing.Font("Source Sans Pro", 28.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblGatesOpenedValue.Location = New System.Drawing.Point(839, 21)
        Me.lblGatesOpenedValue.Margin = New System.Windows.Forms.Padding(0)
        Me.lblGatesOpenedValue.Name = "lblGatesOpenedValue"
        Me.lblGatesOpenedValue.Size = New System.Drawing.Size(78, 36)
        Me.lblGatesOpenedValue.TabIndex = 14
        Me.lblGatesOpenedValue.Text = "Value"
        '
        'tlpHeader
        '
        Me.tlpHeader.ColumnCount = 7
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 644.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 62.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 9.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 616.0!))
        Me.tlpHeader.Controls.Add(Me.lblHdrSignalName, 0, 0)
        Me.tlpHeader.Controls.Add(Me.lblHdrValue, 4, 0)
        Me.tlpHeader.Location = New System.Drawing.Point(21, -1)
        Me.tlpHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpHeader.Name = "tlpHeader"
        Me.tlpHeader.RowCount = 1
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.Size = New System.Drawing.Size(1660, 41)
        Me.tlpHeader.TabIndex = 69
        '
        'tlpContent
        '
        Me.tlpContent.ColumnCount = 7
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 645.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 617.0!))
        Me.tlpContent.Controls.Add(Me.lblScrewPosition, 0, 1)
        Me.tlpContent.Controls.Add(Me.lblGatesClosed, 0, 0)
        Me.tlpContent.Controls.Add(Me.picGatesOpenedValue, 2, 0)
        Me.tlpContent.Controls.Add(Me.lblGatesOpenedValue, 4, 0)
        Me.tlpContent.Controls.Add(Me.pltGatesOpened, 6, 0)
        Me.tlpContent.Controls.Add(Me.lblScrewPositionLabel, 6, 1)
        Me.tlpContent.Controls.Add(Me.cboxScrewPosition, 4, 1)
        Me.tlpContent.Location = New System.Drawing.Point(21, 43)
        Me.tlpContent.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpContent.Name = "tlpContent"
        Me.tlpContent.RowCount = 2
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 79.0!))
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.tlpContent.Size = New System.Drawing.Size(1660, 161)
        Me.tlpContent.TabIndex = 70
        '
        'lblScrewPosition
        '
        Me.lblScrewPosition.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblScrewPosition.AutoSize = True
        Me.lblScrewPosition.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblScrewPosition.Location = New System.Drawing.Point(4, 104)
        Me.lblScrewPosition.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblScrewPosition.Name = "lblScrewPosition"
        Me.lblScrewPosition.Size = New System.Drawing.Size(160, 32)
        Me.lblScrewPosition.TabIndex = 67
        Me.lblScrewPosition.Text = "screwPosition"
        '
        'pltGatesOpened
        '
        Me.pltGatesOpened.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pltGatesOpened.CaptionFont = New System.Drawing.Font("Source Sans Pro", 12.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pltGatesOpened.InspectorColor = System.Drawing.Color.White
        Me.pltGatesOpened.Location = New System.Drawing.Point(1049, 3)
        Me.pltGatesOpened.Margin = New System.Windows.Forms.Padding(0)
        Me.pltGatesOpened.Name = "pltGatesOpened"
        Me.pltGatesOpened.Plots.Add(Me.WaveformPlot7)
        Me.pltGatesOpened.Size = New System.Drawing.Size(605, 73)
        Me.pltGatesOpened.TabIndex = 55
        Me.pltGatesOpened.XAxes.Add(Me.XAxis8)
        Me.pltGatesOpened.YAxes.Add(Me.YAxis8)
        '
        'WaveformPlot7
        '
        Me.WaveformPlot7.FillMode = RALBETO.Framework.Plotting.PlotFillMode.PolygonLeftToRight
        Me.WaveformPlot7.FillToBaseColor = System.Drawing.Color.Green
        Me.WaveformPlot7.LineColor = System.Drawing.Color.LightGray
        Me.WaveformPlot7.XAxis = Me.XAxis8
        Me.WaveformPlot7.YAxis = Me.YAxis8
        '
        'XAxis8
        '
        Me.XAxis8.CaptionFont = New System.Drawing.Font("Source Sans Pro", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XAxis8.Mode = RALBETO.Framework.Plotting.AxisMode.InspectMagnify
        Me.XAxis8.StripChartCount = 100
        Me.XAxis8.Visible = False
        '
        'YAxis8
        '
        Me.YAxis8.CaptionBackColor = System.Drawing.Color.Empty
        Me.YAxis8.CaptionFont = New System.Drawing.Font("Source Sans Pro", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YAxis8.CaptionForeColor = System.Drawing.Color.Empty
        Me.YAxis8.Mode = RALBETO.Framework.Plotting.AxisMode.User
        Me.YAxis8.Visible = False
        '
        'lblScrewPositionLabel
        '
        Me.lblScrewPositionLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblScrewPositionLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblScrewPositionLabel.Font = New System.Drawing.Font("Source Sans Pro", 42.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblScrewPositionLabel.Location = New System.Drawing.Point(1049, 84)
        Me.lblScrewPositionLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblScrewPositionLabel.Name = "lblScrewPositionLabel"
        Me.lblScrewPositionLabel.Size = New System.Drawing.Size(605, 73)
        Me.lblScrewPositionLabel.TabIndex = 68
        Me.lblScrewPositionLabel.Text = "Value"
        Me.lblScrewPositionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboxScrewPosition
        '
        Me.cboxScrewPosition.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboxScrewPosition.AutoSize = True
        Me.cboxScrewPosition.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboxScrewPosition.FlatAppearance.BorderSize = 0
        Me.cboxScrewPosition.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboxScrewPosition.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.cboxScrewPosition.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboxScrewPosition.Location = New System.Drawing.Point(760, 92)
        Me.cboxScrewPosition.Margin = New System.Windows.Forms.Padding(4)
        Me.cboxScrewPosition.Name = "cboxScrewPosition"
        Me.cboxScrewPosition.Size = New System.Drawing.Size(236, 56)
        Me.cboxScrewPosition.TabIndex = 69
        Me.cboxScrewPosition.Text = "Calibrated value"
        Me.cboxScrewPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboxScrewPosition.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cboxScrewPosition.UseVisualStyleBackColor = False
        '
        'ucProductionRunModeIo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lineBorder)
        Me.Controls.Add(Me.tlpContent)
        Me.Controls.Add(Me.tlpHeader)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucProductionRunModeIo"
        Me.Size = New System.Drawing.Size(1700, 950)
        CType(Me.picGatesOpenedValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpHeader.ResumeLayout(False)
        Me.tlpHeader.PerformLayout()
        Me.tlpContent.ResumeLayout(False)
        Me.tlpContent.PerformLayout()
        CType(Me.pltGatesOpened, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WaveformPlot7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XAxis8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YAxis8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblHdrSignalName As System.Windows.Forms.Label
    Private WithEvents lblHdrValue As System.Windows.Forms.Label
    Private WithEvents lineBorder As LineShape
    Private WithEvents lblGatesClosed As System.Windows.Forms.Label
    Private WithEvents lblGatesOpenedValue As System.Windows.Forms.Label
    Private WithEvents picGatesOpenedValue As OvalShape
    Private WithEvents pltGatesOpened As RALBETO.Framework.Plotting.WaveformGraph
    Private WithEvents WaveformPlot7 As RALBETO.Framework.Plotting.WaveformPlot
    Private WithEvents XAxis8 As RALBETO.Framework.Plotting.XAxis
    Private WithEvents YAxis8 As RALBETO.Framework.Plotting.YAxis
    Private WithEvents tlpContent As System.Windows.Forms.TableLayoutPanel
    Private WithEvents tlpHeader As System.Windows.Forms.TableLayoutPanel
    Private WithEvents lblScrewPosition As System.Windows.Forms.Label
    Private WithEvents lblScrewPositionLabel As System.Windows.Forms.Label
    Private WithEvents cboxScrewPosition As RALBETO.Framework.Core.UI.CheckBox

End Class
