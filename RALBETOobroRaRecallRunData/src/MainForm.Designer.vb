<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.FilesListPanel = New System.Windows.Forms.Panel()
        Me.ListMainPanel = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FilesList = New System.Windows.Forms.ListBox()
        Me.ListHeaderPanel = New System.Windows.Forms.Panel()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.CycleNumberLabel = New System.Windows.Forms.Label()
        Me.ListFooterPanel = New System.Windows.Forms.Panel()
        Me.NumberOfTracesLabel = New System.Windows.Forms.Label()
        Me.MainLayoutTable = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.NavButtonsFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.SelectFilesButton = New System.Windows.Forms.Button()
        Me.AppendFilesButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.ToggleVisibilityButton = New System.Windows.Forms.Button()
        Me.ExitButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ConfigureButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ZoomButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.PanButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.InspectButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ResetButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.TraceMasterButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ReportButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.PinNavBar = New RALBETO.Framework.Core.NavigationBar()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FilesListPanel.SuspendLayout()
        Me.ListMainPanel.SuspendLayout()
        Me.ListHeaderPanel.SuspendLayout()
        Me.ListFooterPanel.SuspendLayout()
        Me.MainLayoutTable.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.NavButtonsFlowPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.ExitButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.ConfigureButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.ZoomButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.PanButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.InspectButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.ResetButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.TraceMasterButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.ReportButton)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(1467, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.MainLayoutTable.SetRowSpan(Me.FlowLayoutPanel1, 9)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(306, 749)
        Me.FlowLayoutPanel1.TabIndex = 93
        '
        'MainPanel
        '
        Me.MainLayoutTable.SetColumnSpan(Me.MainPanel, 7)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(448, 123)
        Me.MainPanel.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.MainPanel.Name = "MainPanel"
        Me.MainLayoutTable.SetRowSpan(Me.MainPanel, 8)
        Me.MainPanel.Size = New System.Drawing.Size(1009, 654)
        Me.MainPanel.TabIndex = 92
        '
        'FilesListPanel
        '
        Me.FilesListPanel.AutoSize = True
        Me.FilesListPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MainLayoutTable.SetColumnSpan(Me.FilesListPanel, 3)
        Me.FilesListPanel.Controls.Add(Me.ListMainPanel)
        Me.FilesListPanel.Controls.Add(Me.ListHeaderPanel)
        Me.FilesListPanel.Controls.Add(Me.ListFooterPanel)
        Me.FilesListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilesListPanel.Location = New System.Drawing.Point(3, 123)
        Me.FilesListPanel.Name = "FilesListPanel"
        Me.MainLayoutTable.SetRowSpan(Me.FilesListPanel, 8)
        Me.FilesListPanel.Size = New System.Drawing.Size(432, 654)
        Me.FilesListPanel.TabIndex = 88
        '
        'ListMainPanel
        '
        Me.ListMainPanel.BackColor = System.Drawing.Color.LightGray
        Me.ListMainPanel.Controls.Add(Me.Panel1)
        Me.ListMainPanel.Controls.Add(Me.FilesList)
        Me.ListMainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListMainPanel.Location = New System.Drawing.Point(0, 50)
        Me.ListMainPanel.Name = "ListMainPanel"
        Me.ListMainPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.ListMainPanel.Size = New System.Drawing.Size(432, 554)
        Me.ListMainPanel.TabIndex = 85
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(391, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(40, 552)
        Me.Panel1.TabIndex = 82
        '
        'FilesList
        '
        Me.FilesList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FilesList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilesList.Font = New System.Drawing.Font("Consolas", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FilesList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.FilesList.IntegralHeight = False
        Me.FilesList.ItemHeight = 28
        Me.FilesList.Location = New System.Drawing.Point(1, 1)
        Me.FilesList.Name = "FilesList"
        Me.FilesList.Size = New System.Drawing.Size(430, 552)
        Me.FilesList.TabIndex = 83
        '
        'ListHeaderPanel
        '
        Me.ListHeaderPanel.BackColor = System.Drawing.Color.LightGray
        Me.ListHeaderPanel.Controls.Add(Me.DateLabel)
        Me.ListHeaderPanel.Controls.Add(Me.CycleNumberLabel)
        Me.ListHeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListHeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.ListHeaderPanel.Name = "ListHeaderPanel"
        Me.ListHeaderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.ListHeaderPanel.Size = New System.Drawing.Size(432, 50)
        Me.ListHeaderPanel.TabIndex = 86
        '
        'DateLabel
        '
        Me.DateLabel.BackColor = System.Drawing.SystemColors.Window
        Me.DateLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.DateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.DateLabel.ForeColor = System.Drawing.SystemColors.Highlight
        Me.DateLabel.Location = New System.Drawing.Point(45, 1)
        Me.DateLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Size = New System.Drawing.Size(386, 48)
        Me.DateLabel.TabIndex = 84
        Me.DateLabel.Text = "Date"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CycleNumberLabel
        '
        Me.CycleNumberLabel.BackColor = System.Drawing.SystemColors.Window
        Me.CycleNumberLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CycleNumberLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.CycleNumberLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.CycleNumberLabel.Location = New System.Drawing.Point(1, 1)
        Me.CycleNumberLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CycleNumberLabel.Name = "CycleNumberLabel"
        Me.CycleNumberLabel.Size = New System.Drawing.Size(278, 48)
        Me.CycleNumberLabel.TabIndex = 83
        Me.CycleNumberLabel.Text = "#"
        Me.CycleNumberLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListFooterPanel
        '
        Me.ListFooterPanel.BackColor = System.Drawing.Color.LightGray
        Me.ListFooterPanel.Controls.Add(Me.NumberOfTracesLabel)
        Me.ListFooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ListFooterPanel.Location = New System.Drawing.Point(0, 604)
        Me.ListFooterPanel.Name = "ListFooterPanel"
        Me.ListFooterPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.ListFooterPanel.Size = New System.Drawing.Size(432, 50)
        Me.ListFooterPanel.TabIndex = 87
        '
        'NumberOfTracesLabel
        '
        Me.NumberOfTracesLabel.BackColor = System.Drawing.SystemColors.Window
        Me.NumberOfTracesLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumberOfTracesLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.NumberOfTracesLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.NumberOfTracesLabel.Location = New System.Drawing.Point(1, 1)
        Me.NumberOfTracesLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.NumberOfTracesLabel.Name = "NumberOfTracesLabel"
        Me.NumberOfTracesLabel.Size = New System.Drawing.Size(430, 48)
        Me.NumberOfTracesLabel.TabIndex = 84
        Me.NumberOfTracesLabel.Text = "Number Of Traces: "
        Me.NumberOfTracesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MainLayoutTable
        '
        Me.MainLayoutTable.ColumnCount = 11
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.MainLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutTable.Controls.Add(Me.FilesListPanel, 0, 1)
        Me.MainLayoutTable.Controls.Add(Me.MainPanel, 3, 1)
        Me.MainLayoutTable.Controls.Add(Me.PinNavBar, 3, 0)
        Me.MainLayoutTable.Controls.Add(Me.FlowLayoutPanel1, 10, 0)
        Me.MainLayoutTable.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.MainLayoutTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayoutTable.Location = New System.Drawing.Point(10, 10)
        Me.MainLayoutTable.Name = "MainLayoutTable"
        Me.MainLayoutTable.RowCount = 7
        Me.MainLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.MainLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.MainLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.MainLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.575758!))
        Me.MainLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.575758!))
        Me.MainLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.575758!))
        Me.MainLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.575758!))
        Me.MainLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.575758!))
        Me.MainLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 45.45455!))
        Me.MainLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutTable.Size = New System.Drawing.Size(1780, 780)
        Me.MainLayoutTable.TabIndex = 93
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.MainLayoutTable.SetColumnSpan(Me.TableLayoutPanel1, 3)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.NavButtonsFlowPanel, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(438, 120)
        Me.TableLayoutPanel1.TabIndex = 95
        '
        'NavButtonsFlowPanel
        '
        Me.NavButtonsFlowPanel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NavButtonsFlowPanel.AutoSize = True
        Me.NavButtonsFlowPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.NavButtonsFlowPanel.Controls.Add(Me.SelectFilesButton)
        Me.NavButtonsFlowPanel.Controls.Add(Me.AppendFilesButton)
        Me.NavButtonsFlowPanel.Controls.Add(Me.ClearButton)
        Me.NavButtonsFlowPanel.Controls.Add(Me.ToggleVisibilityButton)
        Me.NavButtonsFlowPanel.Location = New System.Drawing.Point(13, 8)
        Me.NavButtonsFlowPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.NavButtonsFlowPanel.Name = "NavButtonsFlowPanel"
        Me.NavButtonsFlowPanel.Size = New System.Drawing.Size(412, 104)
        Me.NavButtonsFlowPanel.TabIndex = 94
        '
        'SelectFilesButton
        '
        Me.SelectFilesButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SelectFilesButton.BackColor = System.Drawing.Color.Transparent
        Me.SelectFilesButton.BackgroundImage = My.Resources.Resources.AddFile
        Me.SelectFilesButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.SelectFilesButton.FlatAppearance.BorderSize = 0
        Me.SelectFilesButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SelectFilesButton.Location = New System.Drawing.Point(0, 0)
        Me.SelectFilesButton.Margin = New System.Windows.Forms.Padding(0)
        Me.SelectFilesButton.Name = "SelectFilesButton"
        Me.SelectFilesButton.Size = New System.Drawing.Size(103, 104)
        Me.SelectFilesButton.TabIndex = 89
        Me.SelectFilesButton.UseVisualStyleBackColor = False
        '
        'AppendFilesButton
        '
        Me.AppendFilesButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.AppendFilesButton.BackColor = System.Drawing.Color.Transparent
        Me.AppendFilesButton.BackgroundImage = My.Resources.Resources.AppendFile
        Me.AppendFilesButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.AppendFilesButton.FlatAppearance.BorderSize = 0
        Me.AppendFilesButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AppendFilesButton.Location = New System.Drawing.Point(103, 3)
        Me.AppendFilesButton.Margin = New System.Windows.Forms.Padding(0)
        Me.AppendFilesButton.Name = "AppendFilesButton"
        Me.AppendFilesButton.Size = New System.Drawing.Size(103, 98)
        Me.AppendFilesButton.TabIndex = 91
        Me.AppendFilesButton.UseVisualStyleBackColor = False
        Me.AppendFilesButton.Visible = False
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ClearButton.BackColor = System.Drawing.Color.Transparent
        Me.ClearButton.BackgroundImage = My.Resources.Resources.RemoveFile
        Me.ClearButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClearButton.FlatAppearance.BorderSize = 0
        Me.ClearButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ClearButton.Location = New System.Drawing.Point(206, 3)
        Me.ClearButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(103, 98)
        Me.ClearButton.TabIndex = 90
        Me.ClearButton.UseVisualStyleBackColor = False
        '
        'ToggleVisibilityButton
        '
        Me.ToggleVisibilityButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToggleVisibilityButton.BackColor = System.Drawing.Color.Transparent
        Me.ToggleVisibilityButton.BackgroundImage = My.Resources.Resources.ToggleFileVisibility
        Me.ToggleVisibilityButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ToggleVisibilityButton.FlatAppearance.BorderSize = 0
        Me.ToggleVisibilityButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleVisibilityButton.Location = New System.Drawing.Point(309, 2)
        Me.ToggleVisibilityButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ToggleVisibilityButton.Name = "ToggleVisibilityButton"
        Me.ToggleVisibilityButton.Size = New System.Drawing.Size(103, 100)
        Me.ToggleVisibilityButton.TabIndex = 88
        Me.ToggleVisibilityButton.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ExitButton.AutoSize = False
        Me.ExitButton.BackColor = System.Drawing.Color.White
        Me.ExitButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ExitButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ExitButton.Location = New System.Drawing.Point(3, 15)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(3, 15, 3, 3)
        Me.ExitButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(300, 70)
        Me.ExitButton.TabIndex = 79
        Me.ExitButton.Text = "Exit"
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'ConfigureButton
        '
        Me.ConfigureButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ConfigureButton.BackColor = System.Drawing.Color.White
        Me.ConfigureButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ConfigureButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ConfigureButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ConfigureButton.Location = New System.Drawing.Point(6, 98)
        Me.ConfigureButton.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.ConfigureButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ConfigureButton.Name = "ConfigureButton"
        Me.ConfigureButton.Size = New System.Drawing.Size(294, 60)
        Me.ConfigureButton.TabIndex = 72
        Me.ConfigureButton.Text = "Configure"
        Me.ConfigureButton.UseVisualStyleBackColor = False
        '
        'ZoomButton
        '
        Me.ZoomButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ZoomButton.BackColor = System.Drawing.Color.White
        Me.ZoomButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ZoomButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ZoomButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ZoomButton.Location = New System.Drawing.Point(6, 181)
        Me.ZoomButton.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.ZoomButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ZoomButton.Name = "ZoomButton"
        Me.ZoomButton.Size = New System.Drawing.Size(294, 60)
        Me.ZoomButton.TabIndex = 76
        Me.ZoomButton.Text = "Zoom"
        Me.ZoomButton.UseVisualStyleBackColor = False
        '
        'PanButton
        '
        Me.PanButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PanButton.BackColor = System.Drawing.Color.White
        Me.PanButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PanButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.PanButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.PanButton.Location = New System.Drawing.Point(6, 264)
        Me.PanButton.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.PanButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.PanButton.Name = "PanButton"
        Me.PanButton.Size = New System.Drawing.Size(294, 60)
        Me.PanButton.TabIndex = 75
        Me.PanButton.Text = "Pan"
        Me.PanButton.UseVisualStyleBackColor = False
        '
        'InspectButton
        '
        Me.InspectButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.InspectButton.BackColor = System.Drawing.Color.White
        Me.InspectButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.InspectButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.InspectButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.InspectButton.Location = New System.Drawing.Point(6, 347)
        Me.InspectButton.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.InspectButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.InspectButton.Name = "InspectButton"
        Me.InspectButton.Size = New System.Drawing.Size(294, 60)
        Me.InspectButton.TabIndex = 74
        Me.InspectButton.Text = "Inspect"
        Me.InspectButton.UseVisualStyleBackColor = False
        '
        'ResetButton
        '
        Me.ResetButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ResetButton.BackColor = System.Drawing.Color.White
        Me.ResetButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ResetButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ResetButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ResetButton.Location = New System.Drawing.Point(6, 430)
        Me.ResetButton.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.ResetButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(294, 60)
        Me.ResetButton.TabIndex = 73
        Me.ResetButton.Text = "Reset"
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'TraceMasterButton
        '
        Me.TraceMasterButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TraceMasterButton.BackColor = System.Drawing.Color.White
        Me.TraceMasterButton.Enabled = False
        Me.TraceMasterButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TraceMasterButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TraceMasterButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TraceMasterButton.Location = New System.Drawing.Point(8, 513)
        Me.TraceMasterButton.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.TraceMasterButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.TraceMasterButton.Name = "TraceMasterButton"
        Me.TraceMasterButton.Size = New System.Drawing.Size(290, 60)
        Me.TraceMasterButton.TabIndex = 93
        Me.TraceMasterButton.Text = "Trace Master"
        Me.TraceMasterButton.UseVisualStyleBackColor = False
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ReportButton.BackColor = System.Drawing.Color.White
        Me.ReportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ReportButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ReportButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ReportButton.Location = New System.Drawing.Point(6, 686)
        Me.ReportButton.Margin = New System.Windows.Forms.Padding(3, 110, 3, 3)
        Me.ReportButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ReportButton.Name = "ReportButton"
        Me.ReportButton.Size = New System.Drawing.Size(294, 60)
        Me.ReportButton.TabIndex = 91
        Me.ReportButton.Text = "Report"
        Me.ReportButton.UseVisualStyleBackColor = False
        '
        'PinNavBar
        '
        Me.PinNavBar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MainLayoutTable.SetColumnSpan(Me.PinNavBar, 7)
        Me.PinNavBar.Location = New System.Drawing.Point(441, 34)
        Me.PinNavBar.Name = "PinNavBar"
        Me.PinNavBar.Options = New Object(-1) {}
        Me.PinNavBar.Selection = Nothing
        Me.PinNavBar.SelectionIndex = -1
        Me.PinNavBar.Size = New System.Drawing.Size(1016, 52)
        Me.PinNavBar.TabIndex = 87
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1800, 800)
        Me.Controls.Add(Me.MainLayoutTable)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "MainFormCopy"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Recall Run Data"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FilesListPanel.ResumeLayout(False)
        Me.ListMainPanel.ResumeLayout(False)
        Me.ListHeaderPanel.ResumeLayout(False)
        Me.ListFooterPanel.ResumeLayout(False)
        Me.MainLayoutTable.ResumeLayout(False)
        Me.MainLayoutTable.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.NavButtonsFlowPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FlowLayoutPanel1 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents MainLayoutTable As Windows.Forms.TableLayoutPanel
    Friend WithEvents FilesListPanel As Windows.Forms.Panel
    Private WithEvents ListFooterPanel As Windows.Forms.Panel
    Private WithEvents NumberOfTracesLabel As Windows.Forms.Label
    Private WithEvents ListMainPanel As Windows.Forms.Panel
    Private WithEvents FilesList As Windows.Forms.ListBox
    Private WithEvents ListHeaderPanel As Windows.Forms.Panel
    Private WithEvents DateLabel As Windows.Forms.Label
    Private WithEvents Panel1 As Windows.Forms.Panel
    Private WithEvents CycleNumberLabel As Windows.Forms.Label
    Private WithEvents SelectFilesButton As Windows.Forms.Button
    Private WithEvents ClearButton As Windows.Forms.Button
    Private WithEvents ToggleVisibilityButton As Windows.Forms.Button
    Friend WithEvents MainPanel As Windows.Forms.Panel
    Private WithEvents PinNavBar As RALBETO.Framework.Core.NavigationBar
    Private WithEvents ExitButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents ConfigureButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents ZoomButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents PanButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents InspectButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents ResetButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents ReportButton As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents NavButtonsFlowPanel As Windows.Forms.FlowLayoutPanel
    Private WithEvents AppendFilesButton As Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Private WithEvents TraceMasterButton As RALBETO.Framework.Core.UI.ActionButton
End Class
