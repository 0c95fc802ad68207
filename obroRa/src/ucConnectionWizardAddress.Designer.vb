<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucConnectionWizardAddress
    Inherits obroRa.frmConnectionWizard.WizardPanel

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
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.tboxIPAddress1 = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxIPAddress2 = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxIPAddress3 = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxIPAddress4 = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.btnPing = New RALBETO.Framework.Core.UI.ActionButton()
        Me.lblPingResult = New System.Windows.Forms.Label()
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel
        tlpMain = New System.Windows.Forms.TableLayoutPanel()
        tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.AutoSize = True
        tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpMain.ColumnCount = 4
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.Controls.Add(Me.lblInstructions, 0, 0)
        tlpMain.Controls.Add(Me.tboxIPAddress1, 0, 2)
        tlpMain.Controls.Add(Me.tboxIPAddress2, 1, 2)
        tlpMain.Controls.Add(Me.tboxIPAddress3, 2, 2)
        tlpMain.Controls.Add(Me.tboxIPAddress4, 3, 2)
        tlpMain.Controls.Add(Me.btnPing, 0, 4)
        tlpMain.Controls.Add(Me.lblPingResult, 0, 5)
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Margin = New System.Windows.Forms.Padding(0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 6
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.Size = New System.Drawing.Size(504, 247)
        tlpMain.TabIndex = 3
        '
        'lblInstructions
        '
        Me.lblInstructions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblInstructions.AutoSize = True
        tlpMain.SetColumnSpan(Me.lblInstructions, 4)
        Me.lblInstructions.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblInstructions.Location = New System.Drawing.Point(42, 3)
        Me.lblInstructions.Margin = New System.Windows.Forms.Padding(3)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(419, 36)
        Me.lblInstructions.TabIndex = 1
        Me.lblInstructions.Text = "Set the IP address of the controller"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tboxIPAddress1
        '
        Me.tboxIPAddress1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tboxIPAddress1.BackColor = System.Drawing.Color.White
        Me.tboxIPAddress1.DecimalPlaces = 0
        Me.tboxIPAddress1.ForeColor = System.Drawing.Color.Black
        Me.tboxIPAddress1.IsBinary = False
        Me.tboxIPAddress1.IsSelected = False
        Me.tboxIPAddress1.iUnits = CType(6, RALBETO.Framework.Core.CoreEnum.StdUnitsEnum)
        Me.tboxIPAddress1.Location = New System.Drawing.Point(3, 65)
        Me.tboxIPAddress1.Name = "tboxIPAddress1"
        Me.tboxIPAddress1.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxIPAddress1.Prompt = Nothing
        Me.tboxIPAddress1.setPressureUnits = Nothing
        Me.tboxIPAddress1.Size = New System.Drawing.Size(120, 60)
        Me.tboxIPAddress1.sValue = "255"
        Me.tboxIPAddress1.TabIndex = 73
        '
        'tboxIPAddress2
        '
        Me.tboxIPAddress2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tboxIPAddress2.BackColor = System.Drawing.Color.White
        Me.tboxIPAddress2.DecimalPlaces = 0
        Me.tboxIPAddress2.ForeColor = System.Drawing.Color.Black
        Me.tboxIPAddress2.IsBinary = False
        Me.tboxIPAddress2.IsSelected = False
        Me.tboxIPAddress2.iUnits = CType(6, RALBETO.Framework.Core.CoreEnum.StdUnitsEnum)
        Me.tboxIPAddress2.Location = New System.Drawing.Point(129, 65)
        Me.tboxIPAddress2.Name = "tboxIPAddress2"
        Me.tboxIPAddress2.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxIPAddress2.Prompt = Nothing
        Me.tboxIPAddress2.setPressureUnits = Nothing
        Me.tboxIPAddress2.Size = New System.Drawing.Size(120, 60)
        Me.tboxIPAddress2.sValue = "255"
        Me.tboxIPAddress2.TabIndex = 74
        '
        'tboxIPAddress3
        '
        Me.tboxIPAddress3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tboxIPAddress3.BackColor = System.Drawing.Color.White
        Me.tboxIPAddress3.DecimalPlaces = 0
        Me.tboxIPAddress3.ForeColor = System.Drawing.Color.Black
        Me.tboxIPAddress3.IsBinary = False
        Me.tboxIPAddress3.IsSelected = False
        Me.tboxIPAddress3.iUnits = CType(6, RALBETO.Framework.Core.CoreEnum.StdUnitsEnum)
        Me.tboxIPAddress3.Location = New System.Drawing.Point(255, 65)
        Me.tboxIPAddress3.Name = "tboxIPAddress3"
        Me.tboxIPAddress3.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxIPAddress3.Prompt = Nothing
        Me.tboxIPAddress3.setPressureUnits = Nothing
        Me.tboxIPAddress3.Size = New System.Drawing.Size(120, 60)
        Me.tboxIPAddress3.sValue = "255"
        Me.tboxIPAddress3.TabIndex = 75
        '
        'tboxIPAddress4
        '
        Me.tboxIPAddress4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tboxIPAddress4.BackColor = System.Drawing.Color.White
        Me.tboxIPAddress4.DecimalPlaces = 0
        Me.tboxIPAddress4.ForeColor = System.Drawing.Color.Black
        Me.tboxIPAddress4.IsBinary = False
        Me.tboxIPAddress4.IsSelected = False
        Me.tboxIPAddress4.iUnits = CType(6, RALBETO.Framework.Core.CoreEnum.StdUnitsEnum)
        Me.tboxIPAddress4.Location = New System.Drawing.Point(381, 65)
        Me.tboxIPAddress4.Name = "tboxIPAddress4"
        Me.tboxIPAddress4.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxIPAddress4.Prompt = Nothing
        Me.tboxIPAddress4.setPressureUnits = Nothing
        Me.tboxIPAddress4.Size = New System.Drawing.Size(120, 60)
        Me.tboxIPAddress4.sValue = "255"
        Me.tboxIPAddress4.TabIndex = 76
        '
        'btnPing
        '
        Me.btnPing.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPing.BackColor = System.Drawing.Color.White
        tlpMain.SetColumnSpan(Me.btnPing, 4)
        Me.btnPing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPing.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnPing.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnPing.Location = New System.Drawing.Point(155, 151)
        Me.btnPing.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnPing.Name = "btnPing"
        Me.btnPing.Size = New System.Drawing.Size(194, 60)
        Me.btnPing.TabIndex = 77
        Me.btnPing.Text = "Test"
        Me.btnPing.UseVisualStyleBackColor = False
        '
        'lblPingResult
        '
        Me.lblPingResult.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPingResult.AutoSize = True
        tlpMain.SetColumnSpan(Me.lblPingResult, 4)
        Me.lblPingResult.Font = New System.Drawing.Font("Source Sans Pro", 21.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblPingResult.Location = New System.Drawing.Point(171, 217)
        Me.lblPingResult.Margin = New System.Windows.Forms.Padding(3)
        Me.lblPingResult.Name = "lblPingResult"
        Me.lblPingResult.Size = New System.Drawing.Size(161, 27)
        Me.lblPingResult.TabIndex = 78
        Me.lblPingResult.Text = "Pinged controller"
        Me.lblPingResult.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucConnectionWizardAddress
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(tlpMain)
        Me.Name = "ucConnectionWizardAddress"
        Me.Size = New System.Drawing.Size(504, 247)
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents lblInstructions As System.Windows.Forms.Label
    Private WithEvents tboxIPAddress1 As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxIPAddress2 As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxIPAddress3 As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxIPAddress4 As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents btnPing As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents lblPingResult As System.Windows.Forms.Label
End Class
