<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetupSettingsSysOpsCycleData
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
        Me.lblSaveCycleDataOptions = New System.Windows.Forms.Label()
        Me.lblDeleteTracesFrom = New System.Windows.Forms.Label()
        Me.lblExtendDataCollection = New System.Windows.Forms.Label()
        Me.lblTraceSamplingRate = New System.Windows.Forms.Label()
        Me.lblMaxNumActiveTraceFiles = New System.Windows.Forms.Label()
        Me.lblMaxNumArchiveFiles = New System.Windows.Forms.Label()
        Me.lblTraceOptions = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btDeleteActiveTraces = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btDeleteBackupTraces = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btDeleteBoth = New RALBETO.Framework.Core.UI.ActionButton()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkSaveCycleData = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkStartDataCollectionMC = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkEndDataCollectionMC = New RALBETO.Framework.Core.UI.CheckBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.iMaxActiveFiles = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.iMaxArchiveFiles = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngExtendDataCollection = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngTraceSamplingRate = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSaveCycleDataOptions
        '
        Me.lblSaveCycleDataOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSaveCycleDataOptions.AutoSize = True
        Me.lblSaveCycleDataOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblSaveCycleDataOptions.Location = New System.Drawing.Point(0, 4)
        Me.lblSaveCycleDataOptions.Margin = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.lblSaveCycleDataOptions.Name = "lblSaveCycleDataOptions"
        Me.lblSaveCycleDataOptions.Size = New System.Drawing.Size(344, 36)
        Me.lblSaveCycleDataOptions.TabIndex = 7
        Me.lblSaveCycleDataOptions.Text = "Save Cycle Data Options"
        Me.lblSaveCycleDataOptions.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblDeleteTracesFrom
        '
        Me.lblDeleteTracesFrom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDeleteTracesFrom.AutoSize = True
        Me.lblDeleteTracesFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblDeleteTracesFrom.Location = New System.Drawing.Point(0, 4)
        Me.lblDeleteTracesFrom.Margin = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.lblDeleteTracesFrom.Name = "lblDeleteTracesFrom"
        Me.lblDeleteTracesFrom.Size = New System.Drawing.Size(281, 36)
        Me.lblDeleteTracesFrom.TabIndex = 7
        Me.lblDeleteTracesFrom.Text = "Delete Traces From:"
        Me.lblDeleteTracesFrom.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblExtendDataCollection
        '
        Me.lblExtendDataCollection.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblExtendDataCollection.Location = New System.Drawing.Point(20, 50)
        Me.lblExtendDataCollection.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblExtendDataCollection.Name = "lblExtendDataCollection"
        Me.lblExtendDataCollection.Size = New System.Drawing.Size(608, 66)
        Me.lblExtendDataCollection.TabIndex = 9
        Me.lblExtendDataCollection.Text = "Extend Data Collection"
        Me.lblExtendDataCollection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTraceSamplingRate
        '
        Me.lblTraceSamplingRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblTraceSamplingRate.Location = New System.Drawing.Point(20, 116)
        Me.lblTraceSamplingRate.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblTraceSamplingRate.Name = "lblTraceSamplingRate"
        Me.lblTraceSamplingRate.Size = New System.Drawing.Size(608, 60)
        Me.lblTraceSamplingRate.TabIndex = 9
        Me.lblTraceSamplingRate.Text = "Trace sampling rate"
        Me.lblTraceSamplingRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMaxNumActiveTraceFiles
        '
        Me.lblMaxNumActiveTraceFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblMaxNumActiveTraceFiles.Location = New System.Drawing.Point(20, 182)
        Me.lblMaxNumActiveTraceFiles.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblMaxNumActiveTraceFiles.Name = "lblMaxNumActiveTraceFiles"
        Me.lblMaxNumActiveTraceFiles.Size = New System.Drawing.Size(608, 66)
        Me.lblMaxNumActiveTraceFiles.TabIndex = 9
        Me.lblMaxNumActiveTraceFiles.Text = "Maximum number of Active Files to keep?"
        Me.lblMaxNumActiveTraceFiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMaxNumArchiveFiles
        '
        Me.lblMaxNumArchiveFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblMaxNumArchiveFiles.Location = New System.Drawing.Point(20, 248)
        Me.lblMaxNumArchiveFiles.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblMaxNumArchiveFiles.Name = "lblMaxNumArchiveFiles"
        Me.lblMaxNumArchiveFiles.Size = New System.Drawing.Size(608, 75)
        Me.lblMaxNumArchiveFiles.TabIndex = 9
        Me.lblMaxNumArchiveFiles.Text = "Maximum number of Backup Files to keep?"
        Me.lblMaxNumArchiveFiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTraceOptions
        '
        Me.lblTraceOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTraceOptions.AutoSize = True
        Me.lblTraceOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblTraceOptions.Location = New System.Drawing.Point(0, 4)
        Me.lblTraceOptions.Margin = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.lblTraceOptions.Name = "lblTraceOptions"
        Me.lblTraceOptions.Size = New System.Drawing.Size(201, 36)
        Me.lblTraceOptions.TabIndex = 7
        Me.lblTraceOptions.Text = "Trace Options"
        Me.lblTraceOptions.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblDeleteTracesFrom, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(516, 556)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(765, 128)
        Me.TableLayoutPanel2.TabIndex = 18
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.btDeleteActiveTraces)
        Me.FlowLayoutPanel1.Controls.Add(Me.btDeleteBackupTraces)
        Me.FlowLayoutPanel1.Controls.Add(Me.btDeleteBoth)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(20, 50)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(737, 72)
        Me.FlowLayoutPanel1.TabIndex = 8
        '
        'btDeleteActiveTraces
        '
        Me.btDeleteActiveTraces.BackColor = System.Drawing.Color.White
        Me.btDeleteActiveTraces.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btDeleteActiveTraces.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btDeleteActiveTraces.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btDeleteActiveTraces.Location = New System.Drawing.Point(0, 0)
        Me.btDeleteActiveTraces.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.btDeleteActiveTraces.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btDeleteActiveTraces.Name = "btDeleteActiveTraces"
        Me.btDeleteActiveTraces.Size = New System.Drawing.Size(240, 60)
        Me.btDeleteActiveTraces.TabIndex = 16
        Me.btDeleteActiveTraces.Text = "Active"
        Me.btDeleteActiveTraces.UseVisualStyleBackColor = False
        '
        'btDeleteBackupTraces
        '
        Me.btDeleteBackupTraces.BackColor = System.Drawing.Color.White
        Me.btDeleteBackupTraces.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btDeleteBackupTraces.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btDeleteBackupTraces.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btDeleteBackupTraces.Location = New System.Drawing.Point(246, 0)
        Me.btDeleteBackupTraces.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btDeleteBackupTraces.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btDeleteBackupTraces.Name = "btDeleteBackupTraces"
        Me.btDeleteBackupTraces.Size = New System.Drawing.Size(240, 60)
        Me.btDeleteBackupTraces.TabIndex = 16
        Me.btDeleteBackupTraces.Text = "Backup"
        Me.btDeleteBackupTraces.UseVisualStyleBackColor = False
        '
        'btDeleteBoth
        '
        Me.btDeleteBoth.BackColor = System.Drawing.Color.White
        Me.btDeleteBoth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btDeleteBoth.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btDeleteBoth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btDeleteBoth.Location = New System.Drawing.Point(492, 0)
        Me.btDeleteBoth.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btDeleteBoth.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btDeleteBoth.Name = "btDeleteBoth"
        Me.btDeleteBoth.Size = New System.Drawing.Size(240, 60)
        Me.btDeleteBoth.TabIndex = 16
        Me.btDeleteBoth.Text = "Both"
        Me.btDeleteBoth.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.lblSaveCycleDataOptions, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.chkSaveCycleData, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.chkStartDataCollectionMC, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.chkEndDataCollectionMC, 0, 3)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(960, 10)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 4
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(757, 232)
        Me.TableLayoutPanel5.TabIndex = 22
        '
        'chkSaveCycleData
        '
        Me.chkSaveCycleData.AutoSize = True
        Me.chkSaveCycleData.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSaveCycleData.FlatAppearance.BorderSize = 0
        Me.chkSaveCycleData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSaveCycleData.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkSaveCycleData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveCycleData.Location = New System.Drawing.Point(20, 50)
        Me.chkSaveCycleData.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.chkSaveCycleData.Name = "chkSaveCycleData"
        Me.chkSaveCycleData.Size = New System.Drawing.Size(276, 56)
        Me.chkSaveCycleData.TabIndex = 4
        Me.chkSaveCycleData.Text = "Save Cycle Data?"
        Me.chkSaveCycleData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveCycleData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkSaveCycleData.UseVisualStyleBackColor = False
        '
        'chkStartDataCollectionMC
        '
        Me.chkStartDataCollectionMC.AutoSize = True
        Me.chkStartDataCollectionMC.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkStartDataCollectionMC.FlatAppearance.BorderSize = 0
        Me.chkStartDataCollectionMC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkStartDataCollectionMC.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkStartDataCollectionMC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStartDataCollectionMC.Location = New System.Drawing.Point(20, 106)
        Me.chkStartDataCollectionMC.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.chkStartDataCollectionMC.Name = "chkStartDataCollectionMC"
        Me.chkStartDataCollectionMC.Size = New System.Drawing.Size(580, 56)
        Me.chkStartDataCollectionMC.TabIndex = 5
        Me.chkStartDataCollectionMC.Text = "Start Data Collection on Mold Closed Signal?"
        Me.chkStartDataCollectionMC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStartDataCollectionMC.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkStartDataCollectionMC.UseVisualStyleBackColor = False
        '
        'chkEndDataCollectionMC
        '
        Me.chkEndDataCollectionMC.AutoSize = True
        Me.chkEndDataCollectionMC.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEndDataCollectionMC.FlatAppearance.BorderSize = 0
        Me.chkEndDataCollectionMC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEndDataCollectionMC.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkEndDataCollectionMC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEndDataCollectionMC.Location = New System.Drawing.Point(20, 162)
        Me.chkEndDataCollectionMC.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.chkEndDataCollectionMC.Name = "chkEndDataCollectionMC"
        Me.chkEndDataCollectionMC.Size = New System.Drawing.Size(572, 56)
        Me.chkEndDataCollectionMC.TabIndex = 6
        Me.chkEndDataCollectionMC.Text = "End Data Collection on Mold Closed Signal?"
        Me.chkEndDataCollectionMC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEndDataCollectionMC.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkEndDataCollectionMC.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.88036!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.11964!))
        Me.TableLayoutPanel6.Controls.Add(Me.lblTraceOptions, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.lblExtendDataCollection, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.lblTraceSamplingRate, 0, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.lblMaxNumActiveTraceFiles, 0, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.iMaxActiveFiles, 1, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.iMaxArchiveFiles, 1, 4)
        Me.TableLayoutPanel6.Controls.Add(Me.sngExtendDataCollection, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.sngTraceSamplingRate, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.lblMaxNumArchiveFiles, 0, 4)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(32, 10)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 5
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(886, 323)
        Me.TableLayoutPanel6.TabIndex = 23
        '
        'iMaxActiveFiles
        '
        Me.iMaxActiveFiles.BackColor = System.Drawing.Color.White
        Me.iMaxActiveFiles.DecimalPlaces = 2
        Me.iMaxActiveFiles.ForeColor = System.Drawing.Color.Black
        Me.iMaxActiveFiles.IsSelected = False
        Me.iMaxActiveFiles.iUnits = CType(0, Byte)
        Me.iMaxActiveFiles.Location = New System.Drawing.Point(631, 185)
        Me.iMaxActiveFiles.Name = "iMaxActiveFiles"
        Me.iMaxActiveFiles.Padding = New System.Windows.Forms.Padding(1)
        Me.iMaxActiveFiles.Prompt = Nothing
        Me.iMaxActiveFiles.setPressureUnits = Nothing
        Me.iMaxActiveFiles.Size = New System.Drawing.Size(240, 60)
        Me.iMaxActiveFiles.sValue = "1000"
        Me.iMaxActiveFiles.TabIndex = 14
        '
        'iMaxArchiveFiles
        '
        Me.iMaxArchiveFiles.BackColor = System.Drawing.Color.White
        Me.iMaxArchiveFiles.DecimalPlaces = 2
        Me.iMaxArchiveFiles.ForeColor = System.Drawing.Color.Black
        Me.iMaxArchiveFiles.IsSelected = False
        Me.iMaxArchiveFiles.iUnits = CType(0, Byte)
        Me.iMaxArchiveFiles.Location = New System.Drawing.Point(631, 251)
        Me.iMaxArchiveFiles.Name = "iMaxArchiveFiles"
        Me.iMaxArchiveFiles.Padding = New System.Windows.Forms.Padding(1)
        Me.iMaxArchiveFiles.Prompt = Nothing
        Me.iMaxArchiveFiles.setPressureUnits = Nothing
        Me.iMaxArchiveFiles.Size = New System.Drawing.Size(240, 60)
        Me.iMaxArchiveFiles.sValue = "1000"
        Me.iMaxArchiveFiles.TabIndex = 11
        '
        'sngExtendDataCollection
        '
        Me.sngExtendDataCollection.AllowNegative = False
        Me.sngExtendDataCollection.BackColor = System.Drawing.Color.White
        Me.sngExtendDataCollection.DecimalPlaces = 2
        Me.sngExtendDataCollection.ForeColor = System.Drawing.Color.Black
        Me.sngExtendDataCollection.IsSelected = False
        Me.sngExtendDataCollection.iUnits = CType(2, Byte)
        Me.sngExtendDataCollection.Location = New System.Drawing.Point(631, 53)
        Me.sngExtendDataCollection.Name = "sngExtendDataCollection"
        Me.sngExtendDataCollection.Padding = New System.Windows.Forms.Padding(1)
        Me.sngExtendDataCollection.Prompt = Nothing
        Me.sngExtendDataCollection.setPressureUnits = Nothing
        Me.sngExtendDataCollection.Size = New System.Drawing.Size(240, 60)
        Me.sngExtendDataCollection.sValue = "1"
        Me.sngExtendDataCollection.TabIndex = 12
        '
        'sngTraceSamplingRate
        '
        Me.sngTraceSamplingRate.BackColor = System.Drawing.Color.White
        Me.sngTraceSamplingRate.DecimalPlaces = 2
        Me.sngTraceSamplingRate.ForeColor = System.Drawing.Color.Black
        Me.sngTraceSamplingRate.IsSelected = False
        Me.sngTraceSamplingRate.iUnits = CType(2, Byte)
        Me.sngTraceSamplingRate.Location = New System.Drawing.Point(631, 119)
        Me.sngTraceSamplingRate.Name = "sngTraceSamplingRate"
        Me.sngTraceSamplingRate.Padding = New System.Windows.Forms.Padding(1)
        Me.sngTraceSamplingRate.Prompt = Nothing
        Me.sngTraceSamplingRate.setPressureUnits = Nothing
        Me.sngTraceSamplingRate.Size = New System.Drawing.Size(240, 60)
        Me.sngTraceSamplingRate.sValue = "0.040"
        Me.sngTraceSamplingRate.TabIndex = 13
        '
        'ucSetupSettingsSysOpsCycleData
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel6)
        Me.Controls.Add(Me.TableLayoutPanel5)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucSetupSettingsSysOpsCycleData"
        Me.Size = New System.Drawing.Size(1700, 724)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents chkSaveCycleData As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents chkStartDataCollectionMC As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents chkEndDataCollectionMC As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents lblSaveCycleDataOptions As System.Windows.Forms.Label
    Private WithEvents lblDeleteTracesFrom As System.Windows.Forms.Label
    Private WithEvents lblExtendDataCollection As System.Windows.Forms.Label
    Private WithEvents lblTraceSamplingRate As System.Windows.Forms.Label
    Private WithEvents lblMaxNumActiveTraceFiles As System.Windows.Forms.Label
    Private WithEvents lblMaxNumArchiveFiles As System.Windows.Forms.Label
    Private WithEvents lblTraceOptions As System.Windows.Forms.Label
    Private WithEvents iMaxArchiveFiles As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents sngExtendDataCollection As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents sngTraceSamplingRate As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents iMaxActiveFiles As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents btDeleteActiveTraces As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btDeleteBackupTraces As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btDeleteBoth As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TableLayoutPanel6 As TableLayoutPanel
End Class
