''' <summary>
''' User control to set the HPU control value and display the current state of the motor.
''' </summary>
Public Class ucHpuMotorSwitch
    Public Event MotorStateChanged As EventHandler
    Public ReadOnly Property MotorState As Boolean
        Get
            Return motorSwitch.Checked
        End Get
    End Property

    Private WithEvents _disabledTimer As Timer
    Private _turningOn As Boolean
    Private _myDesignMode As Boolean
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' DesignMode is not yet set while the constructor runs, so the license context is used to
        ' detect the designer.
        _myDesignMode = System.ComponentModel.LicenseManager.CurrentContext.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If Not _myDesignMode Then
            ' The alarm manager outlives this control; the handler is removed when the control
            ' leaves its parent or is disposed.
            AddHandler HardwareAlarmManager.Current.AlarmsChanged, AddressOf OnAlarmsChanged
            _disabledTimer = New Timer
            ' 20000 ms gives a pending command 20 seconds before the switch falls back to the
            ' state the alarms report.
            _disabledTimer.Interval = 20000
            _UpdateMotorState()
            ' On load the controller is sent the state derived from the alarms.
            _SetHpuControl()
        End If
    End Sub

    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        If Not _myDesignMode Then
            If Me.Parent Is Nothing Then
                RemoveHandler HardwareAlarmManager.Current.AlarmsChanged, AddressOf OnAlarmsChanged
            End If
        End If
    End Sub

    Private Function IsMotorRunning() As Boolean
        Return Not HardwareAlarmManager.Current.IsInAlarm(HardwareAlarm.AlarmType.HPUMotorNotRuning)
    End Function

    Private Sub _UpdateMotorState()
        motorSwitch.Checked = IsMotorRunning()
    End Sub

    Private Sub _SetHpuControl()
        If Not Globals.Controller Is Nothing Then
            Globals.Controller.SetHpuControl(motorSwitch.Checked)
        End If
    End Sub

    Private Sub motorSwitch_Click(sender As Object, e As EventArgs) Handles motorSwitch.Click
        '' disable during the time of pending control
        If Not Enabled Then Return

        ' Only a switch that reads on is checked against e-stop, safety gate and temperatures;
        ' turning off is never refused.
        If MotorState AndAlso (Not Globals.Controller.AreEstopAndSafetyGateOK() Or Not Globals.Controller.AreSetTemperatureOK()) Then
            RALBETO.Framework.Core.UI.MessageBox.Show(Globals.Controller.GetEstopSafetyGateMessage(LanguageI18N.I18N_ClearerrorthenOK), Windows.Forms.MessageBoxButtons.OK)
            _UpdateMotorState()
        Else
            ' Remembers the direction so an alarm change cannot unlock the control while a start
            ' is pending.
            _turningOn = MotorState
            Globals.Controller.HPU_control.PendingIoValue = MotorState

            Enabled = False
            _disabledTimer.Start()
            MyBase.OnClick(e)
        End If

    End Sub

    Private Sub OnAlarmsChanged(sender As Object, e As EventArgs)
        If InvokeRequired Then
            BeginInvoke(CType(Sub() OnAlarmsChanged(sender, e), [Delegate]))
        Else
            Dim oldState As Boolean = IsMotorRunning()
            If oldState <> MotorState Then
                _UpdateMotorState()
                RaiseEvent MotorStateChanged(Me, EventArgs.Empty)
            End If
            ' Also when the alarms confirm the state the switch already shows (the motor stopped
            ' after Off), so the next On is not refused while the lock of the Off still runs.
            EnableControl()
        End If
    End Sub
    Private Sub _disableTimer_Tick(sender As Object, e As EventArgs) Handles _disabledTimer.Tick
        ' The timer must be stopped before EnableControl, otherwise it would keep the control
        ' locked.
        _disabledTimer.Stop()
        _UpdateMotorState()
        RaiseEvent MotorStateChanged(Me, EventArgs.Empty)
        Globals.Controller.SetHpuControl(motorSwitch.Checked)
        EnableControl()
    End Sub

    Private Sub EnableControl()
        ' Turning off unlocks on the first alarm change; turning on waits for the timer.
        If _turningOn AndAlso _disabledTimer.Enabled Then
            'Let the timer enable control
        Else
            Enabled = True
            _disabledTimer.Stop()
        End If
    End Sub

End Class
