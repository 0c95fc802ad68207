''' <summary>
''' A hidden control that waits, step by step on one timer, for the controller to report ready, and
''' then raises Finished. StartCheckReady arms a 3 s initial delay. The next tick raises a waiting
''' Notify, and 2 s later the stopwatch starts and polling runs every 500 ms. Once the controller
''' reads ready, a second Notify and a 3 s pause come before Finished. If 120 s pass first, Finished
''' is raised with no ready Notify, so a handler can only tell the two outcomes apart by the
''' messages it saw. The shared CheckMotors lets the user restart the controller or exit when no
''' motors are reported.
''' </summary>
Public Class CheckControllerReady
  Inherits Control

#Region "     Check Controller Ready"
  Public Event Notify As EventHandler(Of NotifyEventArgs)
  Public Event Finished As EventHandler
  ''' <summary>
  ''' Counted from the StartWatchAndTest tick, which comes about 5 s after StartCheckReady (3 s plus
  ''' 2 s).
  ''' </summary>
  Private Const _CONTROLLER_READY_WAIT_SECONDS As Integer = 120
  ''' <summary>
  ''' Declared WithEvents so that _crTimer_Tick can handle its Tick with Handles. The same timer is
  ''' reused for every delay by changing its Interval.
  ''' </summary>
  Private WithEvents _crTimer As New Timer
  Private _crWatch As New Stopwatch
  ''' <summary>
  ''' The value None means idle. A tick that arrives in this state stops everything.
  ''' </summary>
  Private _state As CheckReadyStates = CheckReadyStates.None

  Private Enum CheckReadyStates
    None
    InitialDelay
    StartWatchAndTest
    ContinueTesting
    ControllerReadyDelay
  End Enum

  Public Class NotifyEventArgs
    Inherits EventArgs
    Public ReadOnly Message As String
    Public Sub New(message As String)
      Me.Message = message
    End Sub
  End Class

  Public Sub New()
    ' The control carries no UI. It only hosts the timer and raises events to the form that holds
    ' it.
    Me.Visible = False
  End Sub

  Public Sub StartCheckReady()
    _state = CheckReadyStates.InitialDelay
    ' The first tick fires after 3000 ms and moves the state on to the waiting notice.
    _CheckReadyRestartTimer(3 * 1000)
  End Sub

  Public Sub StopCheckReady()
    _crWatch.Stop()
    _crTimer.Stop()
    ' Resetting to None makes any tick that was already queued fall into Case Else and stop again.
    _state = CheckReadyStates.None
  End Sub

  Private Sub _crTimer_Tick(sender As Object, e As EventArgs) Handles _crTimer.Tick

    Select Case _state

      Case CheckReadyStates.InitialDelay
        RaiseEvent Notify(Me, New NotifyEventArgs(LanguageI18N.I18N_WaitingForControllerReady))
        _state = CheckReadyStates.StartWatchAndTest
        _CheckReadyRestartTimer(2 * 1000)

      Case CheckReadyStates.StartWatchAndTest
        _crTimer.Start()
        ' Restart zeroes the elapsed time, so the 120 s timeout is measured from here and not from
        ' StartCheckReady.
        _crWatch.Restart()
        ' The 500 ms interval sets the polling rate for every ContinueTesting tick that follows.
        _CheckReadyRestartTimer(500)
        ' The state must be set before the test. The test may switch it to ControllerReadyDelay,
        ' and setting it afterwards would overwrite that and keep polling.
        _state = CheckReadyStates.ContinueTesting
        ' Tests at once instead of waiting for the first 500 ms tick.
        _CheckReadyTest()

      Case CheckReadyStates.ContinueTesting
        _CheckReadyTest()

      Case CheckReadyStates.ControllerReadyDelay
        ' This tick comes 3 s after the ready notice, so listeners get time to show it before
        ' Finished.
        _Terminate()

      Case Else
        StopCheckReady()

    End Select

  End Sub

  Private Sub _CheckReadyRestartTimer(interval As Integer)
    _crTimer.Interval = interval
    _crTimer.Start()
  End Sub

  Private Sub _Terminate()
    ' Stopping before the event is raised means that a Finished handler which calls
    ' StartCheckReady again is not undone afterwards.
    StopCheckReady()
    RaiseEvent Finished(Me, EventArgs.Empty)
  End Sub

  Private Sub _CheckReadyTest()

    ' On timeout, Finished is raised without any ControllerIsReady notice.
    If _crWatch.Elapsed.TotalSeconds >= _CONTROLLER_READY_WAIT_SECONDS Then
      _Terminate()
    Else
      ' In NewSimulator run mode, the first test counts as ready whatever the connection state.
      ' When the controller is not ready, nothing changes and the next 500 ms tick tests again.
      If _ControllerIsReady() OrElse TheRunMode = RunMode.NewSimulator Then
        RaiseEvent Notify(Me, New NotifyEventArgs(LanguageI18N.I18N_ControllerIsReady))
        _state = CheckReadyStates.ControllerReadyDelay
        _CheckReadyRestartTimer(3 * 1000)
      End If
    End If

  End Sub

