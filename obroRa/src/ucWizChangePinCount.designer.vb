<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizChangePinCount
    Inherits WizardForm.WizardStepControl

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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tboxMoldPins = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblMaxPins = New System.Windows.Forms.Label()
        Me.lblMaxPinsAvailable = New System.Windows.Forms.Label()
        Me.lblPinsOnMold = New System.Windows.Forms.Label()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.tboxMoldPins, 1, 1)
        Me.tlpMain.Controls.Add(Me.lblMaxPins, 1, 0)
        Me.tlpMain.Controls.Add(Me.lblMaxPinsAvailable, 0, 0)
        Me.tlpMain.Controls.Add(Me.lblPinsOnMold, 0, 1)
        Me.tlpMain.Location = New System.Drawing.Point(572, 333)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(624, 171)
        Me.tlpMain.TabIndex = 1
        '
        'tboxMoldPins
        '
        Me.tboxMoldPins.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.tboxMoldPins.BackColor = System.Drawing.Color.White
        Me.tboxMoldPins.DecimalPlaces = CType(0, Short)
        Me.tboxMoldPins.ForeColor = System.Drawing.Color.Black
        Me.tboxMoldPins.IsSelected = False
        Me.tboxMoldPins.iUnits = CType(0, Byte)
        Me.tboxMoldPins.Location = New System.Drawing.Point(381, 87)
        Me.tboxMoldPins.Margin = New System.Windows.Forms.Padding(4)
        Me.tboxMoldPins.Name = "tboxMoldPins"
        Me.tboxMoldPins.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxMoldPins.Prompt = Nothing
        Me.tboxMoldPins.setPressureUnits = Nothing
        Me.tboxMoldPins.Size = New System.Drawing.Size(239, 80)
        Me.tboxMoldPins.sValue = "4"
        Me.tboxMoldPins.TabIndex = 76
        '
        'lblMaxPins
        '
        Me.lblMaxPins.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMaxPins.AutoSize = True
        Me.lblMaxPins.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxPins.Location = New System.Drawing.Point(469, 4)
        Me.lblMaxPins.Margin = New System.Windows.Forms.Padding(4)
        Me.lblMaxPins.Name = "lblMaxPins"
        Me.lblMaxPins.Size = New System.Drawing.Size(62, 75)
        Me.lblMaxPins.TabIndex = 75
        Me.lblMaxPins.Text = "8"
        '
        'lblMaxPinsAvailable
        '
        Me.lblMaxPinsAvailable.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblMaxPinsAvailable.AutoSize = True
        Me.lblMaxPinsAvailable.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxPinsAvailable.Location = New System.Drawing.Point(4, 20)
        Me.lblMaxPinsAvailable.Margin = New System.Windows.Forms.Padding(4)
        Me.lblMaxPinsAvailable.Name = "lblMaxPinsAvailable"
        Me.lblMaxPinsAvailable.Size = New System.Drawing.Size(369, 42)
        Me.lblMaxPinsAvailable.TabIndex = 72
        Me.lblMaxPinsAvailable.Text = "Maximum Pins Available:"
        '
        'lblPinsOnMold
        '
        Me.lblPinsOnMold.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblPinsOnMold.AutoSize = True
        Me.lblPinsOnMold.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPinsOnMold.Location = New System.Drawing.Point(164, 106)
        Me.lblPinsOnMold.Margin = New System.Windows.Forms.Padding(4)
        Me.lblPinsOnMold.Name = "lblPinsOnMold"
        Me.lblPinsOnMold.Size = New System.Drawing.Size(209, 42)
        Me.lblPinsOnMold.TabIndex = 73
        Me.lblPinsOnMold.Text = "Pins on Mold:"
        '
        'ucWizChangePinCount
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "ucWizChangePinCount"
        Me.Size = New System.Drawing.Size(1900, 870)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents tboxMoldPins As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblMaxPins As System.Windows.Forms.Label
    Private WithEvents lblMaxPinsAvailable As System.Windows.Forms.Label
    Private WithEvents lblPinsOnMold As System.Windows.Forms.Label
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel

End Class
