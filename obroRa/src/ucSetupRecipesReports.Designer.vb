<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucSetupRecipesReports
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                RemoveHandler RALBETO.Framework.Core.Language.LanguageChanged, AddressOf _I18NUpdate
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel
        Me.flpMainMenu = New System.Windows.Forms.FlowLayoutPanel
        Me.btProcessSettings = New RALBETO.Framework.Core.UI.MenuButton
        Me.btImmSettings = New RALBETO.Framework.Core.UI.MenuButton
        Me.btMoldSettings = New RALBETO.Framework.Core.UI.MenuButton
        Me.btSwSettings = New RALBETO.Framework.Core.UI.MenuButton
        Me.btMotorSettings = New RALBETO.Framework.Core.UI.MenuButton
        Me.btAnalogInputs = New RALBETO.Framework.Core.UI.MenuButton
        Me.ReportViewer1 = New RALBETO.Framework.Core.ReportViewer
        tlpMain = New System.Windows.Forms.TableLayoutPanel
        tlpMain.SuspendLayout()
        Me.flpMainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.ColumnCount = 3
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.Controls.Add(Me.flpMainMenu, 1, 1)
        tlpMain.Controls.Add(Me.ReportViewer1, 1, 2)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Margin = New System.Windows.Forms.Padding(0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 4
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.Size = New System.Drawing.Size(1798, 915)
        tlpMain.TabIndex = 0
        '
        'flpMainMenu
        '
        Me.flpMainMenu.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.flpMainMenu.AutoSize = True
        Me.flpMainMenu.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpMainMenu.Controls.Add(Me.btProcessSettings)
        Me.flpMainMenu.Controls.Add(Me.btImmSettings)
        Me.flpMainMenu.Controls.Add(Me.btMoldSettings)
        Me.flpMainMenu.Controls.Add(Me.btSwSettings)
        Me.flpMainMenu.Controls.Add(Me.btMotorSettings)
        Me.flpMainMenu.Controls.Add(Me.btAnalogInputs)
        Me.flpMainMenu.Location = New System.Drawing.Point(154, 10)
        Me.flpMainMenu.Margin = New System.Windows.Forms.Padding(0)
        Me.flpMainMenu.Name = "flpMainMenu"
        Me.flpMainMenu.Size = New System.Drawing.Size(1490, 60)
        Me.flpMainMenu.TabIndex = 2
        '
        'btProcessSettings
        '
        Me.btProcessSettings.BackColor = System.Drawing.Color.White
        Me.btProcessSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btProcessSettings.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btProcessSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btProcessSettings.IsSelected = False
        Me.btProcessSettings.Location = New System.Drawing.Point(0, 0)
        Me.btProcessSettings.Margin = New System.Windows.Forms.Padding(0)
        Me.btProcessSettings.Name = "btProcessSettings"
        Me.btProcessSettings.Size = New System.Drawing.Size(240, 60)
        Me.btProcessSettings.TabIndex = 2
        Me.btProcessSettings.Text = "Process Settings"
        Me.btProcessSettings.UseVisualStyleBackColor = True
        '
        'btImmSettings
        '
        Me.btImmSettings.BackColor = System.Drawing.Color.White
        Me.btImmSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btImmSettings.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btImmSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btImmSettings.IsSelected = False
        Me.btImmSettings.Location = New System.Drawing.Point(250, 0)
        Me.btImmSettings.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btImmSettings.Name = "btImmSettings"
        Me.btImmSettings.Size = New System.Drawing.Size(240, 60)
        Me.btImmSettings.TabIndex = 2
        Me.btImmSettings.Text = "Installed Signals"
        Me.btImmSettings.UseVisualStyleBackColor = True
        '
        'btMoldSettings
        '
        Me.btMoldSettings.BackColor = System.Drawing.Color.White
        Me.btMoldSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btMoldSettings.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btMoldSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btMoldSettings.IsSelected = False
        Me.btMoldSettings.Location = New System.Drawing.Point(500, 0)
        Me.btMoldSettings.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btMoldSettings.Name = "btMoldSettings"
        Me.btMoldSettings.Size = New System.Drawing.Size(240, 60)
        Me.btMoldSettings.TabIndex = 2
        Me.btMoldSettings.Text = "Mold Settings"
        Me.btMoldSettings.UseVisualStyleBackColor = True
        '
        'btSwSettings
        '
        Me.btSwSettings.BackColor = System.Drawing.Color.White
        Me.btSwSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSwSettings.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btSwSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btSwSettings.IsSelected = False
        Me.btSwSettings.Location = New System.Drawing.Point(750, 0)
        Me.btSwSettings.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btSwSettings.Name = "btSwSettings"
        Me.btSwSettings.Size = New System.Drawing.Size(240, 60)
        Me.btSwSettings.TabIndex = 2
        Me.btSwSettings.Text = "Software Options"
        Me.btSwSettings.UseVisualStyleBackColor = True
        '
        'btMotorSettings
        '
        Me.btMotorSettings.BackColor = System.Drawing.Color.White
        Me.btMotorSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btMotorSettings.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btMotorSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btMotorSettings.IsSelected = False
        Me.btMotorSettings.Location = New System.Drawing.Point(1000, 0)
        Me.btMotorSettings.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btMotorSettings.Name = "btMotorSettings"
        Me.btMotorSettings.Size = New System.Drawing.Size(240, 60)
        Me.btMotorSettings.TabIndex = 2
        Me.btMotorSettings.Text = "Motor Settings"
        Me.btMotorSettings.UseVisualStyleBackColor = True
        '
        'btAnalogInputs
        '
        Me.btAnalogInputs.BackColor = System.Drawing.Color.White
        Me.btAnalogInputs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btAnalogInputs.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btAnalogInputs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btAnalogInputs.IsSelected = False
        Me.btAnalogInputs.Location = New System.Drawing.Point(1250, 0)
        Me.btAnalogInputs.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btAnalogInputs.Name = "btAnalogInputs"
        Me.btAnalogInputs.Size = New System.Drawing.Size(240, 60)
        Me.btAnalogInputs.TabIndex = 4
        Me.btAnalogInputs.Text = "Analog Inputs"
        Me.btAnalogInputs.UseVisualStyleBackColor = True
        '
        'ReportViewer1
        '
        Me.ReportViewer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer1.Location = New System.Drawing.Point(20, 70)
        Me.ReportViewer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Padding = New System.Windows.Forms.Padding(4)
        Me.ReportViewer1.ReportContent = Nothing
        Me.ReportViewer1.Size = New System.Drawing.Size(1758, 835)
        Me.ReportViewer1.TabIndex = 3
        '
        'ucSetupRecipesReports
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(tlpMain)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucSetupRecipesReports"
        Me.Size = New System.Drawing.Size(1798, 915)
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        Me.flpMainMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btProcessSettings As RALBETO.Framework.Core.UI.MenuButton
    Private WithEvents btMoldSettings As RALBETO.Framework.Core.UI.MenuButton
    Private WithEvents btImmSettings As RALBETO.Framework.Core.UI.MenuButton
    Private WithEvents flpMainMenu As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents btSwSettings As RALBETO.Framework.Core.UI.MenuButton
    Private WithEvents btMotorSettings As RALBETO.Framework.Core.UI.MenuButton
    Private WithEvents btAnalogInputs As RALBETO.Framework.Core.UI.MenuButton
    Friend WithEvents ReportViewer1 As RALBETO.Framework.Core.ReportViewer

End Class