#End Region



#Region "     Check Motors"
  ''' <summary>
  ''' Returns True when motors were found or the actuator type is not Motor. Otherwise it shows a
  ''' two-button prompt and returns False after either choice, so the caller must not continue
  ''' normally.
  ''' </summary>
  Public Shared Function CheckMotors(connectionAction As Action, parentform As Form) As Boolean
    If giNumMotors = 0 And Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Motor Then 'and if are not working with neither tube nor needle.
      Dim msg As String = String.Format(LanguageI18N.I18N_NoMotorsFound, String.Format("'{0}'", LanguageI18N.I18N_RestartController))
      ' The value 1 is the numeric value of DialogResult.OK, the result given to the restart
      ' button.
      Const kRESTART As Integer = 1
      Select Case RALBETO.Framework.Core.UI.MessageBox.Show(msg, New Button() {New Button With {.Text = LanguageI18N.I18N_RestartController, .DialogResult = DialogResult.OK},
                                                     New Button With {.Text = LanguageI18N.I18N_ExitToWin, .DialogResult = DialogResult.Cancel}})
        Case kRESTART
          ConnectionMgr.Current.DeviceServer.SendCommand("reboot")
          ' Lets queued UI messages run before Sleep blocks the calling thread for the whole
          ' reboot wait.
          Application.DoEvents()
          ' The setting is in seconds. A value of 30, for example, blocks for 30000 ms before
          ' connectionAction reconnects.
          Threading.Thread.Sleep(My.Settings.CheckMotorsRebootSleepSec * 1000)
          If connectionAction IsNot Nothing Then
            connectionAction()
          End If

        Case Else
          Dim stdFormHelper As New StandardFormHelper(parentform, False)
          ' When the user declines to exit, the reconnect action runs instead, as in the restart
          ' branch but without a reboot.
          If stdFormHelper.ExitToWindows(False) Then
            If parentform.Name = "frmSplashScreen" Then
              CType(parentform, frmSplashScreen).Shutdown()
            End If
          Else
            If connectionAction IsNot Nothing Then
              connectionAction()
            End If
          End If
      End Select
      Return False
    Else
      Return True
    End If
  End Function

  ''' <summary>
  ''' Reports ready only when connected, when a device server exists, and when the first element
  ''' read from p8161 equals 1. A Nothing or empty reply counts as not ready.
  ''' </summary>
  Private Function _ControllerIsReady() As Boolean
    If Not ConnectionMgr.Current.IsConnected Then
      Return False
    Else
      If ConnectionMgr.Current.DeviceServer Is Nothing Then Return False
      Dim ControllerEnabled As Double() = ConnectionMgr.Current.DeviceServer.GetValue("p8161")
      If ControllerEnabled Is Nothing OrElse ControllerEnabled.Count = 0 Then
        Return False
      Else
        Return ControllerEnabled(0) = 1
      End If
    End If
  End Function
#End Region
End Class
