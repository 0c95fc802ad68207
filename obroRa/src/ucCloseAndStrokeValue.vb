''' <summary>
''' Shows and edits one motor's pre-load, closed position and stroke values, plus its live current.
''' Attaching to a parent sets the editors up: their tags get the motor index, the pin type decides
''' which fields can be edited, and the control subscribes to PMAC events. Poll events refresh the
''' current label, and data-gathering events refresh the value fields. Detaching unsubscribes and
''' disposes the control. The pre-load button opens a wizard seeded with the typed value.
''' </summary>
Public Class ucCloseAndStrokeValue
    ''' <summary>
    ''' Motor index used for every Controller lookup and editor tag; it stays 0 when the
    ''' parameterless constructor is used.
    ''' </summary>
    Dim myiMotor As Integer = 0
    ''' <summary>
    ''' Recomputed from the pin type on each attach to a parent.
    ''' </summary>
    Dim _isTaperedPin As Boolean = True

    Public Sub updateUI()
        ' Marshals to the UI thread, since this is also reached from the PMAC data-gathering
        ' event.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf updateUI))
        Else
            Me.stdPreLoad.sValue = Controller._pre_load(myiMotor).PendingUserValue.ToString
            Me.stdClosePosition.sValue = Controller._closed_pos(myiMotor).PendingUserValue.ToString
            Me.stdStroke.sValue = Controller._stroke(myiMotor).PendingUserValue.ToString
        End If
    End Sub

    Public Sub KillMe()
        RemoveHandler PMAC.PollCompleted, AddressOf OnPollCompleted
        RemoveHandler PMAC.DataGatheringFinished, AddressOf updateClosePostion
        MyBase.Dispose()
    End Sub
    Private Sub updateClosePostion()
        Me.updateUI()
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Sub New(iMotor As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        myiMotor = iMotor
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub EnableDisableEdit(Enable As Boolean)
        ' With pin type 1 (tapered), the closed position is locked and the pre-load controls are
        ' shown; other pins edit the closed position and hide pre-load.
        Me.stdClosePosition.Enabled = Enable And Not _isTaperedPin
        Me.stdPreLoad.Visible = Enable And _isTaperedPin
        Me.btnPerformPreload.Visible = Enable And _isTaperedPin
        Me.stdStroke.Enabled = Enable
        RALBETO.Framework.Core.UI.Helper.CenterInParent(Me.flpValues)

    End Sub

    Private Sub ucCloseAndStrokeValue_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' Losing the parent counts as teardown, so the event handlers are removed before disposal.
        If Me.Parent Is Nothing Then
            KillMe()
            Exit Sub
        End If
        btnPerformPreload.Text = LanguageI18N.I18N_PerformPreload
        Me.stdClosePosition.Tag = myiMotor
        Me.stdStroke.Tag = myiMotor
        Me.stdPreLoad.Tag = myiMotor
        _isTaperedPin = (Controller._PinType(myiMotor).PendingUserValue = 1)
        EnableDisableEdit(True)

        Me.lblPinLabel.Text = gZoneLabel(myiMotor, False, -1)
        AddHandler PMAC.PollCompleted, AddressOf OnPollCompleted
        AddHandler PMAC.DataGatheringFinished, AddressOf Me.updateClosePostion

        ' Fills the current and value fields once, so they show data before the first event
        ' arrives.
        UpdateCurrent()

        Me.updateUI()

    End Sub
    Private Sub OnPollCompleted(sender As Object, e As EventArgs)
        If Me Is Nothing Then
            Exit Sub
        End If
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(Sub()
                                                         OnPollCompleted(sender, e)
                                                     End Sub
                                                     ))
        Else
            UpdateCurrent()

        End If


    End Sub
    Private Sub UpdateCurrent()

        ' Reads only when the current array is non-empty and the index is below the configured
        ' motor count.
        If (_pmac.Current.Length > 0) Then
            If (myiMotor < giNumMotors) Then
                Me.lblCurrent.Text = _pmac.Current(myiMotor).ToString
            End If
        End If

    End Sub
    Private Sub btnPerformPreload_Click(sender As Object, e As EventArgs) Handles btnPerformPreload.Click
        ' A pre-load is not started during an active cycle or while an e-stop, safety gate or
        ' temperature condition is reported.
        If Controller.InActiveCycle Then Exit Sub
        If Controller.IseStopOrSafetyGateOrTemperature Then Exit Sub

        Try
            Controller.SelectAllNozzles(False)


            ' Non-numeric text makes Parse throw, and the Catch then ends the click with nothing
            ' further done.
            Dim PreLoadval As Single = Single.Parse(stdPreLoad.sValue)


            If (Controller._enabled(myiMotor).PendingUserValue = True) Then
                If (Controller._PinType(myiMotor).PendingUserValue = 1) Then
                    Controller(myiMotor) = True
                End If

                Using frm = New frmWizPreLoad

                frm.value = PreLoadval
                If frm.ShowDialog() = DialogResult.OK Then

                Else
                    ' On cancel, pending user values are discarded before the fields are refreshed
                    ' below.
                    CommittableVarBase.ResetPendingUserValues()
                End If
                End Using
                updateUI()
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
