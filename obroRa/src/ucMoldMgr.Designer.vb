<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMoldMgr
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
        Me.tboxIPAddress1 = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxIPAddress2 = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxIPAddress3 = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxIPAddress4 = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblMoldServer = New System.Windows.Forms.Label()
        Me.lblMoldTag = New System.Windows.Forms.Label()
        Me.tboxIdTag = New System.Windows.Forms.Label()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.flpTop = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlLeftSide = New System.Windows.Forms.Panel()
        Me.RightSideFileList = New RALBETO.Framework.Core.RecipeManagementFileList()
        Me.tlpMain.SuspendLayout()
        Me.flpTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'tboxIPAddress1
        '
        Me.tboxIPAddress1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tboxIPAddress1.BackColor = System.Drawing.Color.White
        Me.tboxIPAddress1.DecimalPlaces = 0
        Me.tboxIPAddress1.ForeColor = System.Drawing.Color.Black
        Me.tboxIPAddress1.IsBinary = False
        Me.tboxIPAddress1.IsSelected = False
        Me.tboxIPAddress1.iUnits = Global.RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.eNoUnits
        Me.tboxIPAddress1.Location = New System.Drawing.Point(332, 0)
        Me.tboxIPAddress1.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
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
        Me.tboxIPAddress2.iUnits = Global.RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.eNoUnits
        Me.tboxIPAddress2.Location = New System.Drawing.Point(455, 0)
        Me.tboxIPAddress2.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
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
        Me.tboxIPAddress3.iUnits = Global.RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.eNoUnits
        Me.tboxIPAddress3.Location = New System.Drawing.Point(578, 0)
        Me.tboxIPAddress3.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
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
        Me.tboxIPAddress4.iUnits = Global.RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.eNoUnits
        Me.tboxIPAddress4.Location = New System.Drawing.Point(701, 0)
        Me.tboxIPAddress4.Margin = New System.Windows.Forms.Padding(0)
        Me.tboxIPAddress4.Name = "tboxIPAddress4"
        Me.tboxIPAddress4.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxIPAddress4.Prompt = Nothing
        Me.tboxIPAddress4.setPressureUnits = Nothing
        Me.tboxIPAddress4.Size = New System.Drawing.Size(120, 60)
        Me.tboxIPAddress4.sValue = "255"
        Me.tboxIPAddress4.TabIndex = 76
        '
        'lblMoldServer
        '
        Me.lblMoldServer.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMoldServer.AutoSize = True
        Me.lblMoldServer.Font = New System.Drawing.Font("Source Sans Pro", 25.0!)
        Me.lblMoldServer.Location = New System.Drawing.Point(3, 9)
        Me.lblMoldServer.Name = "lblMoldServer"
        Me.lblMoldServer.Size = New System.Drawing.Size(326, 42)
        Me.lblMoldServer.TabIndex = 2
        Me.lblMoldServer.Text = "Mold Identifier Server"
        '
        'lblMoldTag
        '
        Me.lblMoldTag.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMoldTag.AutoSize = True
        Me.lblMoldTag.Font = New System.Drawing.Font("Source Sans Pro", 25.0!)
        Me.lblMoldTag.Location = New System.Drawing.Point(841, 9)
        Me.lblMoldTag.Margin = New System.Windows.Forms.Padding(20, 0, 3, 0)
        Me.lblMoldTag.Name = "lblMoldTag"
        Me.lblMoldTag.Size = New System.Drawing.Size(364, 42)
        Me.lblMoldTag.TabIndex = 4
        Me.lblMoldTag.Text = "Mold Identifier Tagname"
        '
        'tboxIdTag
        '
        Me.tboxIdTag.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.tboxIdTag.BackColor = System.Drawing.Color.White
        Me.tboxIdTag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tboxIdTag.Font = New System.Drawing.Font("Source Sans Pro", 25.0!)
        Me.tboxIdTag.ForeColor = System.Drawing.Color.Black
        Me.tboxIdTag.Location = New System.Drawing.Point(1208, 0)
        Me.tboxIdTag.Margin = New System.Windows.Forms.Padding(0)
        Me.tboxIdTag.MinimumSize = New System.Drawing.Size(1, 60)
        Me.tboxIdTag.Name = "tboxIdTag"
        Me.tboxIdTag.Size = New System.Drawing.Size(410, 60)
        Me.tboxIdTag.TabIndex = 5
        Me.tboxIdTag.Text = "Tagname"
        Me.tboxIdTag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 49.99999!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.00001!))
        Me.tlpMain.Controls.Add(Me.flpTop, 0, 0)
        Me.tlpMain.Controls.Add(Me.pnlLeftSide, 0, 1)
        Me.tlpMain.Controls.Add(Me.RightSideFileList, 1, 1)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1770, 850)
        Me.tlpMain.TabIndex = 9
        '
        'flpTop
        '
        Me.flpTop.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.flpTop, 2)
        Me.flpTop.Controls.Add(Me.lblMoldServer)
        Me.flpTop.Controls.Add(Me.tboxIPAddress1)
        Me.flpTop.Controls.Add(Me.tboxIPAddress2)
        Me.flpTop.Controls.Add(Me.tboxIPAddress3)
        Me.flpTop.Controls.Add(Me.tboxIPAddress4)
        Me.flpTop.Controls.Add(Me.lblMoldTag)
        Me.flpTop.Controls.Add(Me.tboxIdTag)
        Me.flpTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.flpTop.Location = New System.Drawing.Point(20, 20)
        Me.flpTop.Margin = New System.Windows.Forms.Padding(20)
        Me.flpTop.Name = "flpTop"
        Me.flpTop.Size = New System.Drawing.Size(1730, 60)
        Me.flpTop.TabIndex = 7
        '
        'pnlLeftSide
        '
        Me.pnlLeftSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLeftSide.Location = New System.Drawing.Point(20, 100)
        Me.pnlLeftSide.Margin = New System.Windows.Forms.Padding(20, 0, 20, 20)
        Me.pnlLeftSide.Name = "pnlLeftSide"
        Me.pnlLeftSide.Size = New System.Drawing.Size(844, 730)
        Me.pnlLeftSide.TabIndex = 9
        '
        'RightSideFileList
        '
        Me.RightSideFileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightSideFileList.Enabled = False
        Me.RightSideFileList.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RightSideFileList.Location = New System.Drawing.Point(904, 100)
        Me.RightSideFileList.Margin = New System.Windows.Forms.Padding(20, 0, 20, 20)
        Me.RightSideFileList.Name = "RightSideFileList"
        Me.RightSideFileList.Size = New System.Drawing.Size(846, 730)
        Me.RightSideFileList.TabIndex = 71
        '
        'ucMoldMgr
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpMain)
        Me.Margin = New System.Windows.Forms.Padding(10)
        Me.Name = "ucMoldMgr"
        Me.Size = New System.Drawing.Size(1770, 850)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.flpTop.ResumeLayout(False)
        Me.flpTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents tlpMain As TableLayoutPanel
    Private WithEvents flpTop As FlowLayoutPanel
    Private WithEvents lblMoldTag As Label
    Private WithEvents lblMoldServer As Label
    Private WithEvents pnlLeftSide As Panel
    Private WithEvents RightSideFileList As RALBETO.Framework.Core.RecipeManagementFileList
    Private WithEvents tboxIdTag As Label
    Private WithEvents tboxIPAddress1 As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxIPAddress2 As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxIPAddress3 As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxIPAddress4 As RALBETO.Framework.Core.UI.ucSTDNumericInput
End Class
