<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecipeManagementFileList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                RemoveHandler Language.LanguageChanged, _languageChanged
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
        Me.FileTable = New RALBETO.Framework.Core.UI.ScrollableTableV2()
        Me.tlpNavigation = New System.Windows.Forms.TableLayoutPanel()
        Me.btnNewDirectory = New System.Windows.Forms.Button()
        Me.BreadCrumbs = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Button()
        Dim tlpMain As TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        tlpMain.SuspendLayout()
        Me.tlpNavigation.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.ColumnCount = 1
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.Controls.Add(Me.FileTable, 0, 1)
        tlpMain.Controls.Add(Me.tlpNavigation, 0, 0)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Margin = New System.Windows.Forms.Padding(0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 2
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.Size = New System.Drawing.Size(652, 428)
        tlpMain.TabIndex = 71
        '
        'FileTable
        '
        Me.FileTable.AllowDrop = True
        Me.FileTable.ColumnDefinitions = New RALBETO.Framework.Core.UI.ScrollableTableV2.ColumnDefinition(-1) {}
        Me.FileTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileTable.Font = New System.Drawing.Font("Source Sans Pro", 27.75!)
        Me.FileTable.HeaderFont = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileTable.HeaderHeight = 80
        Me.FileTable.Location = New System.Drawing.Point(0, 63)
        Me.FileTable.Margin = New System.Windows.Forms.Padding(0)
        Me.FileTable.Name = "FileTable"
        Me.FileTable.RowHeight = 100
        Me.FileTable.Size = New System.Drawing.Size(652, 365)
        Me.FileTable.TabIndex = 70
        '
        'tlpNavigation
        '
        Me.tlpNavigation.AutoSize = True
        Me.tlpNavigation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpNavigation.ColumnCount = 3
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNavigation.Controls.Add(Me.btnNewDirectory, 1, 0)
        Me.tlpNavigation.Controls.Add(Me.BreadCrumbs, 2, 0)
        Me.tlpNavigation.Controls.Add(Me.btnBack, 0, 0)
        Me.tlpNavigation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpNavigation.Location = New System.Drawing.Point(0, 0)
        Me.tlpNavigation.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpNavigation.Name = "tlpNavigation"
        Me.tlpNavigation.RowCount = 1
        Me.tlpNavigation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNavigation.Size = New System.Drawing.Size(652, 63)
        Me.tlpNavigation.TabIndex = 78
        Me.tlpNavigation.Visible = False
        '
        'btnNewDirectory
        '
        Me.btnNewDirectory.Location = New System.Drawing.Point(66, 0)
        Me.btnNewDirectory.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.btnNewDirectory.Name = "btnNewDirectory"
        Me.btnNewDirectory.Size = New System.Drawing.Size(63, 63)
        Me.btnNewDirectory.TabIndex = 3
        Me.btnNewDirectory.Text = "New Directory"
        Me.btnNewDirectory.UseVisualStyleBackColor = True
        '
        'BreadCrumbs
        '
        Me.BreadCrumbs.BackColor = System.Drawing.Color.Transparent
        Me.BreadCrumbs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BreadCrumbs.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BreadCrumbs.ForeColor = System.Drawing.Color.Black
        Me.BreadCrumbs.Location = New System.Drawing.Point(132, 0)
        Me.BreadCrumbs.Margin = New System.Windows.Forms.Padding(0)
        Me.BreadCrumbs.Name = "BreadCrumbs"
        Me.BreadCrumbs.Size = New System.Drawing.Size(520, 63)
        Me.BreadCrumbs.TabIndex = 77
        Me.BreadCrumbs.Text = "Current directory"
        Me.BreadCrumbs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(0, 0)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(63, 63)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'RecipeManagementFileList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(tlpMain)
        Me.Name = "RecipeManagementFileList"
        Me.Size = New System.Drawing.Size(652, 428)
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        Me.tlpNavigation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents FileTable As UI.ScrollableTableV2
    Private WithEvents BreadCrumbs As Label
    Private WithEvents tlpNavigation As TableLayoutPanel
    Private WithEvents btnNewDirectory As Button
    Private WithEvents btnBack As Button
End Class
