' Lets the operator start or stop a simulation program on the remote controller and edit two
' simulated timing values. On load it fills the two inputs from pending controller values,
' subscribes to keypad closings and asks the controller whether the program is running, so the
' start and stop options show the real state. Toggling the start option sends a start or kill
' shell command through a new RemoteCommand and commits controller flags. The control stays
' disabled until that asynchronous call finishes. Closing unsubscribes from the keypad event and
' removes the control from its parent.
Imports System.ComponentModel
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Updater
Imports Splat


Public Class ucIMMSimulation

    ''' <summary>
    ''' Parentheses run the program in a subshell, with nohup and a trailing ampersand, and all
    ''' output discarded, so the remote command returns without waiting for the program.
    ''' </summary>
    Private Const _SYNSIM_CMD As String = "(nohup '/var/ftp/usrflash/Project/C Language/Background Programs/synsim.out' &> /dev/null &)"
    Private Const _SYNSIM_KILL_CMD As String = "killall synsim.out"
    ''' <summary>
    ''' Prints any matching process IDs; _CheckProcess treats any non-empty controller message as
    ''' the program running.
    ''' </summary>
    Private Const _SYNSIM_FIND_CMD As String = "echo $(pgrep synsim.out)"
    ''' <summary>
    ''' Set true only at the end of Load, so CheckedChanged raised while the designer builds the
    ''' controls sends no remote command.
    ''' </summary>
    Private isloaded As Boolean = False

    Private _loggingSvc As ILoggingSvc

    Private Sub ucIMMSimulation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _loggingSvc = Locator.Current.GetService(Of ILoggingSvc)()

        Dim t0 As Boolean = False
        inputCycle1Injection.sValue = Globals.Controller._Sim_Inj_Time.PendingUserValue.ToString
        inputCycle1Cooling.sValue = Globals.Controller._Sim_Cooling_Time.PendingUserValue.ToString

        Helper.CenterInParent(Panel1)
        ' Added on every load; KillMe removes it again, otherwise the keypad event keeps calling
        ' this control.
        AddHandler KeyPadForm.KeyPadClosed, AddressOf _KeyPadClosed

        _SetupValidation()

        ' Must be set before _CheckProcess, which exits early while isloaded is false.
        isloaded = True
        _CheckProcess()
    End Sub


    Public Sub New()
        isloaded = False
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Raised by _HasProcess while it mirrors the remote state into the options, so that change is
    ''' not sent back as a start or kill command.
    ''' </summary>
    Private _supressHandler As Boolean

    Private Sub StartOption_CheckedChanged(sender As Object, e As EventArgs) Handles StartOption.CheckedChanged
        If _supressHandler Then Exit Sub

        If Not isloaded OrElse Globals._pmac Is Nothing Then Exit Sub

        ' Blocks further toggles until the Finally callback re-enables the control, so commands
        ' cannot overlap.
        _Enable(False)

        ' Start process cmd
        Dim strCmd As String = If(StartOption.Checked, _SYNSIM_CMD, _SYNSIM_KILL_CMD)

        Dim conn = ConnectionSvc.Current.Connection
        Dim synSimCommand = New RemoteCommand(_loggingSvc, conn.IpAddress, conn.UserName, conn.Password)

        If StartOption.Checked Then
            _loggingSvc.LogDebug("IMM starting a new instance of synsim.out")
            ' The simulation flag is committed before the start command runs; in the stop path the
            ' flags are cleared only inside Then, after the kill call completes.
            Globals.Controller.Imm_Simulation.PendingUserValue = True
            CommittableVarBase.Commit()
            ' Finally runs whether the command succeeds or fails, so the control is always
            ' re-enabled and the command disposed.
            synSimCommand.ExecuteRemoteCommandAsync(_SYNSIM_CMD, "").Finally(Sub()
                                                                                 _Enable(True)
                                                                                 synSimCommand.Dispose()
                                                                                 _loggingSvc.LogDebug("IMM done")
                                                                             End Sub)
        Else
            _loggingSvc.LogDebug("IMM killing any instances of synsim.out")
            synSimCommand.ExecuteRemoteCommandAsync(_SYNSIM_KILL_CMD, "").Then(Sub(response)
                                                                                   _loggingSvc.LogDebug("IMM setting start of injection and imm_sim bitmask to false")
                                                                                   Globals.Controller.Imm_Simulation.PendingUserValue = False
                                                                                   Globals.Controller.start_inj1.PendingUserValue = False
                                                                                   CommittableVarBase.Commit()
                                                                               End Sub).Finally(Sub()
                                                                                                    _Enable(True)
                                                                                                    synSimCommand.Dispose()
                                                                                                    _loggingSvc.LogDebug("IMM done")
                                                                                                End Sub)

        End If

    End Sub

    Private Sub _CheckProcess()
        If Not isloaded OrElse Globals._pmac Is Nothing Then Exit Sub

        _Enable(False)

        Dim conn = ConnectionSvc.Current.Connection
        Dim synSimCheckCommand = New RemoteCommand(_loggingSvc, conn.IpAddress, conn.UserName, conn.Password)
        synSimCheckCommand.ExecuteRemoteCommandAsync(_SYNSIM_FIND_CMD, "").Then(Sub(response)
                                                                                    Dim HasProcess = Not String.IsNullOrEmpty(response.ControllerMessage)
                                                                                    _HasProcess(HasProcess)
                                                                                End Sub).Finally(Sub()
                                                                                                     _Enable(True)
                                                                                                     synSimCheckCommand.Dispose()
                                                                                                 End Sub)
    End Sub

    ''' <summary>
    ''' Remote-command callbacks can run off the UI thread; BeginInvoke queues the same call on the
    ''' UI thread, where the Enabled property is set.
    ''' </summary>
    Private Sub _Enable(enable As Boolean)
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(Sub() _Enable(enable)))
        Else
            Me.Enabled = enable
        End If
    End Sub

    Private Sub _HasProcess(hasProcess As Boolean)
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(Sub() _HasProcess(hasProcess)))
        Else
            ' Setting Checked raises CheckedChanged synchronously here, so the handler sees the
            ' flag set and returns without acting.
            _supressHandler = True
            If hasProcess Then
                StartOption.Checked = True
            Else
                StopOption.Checked = True
            End If
            _supressHandler = False
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' The keypad handler is removed before the control is detached and disposed.
        KillMe()
        Me.Parent.Controls.Remove(Me)
        Me.Visible = False
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Compares references to decide which pending value to set. Text that does not parse, such as
    ''' an empty string, is caught and reported, leaving the old value. The value is only made
    ''' pending here; this control calls Commit only when the option changes.
    ''' </summary>
    Private Sub _HandleValue(ByRef ucSource As INumericInput)

        Try

            If ucSource Is inputCycle1Injection Then
                Globals.Controller._Sim_Inj_Time.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf ucSource Is inputCycle1Cooling Then
                Globals.Controller._Sim_Cooling_Time.PendingUserValue = Single.Parse(ucSource.Text)
            End If
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try
    End Sub

    Private Sub _SetupValidation()
        ' The tags name the controller variables that _HandleValue writes, and are set before
        ' numeric limits are applied to all child controls.
        inputCycle1Injection.Tag = "_Sim_Inj_Time"
        inputCycle1Cooling.Tag = "_Sim_Cooling_Time"

        ControlsHelpers.GetChildren(Me).SetupNumericLimits()
    End Sub

    ''' <summary>
    ''' Receives keypad closings from any input; _HandleValue ignores sources other than this
    ''' control's two inputs.
    ''' </summary>
    Private Sub _KeyPadClosed(ByRef ucSource As INumericInput)
        Try
            _HandleValue(ucSource)
        Catch ex As Exception
            MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
        End Try
    End Sub

    Private Sub UpdateLanguage()
        btnClose.Text = LanguageI18N.I18N_Close
    End Sub

    ''' <summary>
    ''' Public so an owner that removes the control some other way can still unsubscribe it from the
    ''' keypad event.
    ''' </summary>
    Public Sub KillMe()
        Try
            RemoveHandler KeyPadForm.KeyPadClosed, AddressOf _KeyPadClosed
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try

    End Sub

End Class
