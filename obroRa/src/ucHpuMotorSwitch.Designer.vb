<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHpuMotorSwitch
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' A switch disposed along with its form sees no parent change, so the handler is removed here too.
            If disposing AndAlso Not _myDesignMode Then
                RemoveHandler HardwareAlarmManager.Current.AlarmsChanged, AddressOf OnAlarmsChanged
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
        Me.motorSwitch = New obroRa.ucSwitch()
        Me.SuspendLayout()
        '
        'motorSwitch
        '
        Me.motorSwitch.AutoSize = True
        Me.motorSwitch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.motorSwitch.Location = New System.Drawing.Point(0, 0)
        Me.motorSwitch.Margin = New System.Windows.Forms.Padding(0)
        Me.motorSwitch.Name = "motorSwitch"
        Me.motorSwitch.Size = New System.Drawing.Size(146, 81)
        Me.motorSwitch.TabIndex = 0
        Me.motorSwitch.Type = obroRa.ucSwitch.SwitchType.OnOff
        '
        'ucHpuMotorSwitch
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.motorSwitch)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucHpuMotorSwitch"
        Me.Size = New System.Drawing.Size(146, 81)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents motorSwitch As obroRa.ucSwitch

End Class
