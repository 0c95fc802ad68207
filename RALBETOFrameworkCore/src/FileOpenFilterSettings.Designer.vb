<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileOpenFilterSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                RemoveHandler Language.LanguageChanged, AddressOf _I18NUpdate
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FilterByDateFromLabel = New System.Windows.Forms.Label()
        Me.FilterSettingsLabel = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.FilterByDateFrom = New LargeTextBox()
        Me.FilterByFileName = New LargeTextBox()
        Me.ByFileNameOptionButton = New RALBETO.Framework.Core.UI.OptionButton()
        Me.FilesCreatedTodayOnlyOptionButton = New RALBETO.Framework.Core.UI.OptionButton()
        Me.ByDateOptionButton = New RALBETO.Framework.Core.UI.OptionButton()
        Me.FilterByCycleNumberFrom = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.FilterByDateTo = New LargeTextBox()
        Me.FilterByDateToLabel = New System.Windows.Forms.Label()
        Me.ByCycleNumberOptionButton = New RALBETO.Framework.Core.UI.OptionButton()
        Me.FilterByCycleNumberFromLabel = New System.Windows.Forms.Label()
        Me.FilterByCycleNumberToLabel = New System.Windows.Forms.Label()
        Me.FilterByCycleNumberTo = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.NoFilterButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ApplyFilterButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'FilterByDateFromLabel
        '
        Me.FilterByDateFromLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilterByDateFromLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FilterByDateFromLabel.Location = New System.Drawing.Point(544, 109)
        Me.FilterByDateFromLabel.Name = "FilterByDateFromLabel"
        Me.FilterByDateFromLabel.Size = New System.Drawing.Size(380, 42)
        Me.FilterByDateFromLabel.TabIndex = 3
        Me.FilterByDateFromLabel.Text = "From"
        Me.FilterByDateFromLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'FilterSettingsLabel
        '
        Me.FilterSettingsLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilterSettingsLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FilterSettingsLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.FilterSettingsLabel.Location = New System.Drawing.Point(118, 22)
        Me.FilterSettingsLabel.Name = "FilterSettingsLabel"
        Me.FilterSettingsLabel.Size = New System.Drawing.Size(233, 53)
        Me.FilterSettingsLabel.TabIndex = 2
        Me.FilterSettingsLabel.Text = "Filter Settings"
        Me.FilterSettingsLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Panel3.Controls.Add(Me.FilterByDateFrom)
        Me.Panel3.Controls.Add(Me.FilterByFileName)
        Me.Panel3.Controls.Add(Me.FilterByDateFromLabel)
        Me.Panel3.Controls.Add(Me.ByFileNameOptionButton)
        Me.Panel3.Controls.Add(Me.FilesCreatedTodayOnlyOptionButton)
        Me.Panel3.Controls.Add(Me.ByDateOptionButton)
        Me.Panel3.Controls.Add(Me.FilterByCycleNumberFrom)
        Me.Panel3.Controls.Add(Me.FilterByDateTo)
        Me.Panel3.Controls.Add(Me.FilterByDateToLabel)
        Me.Panel3.Controls.Add(Me.ByCycleNumberOptionButton)
        Me.Panel3.Controls.Add(Me.FilterByCycleNumberFromLabel)
        Me.Panel3.Controls.Add(Me.FilterByCycleNumberToLabel)
        Me.Panel3.Controls.Add(Me.FilterByCycleNumberTo)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.FilterSettingsLabel)
        Me.Panel3.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1920, 953)
        Me.Panel3.TabIndex = 50
        '
        'FilterByDateFrom
        '
        Me.FilterByDateFrom.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilterByDateFrom.Content = ""
        Me.FilterByDateFrom.Location = New System.Drawing.Point(551, 154)
        Me.FilterByDateFrom.Name = "FilterByDateFrom"
        Me.FilterByDateFrom.Padding = New System.Windows.Forms.Padding(1)
        Me.FilterByDateFrom.Size = New System.Drawing.Size(590, 80)
        Me.FilterByDateFrom.TabIndex = 27
        Me.FilterByDateFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FilterByFileName
        '
        Me.FilterByFileName.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilterByFileName.Content = ""
        Me.FilterByFileName.Location = New System.Drawing.Point(551, 406)
        Me.FilterByFileName.Name = "FilterByFileName"
        Me.FilterByFileName.Padding = New System.Windows.Forms.Padding(1)
        Me.FilterByFileName.Size = New System.Drawing.Size(1200, 80)
        Me.FilterByFileName.TabIndex = 26
        Me.FilterByFileName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ByFileNameOptionButton
        '
        Me.ByFileNameOptionButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ByFileNameOptionButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.ByFileNameOptionButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ByFileNameOptionButton.BackColor = System.Drawing.Color.Transparent
        Me.ByFileNameOptionButton.FlatAppearance.BorderSize = 0
        Me.ByFileNameOptionButton.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.ByFileNameOptionButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ByFileNameOptionButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ByFileNameOptionButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ByFileNameOptionButton.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ByFileNameOptionButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ByFileNameOptionButton.IsSelected = False
        Me.ByFileNameOptionButton.Location = New System.Drawing.Point(118, 406)
        Me.ByFileNameOptionButton.Name = "ByFileNameOptionButton"
        Me.ByFileNameOptionButton.Size = New System.Drawing.Size(436, 80)
        Me.ByFileNameOptionButton.TabIndex = 6
        Me.ByFileNameOptionButton.TabStop = True
        Me.ByFileNameOptionButton.Text = "By File Name"
        Me.ByFileNameOptionButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ByFileNameOptionButton.UseVisualStyleBackColor = False
        '
        'FilesCreatedTodayOnlyOptionButton
        '
        Me.FilesCreatedTodayOnlyOptionButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilesCreatedTodayOnlyOptionButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.FilesCreatedTodayOnlyOptionButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FilesCreatedTodayOnlyOptionButton.BackColor = System.Drawing.Color.Transparent
        Me.FilesCreatedTodayOnlyOptionButton.FlatAppearance.BorderSize = 0
        Me.FilesCreatedTodayOnlyOptionButton.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.FilesCreatedTodayOnlyOptionButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.FilesCreatedTodayOnlyOptionButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.FilesCreatedTodayOnlyOptionButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FilesCreatedTodayOnlyOptionButton.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FilesCreatedTodayOnlyOptionButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FilesCreatedTodayOnlyOptionButton.IsSelected = False
        Me.FilesCreatedTodayOnlyOptionButton.Location = New System.Drawing.Point(118, 280)
        Me.FilesCreatedTodayOnlyOptionButton.Name = "FilesCreatedTodayOnlyOptionButton"
        Me.FilesCreatedTodayOnlyOptionButton.Size = New System.Drawing.Size(436, 80)
        Me.FilesCreatedTodayOnlyOptionButton.TabIndex = 4
        Me.FilesCreatedTodayOnlyOptionButton.TabStop = True
        Me.FilesCreatedTodayOnlyOptionButton.Text = "Files Created Today Only"
        Me.FilesCreatedTodayOnlyOptionButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.FilesCreatedTodayOnlyOptionButton.UseVisualStyleBackColor = False
        '
        'ByDateOptionButton
        '
        Me.ByDateOptionButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ByDateOptionButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.ByDateOptionButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ByDateOptionButton.BackColor = System.Drawing.Color.Transparent
        Me.ByDateOptionButton.FlatAppearance.BorderSize = 0
        Me.ByDateOptionButton.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.ByDateOptionButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ByDateOptionButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ByDateOptionButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ByDateOptionButton.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ByDateOptionButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ByDateOptionButton.IsSelected = False
        Me.ByDateOptionButton.Location = New System.Drawing.Point(118, 154)
        Me.ByDateOptionButton.Name = "ByDateOptionButton"
        Me.ByDateOptionButton.Size = New System.Drawing.Size(436, 80)
        Me.ByDateOptionButton.TabIndex = 4
        Me.ByDateOptionButton.TabStop = True
        Me.ByDateOptionButton.Text = "By Date"
        Me.ByDateOptionButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ByDateOptionButton.UseVisualStyleBackColor = False
        '
        'FilterByCycleNumberFrom
        '
        Me.FilterByCycleNumberFrom.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilterByCycleNumberFrom.BackColor = System.Drawing.Color.White
        Me.FilterByCycleNumberFrom.DecimalPlaces = 0
        Me.FilterByCycleNumberFrom.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FilterByCycleNumberFrom.IsSelected = False
        Me.FilterByCycleNumberFrom.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
        Me.FilterByCycleNumberFrom.Location = New System.Drawing.Point(551, 532)
        Me.FilterByCycleNumberFrom.Name = "FilterByCycleNumberFrom"
        Me.FilterByCycleNumberFrom.Padding = New System.Windows.Forms.Padding(1)
        Me.FilterByCycleNumberFrom.Prompt = Nothing
        Me.FilterByCycleNumberFrom.setPressureUnits = Nothing
        Me.FilterByCycleNumberFrom.Size = New System.Drawing.Size(590, 80)
        Me.FilterByCycleNumberFrom.Text = ""
        Me.FilterByCycleNumberFrom.TabIndex = 24
        '
        'FilterByDateTo
        '
        Me.FilterByDateTo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilterByDateTo.Content = ""
        Me.FilterByDateTo.Location = New System.Drawing.Point(1161, 154)
        Me.FilterByDateTo.Name = "FilterByDateTo"
        Me.FilterByDateTo.Padding = New System.Windows.Forms.Padding(1)
        Me.FilterByDateTo.Size = New System.Drawing.Size(590, 80)
        Me.FilterByDateTo.TabIndex = 28
        Me.FilterByDateTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FilterByDateToLabel
        '
        Me.FilterByDateToLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilterByDateToLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FilterByDateToLabel.Location = New System.Drawing.Point(1154, 109)
        Me.FilterByDateToLabel.Name = "FilterByDateToLabel"
        Me.FilterByDateToLabel.Size = New System.Drawing.Size(380, 42)
        Me.FilterByDateToLabel.TabIndex = 9
        Me.FilterByDateToLabel.Text = "To"
        Me.FilterByDateToLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'ByCycleNumberOptionButton
        '
        Me.ByCycleNumberOptionButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ByCycleNumberOptionButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.ByCycleNumberOptionButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ByCycleNumberOptionButton.BackColor = System.Drawing.Color.Transparent
        Me.ByCycleNumberOptionButton.FlatAppearance.BorderSize = 0
        Me.ByCycleNumberOptionButton.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.ByCycleNumberOptionButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ByCycleNumberOptionButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ByCycleNumberOptionButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ByCycleNumberOptionButton.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ByCycleNumberOptionButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ByCycleNumberOptionButton.IsSelected = False
        Me.ByCycleNumberOptionButton.Location = New System.Drawing.Point(118, 532)
        Me.ByCycleNumberOptionButton.Name = "ByCycleNumberOptionButton"
        Me.ByCycleNumberOptionButton.Size = New System.Drawing.Size(436, 80)
        Me.ByCycleNumberOptionButton.TabIndex = 5
        Me.ByCycleNumberOptionButton.TabStop = True
        Me.ByCycleNumberOptionButton.Text = "By Cycle Number"
        Me.ByCycleNumberOptionButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ByCycleNumberOptionButton.UseVisualStyleBackColor = False
        '
        'FilterByCycleNumberFromLabel
        '
        Me.FilterByCycleNumberFromLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilterByCycleNumberFromLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FilterByCycleNumberFromLabel.Location = New System.Drawing.Point(544, 489)
        Me.FilterByCycleNumberFromLabel.Name = "FilterByCycleNumberFromLabel"
        Me.FilterByCycleNumberFromLabel.Size = New System.Drawing.Size(380, 42)
        Me.FilterByCycleNumberFromLabel.TabIndex = 10
        Me.FilterByCycleNumberFromLabel.Text = "From"
        Me.FilterByCycleNumberFromLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'FilterByCycleNumberToLabel
        '
        Me.FilterByCycleNumberToLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilterByCycleNumberToLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FilterByCycleNumberToLabel.Location = New System.Drawing.Point(1154, 489)
        Me.FilterByCycleNumberToLabel.Name = "FilterByCycleNumberToLabel"
        Me.FilterByCycleNumberToLabel.Size = New System.Drawing.Size(380, 42)
        Me.FilterByCycleNumberToLabel.TabIndex = 13
        Me.FilterByCycleNumberToLabel.Text = "To"
        Me.FilterByCycleNumberToLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'FilterByCycleNumberTo
        '
        Me.FilterByCycleNumberTo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FilterByCycleNumberTo.BackColor = System.Drawing.Color.White
        Me.FilterByCycleNumberTo.DecimalPlaces = 0
        Me.FilterByCycleNumberTo.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FilterByCycleNumberTo.IsSelected = False
        Me.FilterByCycleNumberTo.Units = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Number
        Me.FilterByCycleNumberTo.Location = New System.Drawing.Point(1161, 532)
        Me.FilterByCycleNumberTo.Name = "FilterByCycleNumberTo"
        Me.FilterByCycleNumberTo.Padding = New System.Windows.Forms.Padding(1)
        Me.FilterByCycleNumberTo.Prompt = Nothing
        Me.FilterByCycleNumberTo.setPressureUnits = Nothing
        Me.FilterByCycleNumberTo.Size = New System.Drawing.Size(590, 80)
        Me.FilterByCycleNumberTo.Text = ""
        Me.FilterByCycleNumberTo.TabIndex = 25
        '
        'Panel5
        '
        Me.Panel5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Panel5.BackColor = System.Drawing.Color.LightGray
        Me.Panel5.Location = New System.Drawing.Point(118, 78)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1700, 2)
        Me.Panel5.TabIndex = 23
        '
        'NoFilterButton
        '
        Me.NoFilterButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoFilterButton.AutoSize = True
        Me.NoFilterButton.BackColor = System.Drawing.Color.White
        Me.NoFilterButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NoFilterButton.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoFilterButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.NoFilterButton.Location = New System.Drawing.Point(1715, 977)
        Me.NoFilterButton.MinimumSize = New System.Drawing.Size(120, 81)
        Me.NoFilterButton.Name = "NoFilterButton"
        Me.NoFilterButton.Size = New System.Drawing.Size(194, 81)
        Me.NoFilterButton.TabIndex = 51
        Me.NoFilterButton.Text = "No Filter"
        Me.NoFilterButton.UseVisualStyleBackColor = False
        '
        'ApplyFilterButton
        '
        Me.ApplyFilterButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplyFilterButton.AutoSize = True
        Me.ApplyFilterButton.BackColor = System.Drawing.Color.White
        Me.ApplyFilterButton.Enabled = False
        Me.ApplyFilterButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ApplyFilterButton.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyFilterButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ApplyFilterButton.Location = New System.Drawing.Point(1505, 977)
        Me.ApplyFilterButton.MinimumSize = New System.Drawing.Size(120, 81)
        Me.ApplyFilterButton.Name = "ApplyFilterButton"
        Me.ApplyFilterButton.Size = New System.Drawing.Size(194, 81)
        Me.ApplyFilterButton.TabIndex = 49
        Me.ApplyFilterButton.Text = "Apply Filter"
        Me.ApplyFilterButton.UseVisualStyleBackColor = False
        '
        'FileOpenFilterSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.NoFilterButton)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ApplyFilterButton)
        Me.Name = "FileOpenFilterSettings"
        Me.Size = New System.Drawing.Size(1920, 1080)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents NoFilterButton As UI.ActionButton
    Friend WithEvents FilterByDateFromLabel As Label
    Friend WithEvents FilterSettingsLabel As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents ApplyFilterButton As UI.ActionButton
    Friend WithEvents FilterByCycleNumberToLabel As Label
    Friend WithEvents FilterByCycleNumberFromLabel As Label
    Friend WithEvents FilterByDateToLabel As Label
    Friend WithEvents ByFileNameOptionButton As UI.OptionButton
    Friend WithEvents ByCycleNumberOptionButton As UI.OptionButton
    Friend WithEvents ByDateOptionButton As UI.OptionButton
    Friend WithEvents FilterByCycleNumberFrom As UI.ucSTDNumericInput
    Friend WithEvents FilterByCycleNumberTo As UI.ucSTDNumericInput
    Friend WithEvents FilterByFileName As LargeTextBox
    Friend WithEvents FilterByDateTo As LargeTextBox
    Friend WithEvents FilterByDateFrom As LargeTextBox
    Friend WithEvents FilesCreatedTodayOnlyOptionButton As UI.OptionButton
End Class
