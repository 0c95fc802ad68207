Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Core.UI


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(False)> _
Partial Class wizSPCalEnterRetracted
    Inherits WizardForm.WizardSPStepControl

    'Component overrides dispose to clean up the component list.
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
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.tboxScrewPosition = New ucSTDNumericInput()
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel
        tlpMain = New System.Windows.Forms.TableLayoutPanel()
        tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.ColumnCount = 1
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.Controls.Add(Me.lblMessage, 0, 0)
        tlpMain.Controls.Add(Me.tboxScrewPosition, 0, 2)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 3
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.Size = New System.Drawing.Size(1500, 700)
        tlpMain.TabIndex = 2
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Source Sans Pro", 24.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(557, 0)
        Me.lblMessage.MinimumSize = New System.Drawing.Size(0, 400)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(385, 400)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Enter Screw Position"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tboxScrewPosition
        '
        Me.tboxScrewPosition.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.tboxScrewPosition.BackColor = System.Drawing.Color.White
        Me.tboxScrewPosition.DecimalPlaces = 2
        Me.tboxScrewPosition.IsSelected = False
        Me.tboxScrewPosition.iUnits = Global.RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.MilliMeters
        Me.tboxScrewPosition.Location = New System.Drawing.Point(630, 603)
        Me.tboxScrewPosition.Name = "tboxScrewPosition"
        Me.tboxScrewPosition.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxScrewPosition.Prompt = Nothing
        Me.tboxScrewPosition.setPressureUnits = Nothing
        Me.tboxScrewPosition.Size = New System.Drawing.Size(240, 80)
        Me.tboxScrewPosition.sValue = "120.45"
        Me.tboxScrewPosition.TabIndex = 1
        '
        'wizSPCalEnterRetracted
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(tlpMain)
        Me.Name = "wizSPCalEnterRetracted"
        Me.Size = New System.Drawing.Size(1500, 700)
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblMessage As System.Windows.Forms.Label
    Private WithEvents tboxScrewPosition As RALBETO.Framework.Core.UI.ucSTDNumericInput
End Class
