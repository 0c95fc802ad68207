<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(False)> _
Partial Class wizPurgeNozzleProcess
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ucMoldMap = New RALBETO.Framework.Core.UI.MoldMap()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ucMoldMap
        '
        Me.ucMoldMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucMoldMap.Name = "ucMoldMap"
        Me.ucMoldMap.TabIndex = 0
        '
        'lblMessage
        '
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMessage.Height = 80
        Me.lblMessage.Font = New System.Drawing.Font("Source Sans Pro", 20.0!)
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.TabIndex = 1
        Me.Controls.Add(Me.ucMoldMap)
        Me.Controls.Add(Me.lblMessage)
        '
        'wizPurgeNozzleProcess
        '
        Me.Name = "wizPurgeNozzleProcess"
        Me.Size = New System.Drawing.Size(1920, 870)
        Me.ResumeLayout(False)
    End Sub


    Private WithEvents lblMessage As System.Windows.Forms.Label
    Private WithEvents ucMoldMap As RALBETO.Framework.Core.UI.MoldMap
End Class
