Imports RALBETO.Framework.Core.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizardhGateCalibrationMaxTravel
    Inherits WizardForm.WizardStepControl

    'Control overrides dispose to clean up the component list.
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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.maxTravel = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.lblMessage, 0, 1)
        Me.tlpMain.Controls.Add(Me.maxTravel, 0, 2)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 5
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 121.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1920, 800)
        Me.tlpMain.TabIndex = 6
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Source Sans Pro", 24.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(892, 269)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(136, 41)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Message"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'maxTravel
        '
        Me.maxTravel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.maxTravel.BackColor = System.Drawing.Color.White
        Me.maxTravel.DecimalPlaces = 2
        Me.maxTravel.Enabled = False
        Me.maxTravel.IsSelected = False
        Me.maxTravel.iUnits = CType(1, RALBETO.Framework.Core.CoreEnum.StdUnitsEnum)
        Me.maxTravel.Location = New System.Drawing.Point(840, 383)
        Me.maxTravel.Name = "maxTravel"
        Me.maxTravel.Padding = New System.Windows.Forms.Padding(1)
        Me.maxTravel.Prompt = Nothing
        Me.maxTravel.setPressureUnits = Nothing
        Me.maxTravel.Size = New System.Drawing.Size(240, 61)
        Me.maxTravel.sValue = "120.45"
        Me.maxTravel.TabIndex = 2
        '
        'ucWizardhGateCalibrationMaxTravel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "ucWizardhGateCalibrationMaxTravel"
        Me.Size = New System.Drawing.Size(1920, 800)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Private WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents maxTravel As RALBETO.Framework.Core.UI.ucSTDNumericInput

End Class
