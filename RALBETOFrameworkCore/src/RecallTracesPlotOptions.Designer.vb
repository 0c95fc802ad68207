<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecallTracesPlotOptions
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
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.ReportHeader = New System.Windows.Forms.TableLayoutPanel()
		Me.ReportFormatLabel = New System.Windows.Forms.Label()
		Me.ReportSeparator = New System.Windows.Forms.Panel()
		Me.NumberOfImagesPerRowLabel = New System.Windows.Forms.Label()
		Me.ScaleTimeLabel = New System.Windows.Forms.Label()
		Me.ScaleVelocityLabel = New System.Windows.Forms.Label()
		Me.ScalePositionLabel = New System.Windows.Forms.Label()
		Me.ScaleFollowingErrorLabel = New System.Windows.Forms.Label()
		Me.ScaleScrewPositionLabel = New System.Windows.Forms.Label()
		Me.ScalePressureLabel = New System.Windows.Forms.Label()
		Me.ScaleCurrentLabel = New System.Windows.Forms.Label()
		Me.DisplayHeader = New System.Windows.Forms.TableLayoutPanel()
		Me.DisplayGroup = New System.Windows.Forms.Label()
		Me.ScaleHeader = New System.Windows.Forms.TableLayoutPanel()
		Me.ScaleGroup = New System.Windows.Forms.Label()
		Me.AutoScale = New RALBETO.Framework.Core.UI.CheckBox()
		Me.MinimumLabel = New System.Windows.Forms.Label()
		Me.MaximumLabel = New System.Windows.Forms.Label()
		Me.ScaleTimeMinimum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScaleTimeMaximum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScaleVelocityMinimum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScalePositionCustomMinimum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScaleFollowingErrorMinimum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScaleScrewPositionMinimum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScalePressureMinimum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScaleCurrentMinimum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScaleVelocityMaximum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScalePositionCustomMaximum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScaleFollowingErrorMaximum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScaleScrewPositionMaximum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScalePressureMaximum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.ScaleCurrentMaximum = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.CancelButton = New RALBETO.Framework.Core.UI.ActionButton()
		Me.DoneButton = New RALBETO.Framework.Core.UI.ActionButton()
		Me.ScaleReportFormatNumberOfImagesPerRow = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
		Me.DisplayShowPlotGrid = New RALBETO.Framework.Core.UI.CheckBox()
		Me.DisplayYAxes = New RALBETO.Framework.Core.UI.CheckBox()
		Me.DisplayXAxes = New RALBETO.Framework.Core.UI.CheckBox()
		Me.DisplayOptionalAi = New RALBETO.Framework.Core.UI.CheckBox()
		Me.LanguageButton = New RALBETO.Framework.Core.UI.ActionButton()
		Me.DisplayVelocity = New RALBETO.Framework.Core.UI.CheckBox()
		Me.DisplayPosition = New RALBETO.Framework.Core.UI.CheckBox()
		Me.DisplayFollowingError = New RALBETO.Framework.Core.UI.CheckBox()
		Me.DisplayScrewPosition = New RALBETO.Framework.Core.UI.CheckBox()
		Me.DisplayPressure = New RALBETO.Framework.Core.UI.CheckBox()
		Me.DisplayCurrent = New RALBETO.Framework.Core.UI.CheckBox()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.ReportHeader.SuspendLayout()
		Me.DisplayHeader.SuspendLayout()
		Me.ScaleHeader.SuspendLayout()
		Me.SuspendLayout()
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.TableLayoutPanel1.ColumnCount = 6
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.ReportHeader, 2, 10)
		Me.TableLayoutPanel1.Controls.Add(Me.NumberOfImagesPerRowLabel, 2, 11)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleTimeLabel, 2, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleVelocityLabel, 2, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.ScalePositionLabel, 2, 4)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleFollowingErrorLabel, 2, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleScrewPositionLabel, 2, 6)
		Me.TableLayoutPanel1.Controls.Add(Me.ScalePressureLabel, 2, 7)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleCurrentLabel, 2, 8)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayHeader, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleHeader, 2, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.AutoScale, 2, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.MinimumLabel, 4, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.MaximumLabel, 5, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleTimeMinimum, 4, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleTimeMaximum, 5, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleVelocityMinimum, 4, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.ScalePositionCustomMinimum, 4, 4)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleFollowingErrorMinimum, 4, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleScrewPositionMinimum, 4, 6)
		Me.TableLayoutPanel1.Controls.Add(Me.ScalePressureMinimum, 4, 7)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleCurrentMinimum, 4, 8)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleVelocityMaximum, 5, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.ScalePositionCustomMaximum, 5, 4)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleFollowingErrorMaximum, 5, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleScrewPositionMaximum, 5, 6)
		Me.TableLayoutPanel1.Controls.Add(Me.ScalePressureMaximum, 5, 7)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleCurrentMaximum, 5, 8)
		Me.TableLayoutPanel1.Controls.Add(Me.CancelButton, 4, 13)
		Me.TableLayoutPanel1.Controls.Add(Me.DoneButton, 5, 13)
		Me.TableLayoutPanel1.Controls.Add(Me.ScaleReportFormatNumberOfImagesPerRow, 4, 11)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayShowPlotGrid, 0, 10)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayYAxes, 0, 9)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayXAxes, 0, 8)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayOptionalAi, 0, 7)
		Me.TableLayoutPanel1.Controls.Add(Me.LanguageButton, 0, 13)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayVelocity, 0, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayPosition, 0, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayFollowingError, 0, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayScrewPosition, 0, 4)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayPressure, 0, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.DisplayCurrent, 0, 6)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 14
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.142859!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(1537, 972)
		Me.TableLayoutPanel1.TabIndex = 0
		'
		'ReportHeader
		'
		Me.ReportHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.ReportHeader.ColumnCount = 1
		Me.TableLayoutPanel1.SetColumnSpan(Me.ReportHeader, 4)
		Me.ReportHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.ReportHeader.Controls.Add(Me.ReportFormatLabel, 0, 0)
		Me.ReportHeader.Controls.Add(Me.ReportSeparator, 0, 1)
		Me.ReportHeader.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ReportHeader.Location = New System.Drawing.Point(515, 693)
		Me.ReportHeader.Name = "ReportHeader"
		Me.ReportHeader.RowCount = 2
		Me.ReportHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.ReportHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.ReportHeader.Size = New System.Drawing.Size(1019, 63)
		Me.ReportHeader.TabIndex = 76
		'
		'ReportFormatLabel
		'
		Me.ReportFormatLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.ReportFormatLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ReportFormatLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ReportFormatLabel.Location = New System.Drawing.Point(3, 3)
		Me.ReportFormatLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.ReportFormatLabel.Name = "ReportFormatLabel"
		Me.ReportFormatLabel.Size = New System.Drawing.Size(1013, 49)
		Me.ReportFormatLabel.TabIndex = 53
		Me.ReportFormatLabel.Text = "Report Format"
		Me.ReportFormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ReportSeparator
		'
		Me.ReportSeparator.BackColor = System.Drawing.Color.LightGray
		Me.ReportSeparator.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ReportSeparator.Location = New System.Drawing.Point(3, 58)
		Me.ReportSeparator.Name = "ReportSeparator"
		Me.ReportSeparator.Size = New System.Drawing.Size(1013, 2)
		Me.ReportSeparator.TabIndex = 54
		'
		'NumberOfImagesPerRowLabel
		'
		Me.NumberOfImagesPerRowLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.TableLayoutPanel1.SetColumnSpan(Me.NumberOfImagesPerRowLabel, 2)
		Me.NumberOfImagesPerRowLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.NumberOfImagesPerRowLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.NumberOfImagesPerRowLabel.Location = New System.Drawing.Point(515, 762)
		Me.NumberOfImagesPerRowLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.NumberOfImagesPerRowLabel.Name = "NumberOfImagesPerRowLabel"
		Me.NumberOfImagesPerRowLabel.Size = New System.Drawing.Size(506, 63)
		Me.NumberOfImagesPerRowLabel.TabIndex = 52
		Me.NumberOfImagesPerRowLabel.Text = "Number of Images Per Row"
		Me.NumberOfImagesPerRowLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ScaleTimeLabel
		'
		Me.ScaleTimeLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.TableLayoutPanel1.SetColumnSpan(Me.ScaleTimeLabel, 2)
		Me.ScaleTimeLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleTimeLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleTimeLabel.Location = New System.Drawing.Point(515, 141)
		Me.ScaleTimeLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.ScaleTimeLabel.Name = "ScaleTimeLabel"
		Me.ScaleTimeLabel.Size = New System.Drawing.Size(506, 63)
		Me.ScaleTimeLabel.TabIndex = 74
		Me.ScaleTimeLabel.Text = "Time"
		Me.ScaleTimeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ScaleVelocityLabel
		'
		Me.ScaleVelocityLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.TableLayoutPanel1.SetColumnSpan(Me.ScaleVelocityLabel, 2)
		Me.ScaleVelocityLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleVelocityLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleVelocityLabel.Location = New System.Drawing.Point(515, 210)
		Me.ScaleVelocityLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.ScaleVelocityLabel.Name = "ScaleVelocityLabel"
		Me.ScaleVelocityLabel.Size = New System.Drawing.Size(506, 63)
		Me.ScaleVelocityLabel.TabIndex = 73
		Me.ScaleVelocityLabel.Text = "Velocity"
		Me.ScaleVelocityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ScalePositionLabel
		'
		Me.ScalePositionLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.TableLayoutPanel1.SetColumnSpan(Me.ScalePositionLabel, 2)
		Me.ScalePositionLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScalePositionLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScalePositionLabel.Location = New System.Drawing.Point(515, 279)
		Me.ScalePositionLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.ScalePositionLabel.Name = "ScalePositionLabel"
		Me.ScalePositionLabel.Size = New System.Drawing.Size(506, 63)
		Me.ScalePositionLabel.TabIndex = 72
		Me.ScalePositionLabel.Text = "Position"
		Me.ScalePositionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ScaleFollowingErrorLabel
		'
		Me.ScaleFollowingErrorLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.TableLayoutPanel1.SetColumnSpan(Me.ScaleFollowingErrorLabel, 2)
		Me.ScaleFollowingErrorLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleFollowingErrorLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleFollowingErrorLabel.Location = New System.Drawing.Point(515, 348)
		Me.ScaleFollowingErrorLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.ScaleFollowingErrorLabel.Name = "ScaleFollowingErrorLabel"
		Me.ScaleFollowingErrorLabel.Size = New System.Drawing.Size(506, 63)
		Me.ScaleFollowingErrorLabel.TabIndex = 71
		Me.ScaleFollowingErrorLabel.Text = "Following Error"
		Me.ScaleFollowingErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ScaleScrewPositionLabel
		'
		Me.ScaleScrewPositionLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.TableLayoutPanel1.SetColumnSpan(Me.ScaleScrewPositionLabel, 2)
		Me.ScaleScrewPositionLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleScrewPositionLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleScrewPositionLabel.Location = New System.Drawing.Point(515, 417)
		Me.ScaleScrewPositionLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.ScaleScrewPositionLabel.Name = "ScaleScrewPositionLabel"
		Me.ScaleScrewPositionLabel.Size = New System.Drawing.Size(506, 63)
		Me.ScaleScrewPositionLabel.TabIndex = 70
		Me.ScaleScrewPositionLabel.Text = "Screw Position"
		Me.ScaleScrewPositionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ScalePressureLabel
		'
		Me.ScalePressureLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.TableLayoutPanel1.SetColumnSpan(Me.ScalePressureLabel, 2)
		Me.ScalePressureLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScalePressureLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScalePressureLabel.Location = New System.Drawing.Point(515, 486)
		Me.ScalePressureLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.ScalePressureLabel.Name = "ScalePressureLabel"
		Me.ScalePressureLabel.Size = New System.Drawing.Size(506, 63)
		Me.ScalePressureLabel.TabIndex = 69
		Me.ScalePressureLabel.Text = "Pressure"
		Me.ScalePressureLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ScaleCurrentLabel
		'
		Me.ScaleCurrentLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.TableLayoutPanel1.SetColumnSpan(Me.ScaleCurrentLabel, 2)
		Me.ScaleCurrentLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleCurrentLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleCurrentLabel.Location = New System.Drawing.Point(515, 555)
		Me.ScaleCurrentLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.ScaleCurrentLabel.Name = "ScaleCurrentLabel"
		Me.ScaleCurrentLabel.Size = New System.Drawing.Size(506, 63)
		Me.ScaleCurrentLabel.TabIndex = 75
		Me.ScaleCurrentLabel.Text = "Current"
		Me.ScaleCurrentLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'DisplayHeader
		'
		Me.DisplayHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.DisplayHeader.ColumnCount = 1
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayHeader, 2)
		Me.DisplayHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.DisplayHeader.Controls.Add(Me.DisplayGroup, 0, 0)
		Me.DisplayHeader.Dock = System.Windows.Forms.DockStyle.Fill
		Me.DisplayHeader.Location = New System.Drawing.Point(3, 3)
		Me.DisplayHeader.Name = "DisplayHeader"
		Me.DisplayHeader.RowCount = 2
		Me.DisplayHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.DisplayHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.DisplayHeader.Size = New System.Drawing.Size(506, 63)
		Me.DisplayHeader.TabIndex = 89
		'
		'DisplayGroup
		'
		Me.DisplayGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.DisplayGroup.Dock = System.Windows.Forms.DockStyle.Fill
		Me.DisplayGroup.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayGroup.Location = New System.Drawing.Point(3, 3)
		Me.DisplayGroup.Margin = New System.Windows.Forms.Padding(3)
		Me.DisplayGroup.Name = "DisplayGroup"
		Me.DisplayGroup.Size = New System.Drawing.Size(500, 57)
		Me.DisplayGroup.TabIndex = 53
		Me.DisplayGroup.Text = "Display"
		Me.DisplayGroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ScaleHeader
		'
		Me.ScaleHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.ScaleHeader.ColumnCount = 1
		Me.TableLayoutPanel1.SetColumnSpan(Me.ScaleHeader, 4)
		Me.ScaleHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.ScaleHeader.Controls.Add(Me.ScaleGroup, 0, 0)
		Me.ScaleHeader.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleHeader.Location = New System.Drawing.Point(515, 3)
		Me.ScaleHeader.Name = "ScaleHeader"
		Me.ScaleHeader.RowCount = 2
		Me.ScaleHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.ScaleHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.ScaleHeader.Size = New System.Drawing.Size(1019, 63)
		Me.ScaleHeader.TabIndex = 90
		'
		'ScaleGroup
		'
		Me.ScaleGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.ScaleGroup.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleGroup.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleGroup.Location = New System.Drawing.Point(3, 3)
		Me.ScaleGroup.Margin = New System.Windows.Forms.Padding(3)
		Me.ScaleGroup.Name = "ScaleGroup"
		Me.ScaleGroup.Size = New System.Drawing.Size(1013, 57)
		Me.ScaleGroup.TabIndex = 53
		Me.ScaleGroup.Text = "Scale"
		Me.ScaleGroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'AutoScale
		'
		Me.AutoScale.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.AutoScale.AutoSize = True
		Me.AutoScale.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.AutoScale, 2)
		Me.AutoScale.FlatAppearance.BorderSize = 0
		Me.AutoScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.AutoScale.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.AutoScale.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.AutoScale.Location = New System.Drawing.Point(515, 75)
		Me.AutoScale.Name = "AutoScale"
		Me.AutoScale.Size = New System.Drawing.Size(209, 56)
		Me.AutoScale.TabIndex = 77
		Me.AutoScale.Text = "Auto Scale"
		Me.AutoScale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.AutoScale.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.AutoScale.UseVisualStyleBackColor = False
		'
		'MinimumLabel
		'
		Me.MinimumLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MinimumLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.MinimumLabel.Location = New System.Drawing.Point(1027, 72)
		Me.MinimumLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.MinimumLabel.Name = "MinimumLabel"
		Me.MinimumLabel.Size = New System.Drawing.Size(250, 63)
		Me.MinimumLabel.TabIndex = 78
		Me.MinimumLabel.Text = "Minimum"
		Me.MinimumLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'MaximumLabel
		'
		Me.MaximumLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MaximumLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.MaximumLabel.Location = New System.Drawing.Point(1283, 72)
		Me.MaximumLabel.Margin = New System.Windows.Forms.Padding(3)
		Me.MaximumLabel.Name = "MaximumLabel"
		Me.MaximumLabel.Size = New System.Drawing.Size(251, 63)
		Me.MaximumLabel.TabIndex = 79
		Me.MaximumLabel.Text = "Maximum"
		Me.MaximumLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'ScaleTimeMinimum
		'
		Me.ScaleTimeMinimum.BackColor = System.Drawing.Color.White
		Me.ScaleTimeMinimum.DecimalPlaces = 3
		Me.ScaleTimeMinimum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleTimeMinimum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleTimeMinimum.IsBinary = False
		Me.ScaleTimeMinimum.IsSelected = False
		Me.ScaleTimeMinimum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleTimeMinimum.Location = New System.Drawing.Point(1027, 141)
		Me.ScaleTimeMinimum.Name = "ScaleTimeMinimum"
		Me.ScaleTimeMinimum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleTimeMinimum.Prompt = Nothing
		Me.ScaleTimeMinimum.setPressureUnits = Nothing
		Me.ScaleTimeMinimum.Size = New System.Drawing.Size(250, 63)
		Me.ScaleTimeMinimum.Text = "-10.000"
		Me.ScaleTimeMinimum.TabIndex = 61
		'
		'ScaleTimeMaximum
		'
		Me.ScaleTimeMaximum.BackColor = System.Drawing.Color.White
		Me.ScaleTimeMaximum.DecimalPlaces = 3
		Me.ScaleTimeMaximum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleTimeMaximum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleTimeMaximum.IsBinary = False
		Me.ScaleTimeMaximum.IsSelected = False
		Me.ScaleTimeMaximum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleTimeMaximum.Location = New System.Drawing.Point(1283, 141)
		Me.ScaleTimeMaximum.Name = "ScaleTimeMaximum"
		Me.ScaleTimeMaximum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleTimeMaximum.Prompt = Nothing
		Me.ScaleTimeMaximum.setPressureUnits = Nothing
		Me.ScaleTimeMaximum.Size = New System.Drawing.Size(251, 63)
		Me.ScaleTimeMaximum.Text = "10.000"
		Me.ScaleTimeMaximum.TabIndex = 60
		'
		'ScaleVelocityMinimum
		'
		Me.ScaleVelocityMinimum.BackColor = System.Drawing.Color.White
		Me.ScaleVelocityMinimum.DecimalPlaces = 0
		Me.ScaleVelocityMinimum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleVelocityMinimum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleVelocityMinimum.IsBinary = False
		Me.ScaleVelocityMinimum.IsSelected = False
		Me.ScaleVelocityMinimum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleVelocityMinimum.Location = New System.Drawing.Point(1027, 210)
		Me.ScaleVelocityMinimum.Name = "ScaleVelocityMinimum"
		Me.ScaleVelocityMinimum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleVelocityMinimum.Prompt = Nothing
		Me.ScaleVelocityMinimum.setPressureUnits = Nothing
		Me.ScaleVelocityMinimum.Size = New System.Drawing.Size(250, 63)
		Me.ScaleVelocityMinimum.Text = "0"
		Me.ScaleVelocityMinimum.TabIndex = 62
		'
		'ScalePositionCustomMinimum
		'
		Me.ScalePositionCustomMinimum.BackColor = System.Drawing.Color.White
		Me.ScalePositionCustomMinimum.DecimalPlaces = 3
		Me.ScalePositionCustomMinimum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScalePositionCustomMinimum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScalePositionCustomMinimum.IsBinary = False
		Me.ScalePositionCustomMinimum.IsSelected = False
		Me.ScalePositionCustomMinimum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScalePositionCustomMinimum.Location = New System.Drawing.Point(1027, 279)
		Me.ScalePositionCustomMinimum.Name = "ScalePositionCustomMinimum"
		Me.ScalePositionCustomMinimum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScalePositionCustomMinimum.Prompt = Nothing
		Me.ScalePositionCustomMinimum.setPressureUnits = Nothing
		Me.ScalePositionCustomMinimum.Size = New System.Drawing.Size(250, 63)
		Me.ScalePositionCustomMinimum.Text = "-10.000"
		Me.ScalePositionCustomMinimum.TabIndex = 63
		'
		'ScaleFollowingErrorMinimum
		'
		Me.ScaleFollowingErrorMinimum.BackColor = System.Drawing.Color.White
		Me.ScaleFollowingErrorMinimum.DecimalPlaces = 3
		Me.ScaleFollowingErrorMinimum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleFollowingErrorMinimum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleFollowingErrorMinimum.IsBinary = False
		Me.ScaleFollowingErrorMinimum.IsSelected = False
		Me.ScaleFollowingErrorMinimum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleFollowingErrorMinimum.Location = New System.Drawing.Point(1027, 348)
		Me.ScaleFollowingErrorMinimum.Name = "ScaleFollowingErrorMinimum"
		Me.ScaleFollowingErrorMinimum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleFollowingErrorMinimum.Prompt = Nothing
		Me.ScaleFollowingErrorMinimum.setPressureUnits = Nothing
		Me.ScaleFollowingErrorMinimum.Size = New System.Drawing.Size(250, 63)
		Me.ScaleFollowingErrorMinimum.Text = "-3.000"
		Me.ScaleFollowingErrorMinimum.TabIndex = 64
		'
		'ScaleScrewPositionMinimum
		'
		Me.ScaleScrewPositionMinimum.BackColor = System.Drawing.Color.White
		Me.ScaleScrewPositionMinimum.DecimalPlaces = 3
		Me.ScaleScrewPositionMinimum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleScrewPositionMinimum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleScrewPositionMinimum.IsBinary = False
		Me.ScaleScrewPositionMinimum.IsSelected = False
		Me.ScaleScrewPositionMinimum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleScrewPositionMinimum.Location = New System.Drawing.Point(1027, 417)
		Me.ScaleScrewPositionMinimum.Name = "ScaleScrewPositionMinimum"
		Me.ScaleScrewPositionMinimum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleScrewPositionMinimum.Prompt = Nothing
		Me.ScaleScrewPositionMinimum.setPressureUnits = Nothing
		Me.ScaleScrewPositionMinimum.Size = New System.Drawing.Size(250, 63)
		Me.ScaleScrewPositionMinimum.Text = "0.000"
		Me.ScaleScrewPositionMinimum.TabIndex = 65
		'
		'ScalePressureMinimum
		'
		Me.ScalePressureMinimum.BackColor = System.Drawing.Color.White
		Me.ScalePressureMinimum.DecimalPlaces = 3
		Me.ScalePressureMinimum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScalePressureMinimum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScalePressureMinimum.IsBinary = False
		Me.ScalePressureMinimum.IsSelected = False
		Me.ScalePressureMinimum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScalePressureMinimum.Location = New System.Drawing.Point(1027, 486)
		Me.ScalePressureMinimum.Name = "ScalePressureMinimum"
		Me.ScalePressureMinimum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScalePressureMinimum.Prompt = Nothing
		Me.ScalePressureMinimum.setPressureUnits = Nothing
		Me.ScalePressureMinimum.Size = New System.Drawing.Size(250, 63)
		Me.ScalePressureMinimum.Text = "0.000"
		Me.ScalePressureMinimum.TabIndex = 66
		'
		'ScaleCurrentMinimum
		'
		Me.ScaleCurrentMinimum.BackColor = System.Drawing.Color.White
		Me.ScaleCurrentMinimum.DecimalPlaces = 3
		Me.ScaleCurrentMinimum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleCurrentMinimum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleCurrentMinimum.IsBinary = False
		Me.ScaleCurrentMinimum.IsSelected = False
		Me.ScaleCurrentMinimum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleCurrentMinimum.Location = New System.Drawing.Point(1027, 555)
		Me.ScaleCurrentMinimum.Name = "ScaleCurrentMinimum"
		Me.ScaleCurrentMinimum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleCurrentMinimum.Prompt = Nothing
		Me.ScaleCurrentMinimum.setPressureUnits = Nothing
		Me.ScaleCurrentMinimum.Size = New System.Drawing.Size(250, 63)
		Me.ScaleCurrentMinimum.Text = "0.000"
		Me.ScaleCurrentMinimum.TabIndex = 68
		'
		'ScaleVelocityMaximum
		'
		Me.ScaleVelocityMaximum.BackColor = System.Drawing.Color.White
		Me.ScaleVelocityMaximum.DecimalPlaces = 0
		Me.ScaleVelocityMaximum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleVelocityMaximum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleVelocityMaximum.IsBinary = False
		Me.ScaleVelocityMaximum.IsSelected = False
		Me.ScaleVelocityMaximum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleVelocityMaximum.Location = New System.Drawing.Point(1283, 210)
		Me.ScaleVelocityMaximum.Name = "ScaleVelocityMaximum"
		Me.ScaleVelocityMaximum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleVelocityMaximum.Prompt = Nothing
		Me.ScaleVelocityMaximum.setPressureUnits = Nothing
		Me.ScaleVelocityMaximum.Size = New System.Drawing.Size(251, 63)
		Me.ScaleVelocityMaximum.Text = "50"
		Me.ScaleVelocityMaximum.TabIndex = 59
		'
		'ScalePositionCustomMaximum
		'
		Me.ScalePositionCustomMaximum.BackColor = System.Drawing.Color.White
		Me.ScalePositionCustomMaximum.DecimalPlaces = 3
		Me.ScalePositionCustomMaximum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScalePositionCustomMaximum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScalePositionCustomMaximum.IsBinary = False
		Me.ScalePositionCustomMaximum.IsSelected = False
		Me.ScalePositionCustomMaximum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScalePositionCustomMaximum.Location = New System.Drawing.Point(1283, 279)
		Me.ScalePositionCustomMaximum.Name = "ScalePositionCustomMaximum"
		Me.ScalePositionCustomMaximum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScalePositionCustomMaximum.Prompt = Nothing
		Me.ScalePositionCustomMaximum.setPressureUnits = Nothing
		Me.ScalePositionCustomMaximum.Size = New System.Drawing.Size(251, 63)
		Me.ScalePositionCustomMaximum.Text = "10.000"
		Me.ScalePositionCustomMaximum.TabIndex = 58
		'
		'ScaleFollowingErrorMaximum
		'
		Me.ScaleFollowingErrorMaximum.BackColor = System.Drawing.Color.White
		Me.ScaleFollowingErrorMaximum.DecimalPlaces = 3
		Me.ScaleFollowingErrorMaximum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleFollowingErrorMaximum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleFollowingErrorMaximum.IsBinary = False
		Me.ScaleFollowingErrorMaximum.IsSelected = False
		Me.ScaleFollowingErrorMaximum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleFollowingErrorMaximum.Location = New System.Drawing.Point(1283, 348)
		Me.ScaleFollowingErrorMaximum.Name = "ScaleFollowingErrorMaximum"
		Me.ScaleFollowingErrorMaximum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleFollowingErrorMaximum.Prompt = Nothing
		Me.ScaleFollowingErrorMaximum.setPressureUnits = Nothing
		Me.ScaleFollowingErrorMaximum.Size = New System.Drawing.Size(251, 63)
		Me.ScaleFollowingErrorMaximum.Text = "3.000"
		Me.ScaleFollowingErrorMaximum.TabIndex = 57
		'
		'ScaleScrewPositionMaximum
		'
		Me.ScaleScrewPositionMaximum.BackColor = System.Drawing.Color.White
		Me.ScaleScrewPositionMaximum.DecimalPlaces = 3
		Me.ScaleScrewPositionMaximum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleScrewPositionMaximum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleScrewPositionMaximum.IsBinary = False
		Me.ScaleScrewPositionMaximum.IsSelected = False
		Me.ScaleScrewPositionMaximum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleScrewPositionMaximum.Location = New System.Drawing.Point(1283, 417)
		Me.ScaleScrewPositionMaximum.Name = "ScaleScrewPositionMaximum"
		Me.ScaleScrewPositionMaximum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleScrewPositionMaximum.Prompt = Nothing
		Me.ScaleScrewPositionMaximum.setPressureUnits = Nothing
		Me.ScaleScrewPositionMaximum.Size = New System.Drawing.Size(251, 63)
		Me.ScaleScrewPositionMaximum.Text = "100.000"
		Me.ScaleScrewPositionMaximum.TabIndex = 56
		'
		'ScalePressureMaximum
		'
		Me.ScalePressureMaximum.BackColor = System.Drawing.Color.White
		Me.ScalePressureMaximum.DecimalPlaces = 3
		Me.ScalePressureMaximum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScalePressureMaximum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScalePressureMaximum.IsBinary = False
		Me.ScalePressureMaximum.IsSelected = False
		Me.ScalePressureMaximum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScalePressureMaximum.Location = New System.Drawing.Point(1283, 486)
		Me.ScalePressureMaximum.Name = "ScalePressureMaximum"
		Me.ScalePressureMaximum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScalePressureMaximum.Prompt = Nothing
		Me.ScalePressureMaximum.setPressureUnits = Nothing
		Me.ScalePressureMaximum.Size = New System.Drawing.Size(251, 63)
		Me.ScalePressureMaximum.Text = "100.000"
		Me.ScalePressureMaximum.TabIndex = 55
		'
		'ScaleCurrentMaximum
		'
		Me.ScaleCurrentMaximum.BackColor = System.Drawing.Color.White
		Me.ScaleCurrentMaximum.DecimalPlaces = 3
		Me.ScaleCurrentMaximum.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleCurrentMaximum.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleCurrentMaximum.IsBinary = False
		Me.ScaleCurrentMaximum.IsSelected = False
		Me.ScaleCurrentMaximum.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleCurrentMaximum.Location = New System.Drawing.Point(1283, 555)
		Me.ScaleCurrentMaximum.Name = "ScaleCurrentMaximum"
		Me.ScaleCurrentMaximum.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleCurrentMaximum.Prompt = Nothing
		Me.ScaleCurrentMaximum.setPressureUnits = Nothing
		Me.ScaleCurrentMaximum.Size = New System.Drawing.Size(251, 63)
		Me.ScaleCurrentMaximum.Text = "100.000"
		Me.ScaleCurrentMaximum.TabIndex = 67
		'
		'CancelButton
		'
		Me.CancelButton.AutoSize = False
		Me.CancelButton.BackColor = System.Drawing.Color.White
		Me.CancelButton.Dock = System.Windows.Forms.DockStyle.Fill
		Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.CancelButton.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CancelButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
		Me.CancelButton.Location = New System.Drawing.Point(1027, 900)
		Me.CancelButton.MinimumSize = New System.Drawing.Size(120, 60)
		Me.CancelButton.Name = "CancelButton"
		Me.CancelButton.Size = New System.Drawing.Size(250, 69)
		Me.CancelButton.TabIndex = 50
		Me.CancelButton.Text = "Cancel"
		Me.CancelButton.UseVisualStyleBackColor = False
		'
		'DoneButton
		'
		Me.DoneButton.AutoSize = False
		Me.DoneButton.BackColor = System.Drawing.Color.White
		Me.DoneButton.Dock = System.Windows.Forms.DockStyle.Fill
		Me.DoneButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DoneButton.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.DoneButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
		Me.DoneButton.Location = New System.Drawing.Point(1283, 900)
		Me.DoneButton.MinimumSize = New System.Drawing.Size(120, 60)
		Me.DoneButton.Name = "DoneButton"
		Me.DoneButton.Size = New System.Drawing.Size(251, 69)
		Me.DoneButton.TabIndex = 49
		Me.DoneButton.Text = "Done"
		Me.DoneButton.UseVisualStyleBackColor = False
		'
		'ScaleReportFormatNumberOfImagesPerRow
		'
		Me.ScaleReportFormatNumberOfImagesPerRow.BackColor = System.Drawing.Color.White
		Me.ScaleReportFormatNumberOfImagesPerRow.DecimalPlaces = 0
		Me.ScaleReportFormatNumberOfImagesPerRow.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ScaleReportFormatNumberOfImagesPerRow.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.ScaleReportFormatNumberOfImagesPerRow.IsBinary = False
		Me.ScaleReportFormatNumberOfImagesPerRow.IsSelected = False
		Me.ScaleReportFormatNumberOfImagesPerRow.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
		Me.ScaleReportFormatNumberOfImagesPerRow.Location = New System.Drawing.Point(1027, 762)
		Me.ScaleReportFormatNumberOfImagesPerRow.Name = "ScaleReportFormatNumberOfImagesPerRow"
		Me.ScaleReportFormatNumberOfImagesPerRow.Padding = New System.Windows.Forms.Padding(1)
		Me.ScaleReportFormatNumberOfImagesPerRow.Prompt = Nothing
		Me.ScaleReportFormatNumberOfImagesPerRow.setPressureUnits = Nothing
		Me.ScaleReportFormatNumberOfImagesPerRow.Size = New System.Drawing.Size(250, 63)
		Me.ScaleReportFormatNumberOfImagesPerRow.Text = "2"
		Me.ScaleReportFormatNumberOfImagesPerRow.TabIndex = 51
		'
		'DisplayShowPlotGrid
		'
		Me.DisplayShowPlotGrid.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.DisplayShowPlotGrid.AutoSize = True
		Me.DisplayShowPlotGrid.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayShowPlotGrid, 2)
		Me.DisplayShowPlotGrid.FlatAppearance.BorderSize = 0
		Me.DisplayShowPlotGrid.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DisplayShowPlotGrid.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayShowPlotGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayShowPlotGrid.Location = New System.Drawing.Point(3, 696)
		Me.DisplayShowPlotGrid.Name = "DisplayShowPlotGrid"
		Me.DisplayShowPlotGrid.Size = New System.Drawing.Size(262, 56)
		Me.DisplayShowPlotGrid.TabIndex = 88
		Me.DisplayShowPlotGrid.Text = "Show Plot Grid"
		Me.DisplayShowPlotGrid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayShowPlotGrid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.DisplayShowPlotGrid.UseVisualStyleBackColor = False
		'
		'DisplayYAxes
		'
		Me.DisplayYAxes.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.DisplayYAxes.AutoSize = True
		Me.DisplayYAxes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayYAxes, 2)
		Me.DisplayYAxes.FlatAppearance.BorderSize = 0
		Me.DisplayYAxes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DisplayYAxes.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayYAxes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayYAxes.Location = New System.Drawing.Point(3, 627)
		Me.DisplayYAxes.Name = "DisplayYAxes"
		Me.DisplayYAxes.Size = New System.Drawing.Size(251, 56)
		Me.DisplayYAxes.TabIndex = 87
		Me.DisplayYAxes.Text = "Display Y Axes"
		Me.DisplayYAxes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayYAxes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.DisplayYAxes.UseVisualStyleBackColor = False
		'
		'DisplayXAxes
		'
		Me.DisplayXAxes.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.DisplayXAxes.AutoSize = True
		Me.DisplayXAxes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayXAxes, 2)
		Me.DisplayXAxes.FlatAppearance.BorderSize = 0
		Me.DisplayXAxes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DisplayXAxes.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayXAxes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayXAxes.Location = New System.Drawing.Point(3, 558)
		Me.DisplayXAxes.Name = "DisplayXAxes"
		Me.DisplayXAxes.Size = New System.Drawing.Size(252, 56)
		Me.DisplayXAxes.TabIndex = 86
		Me.DisplayXAxes.Text = "Display X Axes"
		Me.DisplayXAxes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayXAxes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.DisplayXAxes.UseVisualStyleBackColor = False
		'
		'DisplayOptionalAi
		'
		Me.DisplayOptionalAi.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.DisplayOptionalAi.AutoSize = True
		Me.DisplayOptionalAi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayOptionalAi, 2)
		Me.DisplayOptionalAi.FlatAppearance.BorderSize = 0
		Me.DisplayOptionalAi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DisplayOptionalAi.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayOptionalAi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayOptionalAi.Location = New System.Drawing.Point(3, 489)
		Me.DisplayOptionalAi.Name = "DisplayOptionalAi"
		Me.DisplayOptionalAi.Size = New System.Drawing.Size(363, 56)
		Me.DisplayOptionalAi.TabIndex = 85
		Me.DisplayOptionalAi.Text = "Optional Analog Inputs"
		Me.DisplayOptionalAi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayOptionalAi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.DisplayOptionalAi.UseVisualStyleBackColor = False
		'
		'LanguageButton
		'
		Me.LanguageButton.AutoSize = False
		Me.LanguageButton.BackColor = System.Drawing.Color.White
		Me.LanguageButton.Dock = System.Windows.Forms.DockStyle.Fill
		Me.LanguageButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.LanguageButton.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LanguageButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
		Me.LanguageButton.Location = New System.Drawing.Point(3, 900)
		Me.LanguageButton.MinimumSize = New System.Drawing.Size(120, 60)
		Me.LanguageButton.Name = "LanguageButton"
		Me.LanguageButton.Size = New System.Drawing.Size(250, 69)
		Me.LanguageButton.TabIndex = 48
		Me.LanguageButton.Text = "Language"
		Me.LanguageButton.UseVisualStyleBackColor = False
		Me.LanguageButton.Visible = False
		'
		'DisplayVelocity
		'
		Me.DisplayVelocity.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.DisplayVelocity.AutoSize = True
		Me.DisplayVelocity.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayVelocity, 2)
		Me.DisplayVelocity.FlatAppearance.BorderSize = 0
		Me.DisplayVelocity.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DisplayVelocity.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayVelocity.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayVelocity.Location = New System.Drawing.Point(3, 75)
		Me.DisplayVelocity.Name = "DisplayVelocity"
		Me.DisplayVelocity.Size = New System.Drawing.Size(176, 56)
		Me.DisplayVelocity.TabIndex = 80
		Me.DisplayVelocity.Text = "Velocity"
		Me.DisplayVelocity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayVelocity.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.DisplayVelocity.UseVisualStyleBackColor = False
		'
		'DisplayPosition
		'
		Me.DisplayPosition.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.DisplayPosition.AutoSize = True
		Me.DisplayPosition.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayPosition, 2)
		Me.DisplayPosition.FlatAppearance.BorderSize = 0
		Me.DisplayPosition.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DisplayPosition.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayPosition.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayPosition.Location = New System.Drawing.Point(3, 144)
		Me.DisplayPosition.Name = "DisplayPosition"
		Me.DisplayPosition.Size = New System.Drawing.Size(178, 56)
		Me.DisplayPosition.TabIndex = 81
		Me.DisplayPosition.Text = "Position"
		Me.DisplayPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayPosition.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.DisplayPosition.UseVisualStyleBackColor = False
		'
		'DisplayFollowingError
		'
		Me.DisplayFollowingError.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.DisplayFollowingError.AutoSize = True
		Me.DisplayFollowingError.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayFollowingError, 2)
		Me.DisplayFollowingError.FlatAppearance.BorderSize = 0
		Me.DisplayFollowingError.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DisplayFollowingError.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayFollowingError.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayFollowingError.Location = New System.Drawing.Point(3, 213)
		Me.DisplayFollowingError.Name = "DisplayFollowingError"
		Me.DisplayFollowingError.Size = New System.Drawing.Size(268, 56)
		Me.DisplayFollowingError.TabIndex = 84
		Me.DisplayFollowingError.Text = "Following Error"
		Me.DisplayFollowingError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayFollowingError.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.DisplayFollowingError.UseVisualStyleBackColor = False
		'
		'DisplayScrewPosition
		'
		Me.DisplayScrewPosition.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.DisplayScrewPosition.AutoSize = True
		Me.DisplayScrewPosition.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayScrewPosition, 2)
		Me.DisplayScrewPosition.FlatAppearance.BorderSize = 0
		Me.DisplayScrewPosition.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DisplayScrewPosition.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayScrewPosition.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayScrewPosition.Location = New System.Drawing.Point(3, 282)
		Me.DisplayScrewPosition.Name = "DisplayScrewPosition"
		Me.DisplayScrewPosition.Size = New System.Drawing.Size(261, 56)
		Me.DisplayScrewPosition.TabIndex = 82
		Me.DisplayScrewPosition.Text = "Screw Position"
		Me.DisplayScrewPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayScrewPosition.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.DisplayScrewPosition.UseVisualStyleBackColor = False
		'
		'DisplayPressure
		'
		Me.DisplayPressure.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.DisplayPressure.AutoSize = True
		Me.DisplayPressure.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayPressure, 2)
		Me.DisplayPressure.FlatAppearance.BorderSize = 0
		Me.DisplayPressure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DisplayPressure.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayPressure.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayPressure.Location = New System.Drawing.Point(3, 351)
		Me.DisplayPressure.Name = "DisplayPressure"
		Me.DisplayPressure.Size = New System.Drawing.Size(186, 56)
		Me.DisplayPressure.TabIndex = 83
		Me.DisplayPressure.Text = "Pressure"
		Me.DisplayPressure.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayPressure.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.DisplayPressure.UseVisualStyleBackColor = False
		'
		'DisplayCurrent
		'
		Me.DisplayCurrent.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.DisplayCurrent.AutoSize = True
		Me.DisplayCurrent.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.SetColumnSpan(Me.DisplayCurrent, 2)
		Me.DisplayCurrent.FlatAppearance.BorderSize = 0
		Me.DisplayCurrent.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.DisplayCurrent.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.DisplayCurrent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayCurrent.Location = New System.Drawing.Point(3, 420)
		Me.DisplayCurrent.Name = "DisplayCurrent"
		Me.DisplayCurrent.Size = New System.Drawing.Size(171, 56)
		Me.DisplayCurrent.TabIndex = 91
		Me.DisplayCurrent.Text = "Current"
		Me.DisplayCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DisplayCurrent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.DisplayCurrent.UseVisualStyleBackColor = False
		'
		'RecallTracesPlotOptions
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Name = "RecallTracesPlotOptions"
		Me.Size = New System.Drawing.Size(1537, 972)
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.ReportHeader.ResumeLayout(False)
		Me.DisplayHeader.ResumeLayout(False)
		Me.ScaleHeader.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

	Friend WithEvents LanguageButton As RALBETO.Framework.Core.UI.ActionButton
	Friend WithEvents DoneButton As RALBETO.Framework.Core.UI.ActionButton
	Friend WithEvents CancelButton As RALBETO.Framework.Core.UI.ActionButton
	Friend WithEvents ScaleReportFormatNumberOfImagesPerRow As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents NumberOfImagesPerRowLabel As System.Windows.Forms.Label
	Friend WithEvents ReportFormatLabel As System.Windows.Forms.Label
	Friend WithEvents ReportSeparator As System.Windows.Forms.Panel
	Friend WithEvents ScalePressureMaximum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScaleScrewPositionMaximum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScaleFollowingErrorMaximum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScalePositionCustomMaximum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScaleVelocityMaximum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScaleTimeMaximum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScaleTimeMinimum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScaleVelocityMinimum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScalePositionCustomMinimum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScaleFollowingErrorMinimum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScaleScrewPositionMinimum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScalePressureMinimum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScaleCurrentMaximum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScaleCurrentMinimum As RALBETO.Framework.Core.UI.ucSTDNumericInput
	Friend WithEvents ScalePressureLabel As System.Windows.Forms.Label
	Friend WithEvents ScaleScrewPositionLabel As System.Windows.Forms.Label
	Friend WithEvents ScaleFollowingErrorLabel As System.Windows.Forms.Label
	Friend WithEvents ScalePositionLabel As System.Windows.Forms.Label
	Friend WithEvents ScaleVelocityLabel As System.Windows.Forms.Label
	Friend WithEvents ScaleTimeLabel As System.Windows.Forms.Label
	Friend WithEvents ScaleCurrentLabel As System.Windows.Forms.Label
	Friend WithEvents ReportHeader As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents AutoScale As RALBETO.Framework.Core.UI.CheckBox
	Friend WithEvents MinimumLabel As System.Windows.Forms.Label
	Friend WithEvents MaximumLabel As System.Windows.Forms.Label
	Friend WithEvents DisplayVelocity As RALBETO.Framework.Core.UI.CheckBox
	Friend WithEvents DisplayPosition As RALBETO.Framework.Core.UI.CheckBox
	Friend WithEvents DisplayFollowingError As RALBETO.Framework.Core.UI.CheckBox
	Friend WithEvents DisplayScrewPosition As RALBETO.Framework.Core.UI.CheckBox
	Friend WithEvents DisplayPressure As RALBETO.Framework.Core.UI.CheckBox
	Friend WithEvents DisplayOptionalAi As RALBETO.Framework.Core.UI.CheckBox
	Friend WithEvents DisplayXAxes As RALBETO.Framework.Core.UI.CheckBox
	Friend WithEvents DisplayYAxes As RALBETO.Framework.Core.UI.CheckBox
	Friend WithEvents DisplayShowPlotGrid As RALBETO.Framework.Core.UI.CheckBox
	Friend WithEvents DisplayHeader As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents DisplayGroup As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents ScaleHeader As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents ScaleGroup As System.Windows.Forms.Label
	Friend WithEvents DisplayCurrent As RALBETO.Framework.Core.UI.CheckBox

End Class
