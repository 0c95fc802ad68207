' Final step of the screw position calibration wizard: it shows a completion message and a live
' screw position computed from the pending calibration values after each PMAC poll. Attaching to a
' parent subscribes ReadSPTick to PollCompleted. In NewSimulator mode it also disables Next and
' Back and uses a timer to drive the simulated screw through quarter positions. PerformAction
' commits or discards the pending values, clears the simulated injection inhibit, and unsubscribes
' through KillMe, since detaching from the parent only stops the timer.
Imports RALBETO.Framework.Core.UI

Public Class wizSPCalFinished
    Inherits WizardForm.WizardSPStepControl

    ''' <summary>
    ''' Each state records the last move target issued; the tick handled in a state issues the next
    ''' move.
    ''' </summary>
    Private Enum SimulationState
        Start
        MoveTo25
        MoveTo50
        MoveTo75
        MoveTo100
    End Enum

    Public Overrides ReadOnly Property Title As String
        Get
            Return String.Format("({0}) {1}", SPID, LanguageI18N.I18N_ScrewPositionCalibration)
        End Get
    End Property

    Private _simulationState As SimulationState

    Private WithEvents _simulationTimer As System.Windows.Forms.Timer

    Private _simulatedImm As Networking.Models.Imm = Nothing
    Private _simulatedScrew As Networking.Models.Screw = Nothing

    Private Sub UpdateLanguage()
        Me.lblMessage.Text = LanguageI18N.I18N_ScrewCalibrationComplete
    End Sub

    Protected Overrides Sub OnParentChanged(e As EventArgs)

        MyBase.OnParentChanged(e)

        If (Me.Parent IsNot Nothing) Then
            Me.BackColor = UiStyles.PaleBackgroundColor
            UpdateLanguage()
            Me.tboxScrewPosition.sValue = String.Empty

            If (Globals.TheRunMode = Globals.RunMode.NewSimulator) Then
                _simulatedImm = CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
                ' SPID is one-based, so the screw index is SPID - 1.
                _simulatedScrew = _simulatedImm.Screws(SPID - 1)
                Dim twz = CType(TopLevelControl, WizardForm)
                twz.DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton)
                _simulationTimer = New System.Windows.Forms.Timer()

                _simulationState = SimulationState.Start
                ' The first move fires after 3 s and each later one 4 s after it: 0.25 at 3 s, 0.5
                ' at 7 s, 0.75 at 11 s and 1.0 at 15 s.
                _simulationTimer.Interval = 3000
                _simulationTimer.Start()
            Else
                Dim twz = CType(TopLevelControl, WizardForm)
                twz.DisableButtons(WizardForm.ButtonFlags.BackButton)
            End If

            AddHandler PMAC.PollCompleted, AddressOf ReadSPTick
        ElseIf (_simulationTimer IsNot Nothing) Then
            _simulationTimer.Stop()
        End If

    End Sub

    Private Sub _simulationTimer_Tick(sender As Object, e As EventArgs) Handles _simulationTimer.Tick

        ' Stops a tick that arrives after the control was disposed or removed from its parent.
        If (IsDisposed OrElse Me.Parent Is Nothing) Then

            _simulationTimer.Stop()
        Else

            Select Case (_simulationState)
                Case SimulationState.Start
                    _simulatedScrew.MoveTo(0.25R)
                    _simulationTimer.Interval = 4000
                    _simulationState = SimulationState.MoveTo25
                Case SimulationState.MoveTo25
                    _simulatedScrew.MoveTo(0.5R)
                    _simulationTimer.Interval = 4000
                    _simulationState = SimulationState.MoveTo50
                Case SimulationState.MoveTo50
                    _simulatedScrew.MoveTo(0.75R)
                    _simulationTimer.Interval = 4000
                    _simulationState = SimulationState.MoveTo75
                Case SimulationState.MoveTo75
                    _simulatedScrew.MoveTo(1.0R)
                    _simulationTimer.Interval = 4000
                    _simulationState = SimulationState.MoveTo100
                ' The timer is not stopped, so this branch repeats every 4 s without changing
                ' state, calling DisableButtons with only the Back flag.
                Case SimulationState.MoveTo100
                    Dim twz = CType(Me.ParentForm, WizardForm)
                    twz.DisableButtons(WizardForm.ButtonFlags.BackButton)
                Case Else
                    Throw New Exception
            End Select

        End If

    End Sub

    Private Sub ReadSPTick(sender As Object, e As EventArgs)

        ' PollCompleted can be raised off the UI thread, so the call is re-posted to the control's
        ' thread before the textbox is touched.
        If (InvokeRequired) Then

            BeginInvoke(Sub() ReadSPTick(sender, e))
        Else

            If (ConnectionMgr.Current.IsConnected) Then

                Dim diff As Double
                Dim stroke As Single

                Dim sp As Double = Globals._pmac.ScrewPositions(SPID - 1)
                Dim s As ImmParameters.ScrewData = Globals.Imm._ScrewData(SPID - 1)
                ' Counts per position unit, e.g. back 9000, forward 1000, stroke 100 gives 80; a
                ' raw reading of 5000 then gives diff 4000, 4000 / 80 = 50, plus a minimum of 0
                ' gives 50.
                stroke = (s.AnalogInputSpBackCnts.PendingUserValue - s.AnalogInputSpFwdCnts.PendingUserValue) / s.AnalogInputSPstroke.PendingUserValue
                diff = sp - s.AnalogInputSpFwdCnts.PendingUserValue
                tboxScrewPosition.sValue = (diff / stroke + s.AnalogInputSPMin.PendingUserValue).ToString

            End If

        End If

    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        ' Next and Finish commit pending values, Cancel discards them, and any other action leaves
        ' them pending.
        If (e.Action = WizardForm.Action.NextStep OrElse e.Action = WizardForm.Action.Finish) Then
            CommittableVarBase.Commit()
        ElseIf (e.Action = WizardForm.Action.Cancel) Then
            CommittableVarBase.ResetPendingUserValues()
        End If

        If (_simulatedImm IsNot Nothing) Then
            _simulatedImm.InjectionInhibit = False
        End If

        ' Unsubscribes from polling before the base class handles the action.
        KillMe()

        MyBase.PerformAction(e)

    End Sub

    Public Sub KillMe()
        RemoveHandler PMAC.PollCompleted, AddressOf ReadSPTick
    End Sub

End Class
