Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizMoldPicture2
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    Friend WithEvents WizMoldPicture2BlankPicture As System.Windows.Forms.Label
    Friend WithEvents pnlFromFile As System.Windows.Forms.Panel
    Friend WithEvents pnlCamera As System.Windows.Forms.Panel
    Friend WithEvents WizMoldPictureInstructions As System.Windows.Forms.Label
    Friend WithEvents FileOpen1 As RALBETO.Framework.Core.FileOpen

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucWizMoldPicture2))
        Me.WizMoldPicture2BlankPicture = New System.Windows.Forms.Label()
        Me.pnlFromFile = New System.Windows.Forms.Panel()
        Me.FileOpen1 = New RALBETO.Framework.Core.FileOpen()
        Me.pnlCamera = New System.Windows.Forms.Panel()
        Me.WizMoldPictureInstructions = New System.Windows.Forms.Label()
        Me.pnlFromFile.SuspendLayout()
        Me.pnlCamera.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizMoldPicture2BlankPicture
        '
        Me.WizMoldPicture2BlankPicture.BackColor = System.Drawing.Color.White
        Me.WizMoldPicture2BlankPicture.Font = New System.Drawing.Font("Source Sans Pro", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizMoldPicture2BlankPicture.Location = New System.Drawing.Point(649, 317)
        Me.WizMoldPicture2BlankPicture.Name = "WizMoldPicture2BlankPicture"
        Me.WizMoldPicture2BlankPicture.Size = New System.Drawing.Size(656, 293)
        Me.WizMoldPicture2BlankPicture.TabIndex = 0
        Me.WizMoldPicture2BlankPicture.Text = "Picture will be blank." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click " & _
    "next to countine."
        Me.WizMoldPicture2BlankPicture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.WizMoldPicture2BlankPicture.Visible = False
        '
        'pnlFromFile
        '
        Me.pnlFromFile.Controls.Add(Me.FileOpen1)
        Me.pnlFromFile.Location = New System.Drawing.Point(3, 17)
        Me.pnlFromFile.Name = "pnlFromFile"
        Me.pnlFromFile.Size = New System.Drawing.Size(1750, 870)
        Me.pnlFromFile.TabIndex = 2
        '
        'FileOpen1
        '
        Me.FileOpen1.ApplyFilterText = Nothing
        Me.FileOpen1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.FileOpen1.ByCycleNumberText = Nothing
        Me.FileOpen1.ByDateText = Nothing
        Me.FileOpen1.ByFileNameText = Nothing
        Me.FileOpen1.CancelText = Nothing
        Me.FileOpen1.ClearSelectionText = Nothing
        Me.FileOpen1.DefaultDirectory = Nothing
        Me.FileOpen1.DisplayCycleFilter = False
        Me.FileOpen1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileOpen1.EnterDateToFilterByText = Nothing
        Me.FileOpen1.EnterFileNameToFilterByText = Nothing
        Me.FileOpen1.ExcludeBy = ""
        Me.FileOpen1.FilesCreatedTodayOnlyText = Nothing
        Me.FileOpen1.FilterSettingsText = Nothing
        Me.FileOpen1.FilterText = Nothing
        Me.FileOpen1.FromText = Nothing
        Me.FileOpen1.InitialDirectory = Nothing
        Me.FileOpen1.InvalidCycleNumberText = Nothing
        Me.FileOpen1.InvalidDateText = Nothing
        Me.FileOpen1.InvalidFileNameText = Nothing
        Me.FileOpen1.IsWizard = True
        Me.FileOpen1.Location = New System.Drawing.Point(0, 0)
        Me.FileOpen1.MultiSelect = False
        Me.FileOpen1.MustBeInListViewToNavigateText = Nothing
        Me.FileOpen1.Name = "FileOpen1"
        Me.FileOpen1.NavigateFolders = False
        Me.FileOpen1.NavigateImages = False
        Me.FileOpen1.NoFilterText = Nothing
        Me.FileOpen1.OpenText = Nothing
        Me.FileOpen1.Result = System.Windows.Forms.DialogResult.None
        Me.FileOpen1.SelectAllText = Nothing
        Me.FileOpen1.SelectedFiles = Nothing
        Me.FileOpen1.SelectedFolder = Nothing
        Me.FileOpen1.ShowDetailsText = Nothing
        Me.FileOpen1.ShowDiskText = Nothing
        Me.FileOpen1.ShowGridText = Nothing
        Me.FileOpen1.ShowListText = Nothing
        Me.FileOpen1.ShowUsbText = Nothing
        Me.FileOpen1.Size = New System.Drawing.Size(1750, 870)
        Me.FileOpen1.TabIndex = 2
        Me.FileOpen1.ToText = Nothing
        '
        'pnlCamera
        '
        Me.pnlCamera.Controls.Add(Me.WizMoldPictureInstructions)
        Me.pnlCamera.Location = New System.Drawing.Point(1772, 17)
        Me.pnlCamera.Name = "pnlCamera"
        Me.pnlCamera.Size = New System.Drawing.Size(1432, 816)
        Me.pnlCamera.TabIndex = 3
        '
        'WizMoldPictureInstructions
        '
        Me.WizMoldPictureInstructions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.WizMoldPictureInstructions.AutoSize = True
        Me.WizMoldPictureInstructions.Font = New System.Drawing.Font("Source Sans Pro", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizMoldPictureInstructions.Location = New System.Drawing.Point(67, 41)
        Me.WizMoldPictureInstructions.Name = "WizMoldPictureInstructions"
        Me.WizMoldPictureInstructions.Size = New System.Drawing.Size(1254, 736)
        Me.WizMoldPictureInstructions.TabIndex = 4
        Me.WizMoldPictureInstructions.Text = resources.GetString("WizMoldPictureInstructions.Text")
        Me.WizMoldPictureInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucWizMoldPicture2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlCamera)
        Me.Controls.Add(Me.pnlFromFile)
        Me.Controls.Add(Me.WizMoldPicture2BlankPicture)
        Me.Name = "ucWizMoldPicture2"
        Me.Size = New System.Drawing.Size(1920, 905)
        Me.pnlFromFile.ResumeLayout(False)
        Me.pnlCamera.ResumeLayout(False)
        Me.pnlCamera.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
