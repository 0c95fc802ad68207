' A user control for manual-mode pin checks. It shows a mold map of pin-check nozzles, keeps the
' pin selection in line with the controller's per-pin enabled flags, and sends gate open/close,
' full-flow and purge requests to the controller. OnLoad binds the map, creates the annotation
' helper, sets the button texts and then applies the initial selection. Every selection change,
' from the select/clear buttons or from a nozzle click, recomputes whether the purge-nozzle button
' is enabled. Each gate, flow and purge action does nothing while a cycle is active or an e-stop,
' safety-gate or temperature condition holds.
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Core

Public Class ucProductionManualModePinCheck

    Private _nozzleHelper As LiveNozzle.Helper = Nothing

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        If Not DesignMode Then

            ' The loops below cast every map nozzle to PinCheckNozzle, so the map must be told to
            ' create that type.
            ucMoldMap.NozzleType = GetType(PinCheckNozzle)
            ucMoldMap.Source = gActiveSetup

            ' UpdateLanguage reads _nozzleHelper.ShowAnnotations, so the helper must exist before
            ' UpdateLanguage is called.
            _nozzleHelper = New LiveNozzle.Helper(ucMoldMap)

            UpdateLanguage()

            For Each item As PinCheckNozzle In ucMoldMap.Nozzles

                ' Disable the pin if it is not enabled.
                If Controller._enabled(item.ID).IoValue = False Then
                    item.Enabled = False
                    item.Selected = False
                End If

            Next

            ' Clearing and then selecting leaves every enabled pin selected, every disabled pin
            ' unselected and the nozzle purge button enabled when any pin is selected.
            SetAllPinStates(False)
            SetAllPinStates(True)

            ' Customize screen based on capabilities.
            If Controller.Capabilities.HasFullFlowPosition(ValueSelector.LiveValue) Then
                ' This runs after UpdateLanguage and replaces the gate button texts it set, but
                ' only on controllers that support a full-flow position.
                btClose.Text = I18N_CloseatGate
                btOpen.Text = I18N_CloseonPlug
            Else
                btFullFlow.Visible = False
            End If

        End If
    End Sub

    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)

        ' When this control leaves its parent, the map is also removed from whatever container
        ' currently holds it.
        If Me.Parent Is Nothing And ucMoldMap.Parent IsNot Nothing Then
            ucMoldMap.Parent.Controls.Remove(ucMoldMap)
        End If

    End Sub

    Private Sub btSelectAll_Click(sender As Object, e As EventArgs) Handles btSelectAll.Click
        SetAllPinStates(True)
    End Sub

    Private Sub btClearAll_Click(sender As Object, e As EventArgs) Handles btClearAll.Click
        SetAllPinStates(False)
    End Sub

    ''' <summary>
    ''' The controller receives the raw state for all nozzles, but on the map only enabled pins
    ''' follow it. For example, with three pins of which one is disabled, True selects two pins and
    ''' enables purge, while False clears all three and disables purge.
    ''' </summary>
    Private Sub SetAllPinStates(state As Boolean)

        Controller.SelectAllNozzles(state)

        Dim anySelected As Boolean = False
        For Each item As PinCheckNozzle In ucMoldMap.Nozzles
            item.Selected = If(item.Enabled, state, False)
            If item.Enabled AndAlso state Then anySelected = True
        Next

        ' Mirror button to selection state of pins.
        btPurgeNozzle.Enabled = anySelected

    End Sub

    Private Sub btOpen_Click(sender As Object, e As EventArgs) Handles btOpen.Click

        If Controller.InActiveCycle() OrElse Controller.IseStopOrSafetyGateOrTemperature Then Exit Sub
        Controller.OpenGate()

    End Sub

    Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click

        If Controller.InActiveCycle() OrElse Controller.IseStopOrSafetyGateOrTemperature Then Exit Sub
        Controller.CloseGate()

    End Sub

    Private Sub btFullFlow_Click(sender As Object, e As EventArgs) Handles btFullFlow.Click

        ' Both conditions are checked before any change is written to the controller.
        If Controller.InActiveCycle() OrElse Controller.IseStopOrSafetyGateOrTemperature Then Exit Sub

        Controller.HmiChanged.PendingIoValue = 9

    End Sub

    Private Sub btTogglePinPositions_Click(sender As Object, e As EventArgs) Handles btTogglePinPositions.Click
        _nozzleHelper.ShowAnnotations = Not _nozzleHelper.ShowAnnotations
        UpdateTogglePinPositionText()
    End Sub

    Private Sub UpdateTogglePinPositionText()
        If _nozzleHelper.ShowAnnotations Then
            btTogglePinPositions.Text = I18N_HidePinPositions
        Else
            btTogglePinPositions.Text = I18N_ShowPinPositions
        End If
    End Sub

    Private Sub UpdateLanguage()

        UpdateTogglePinPositionText()

        btClose.Text = I18N_btClose
        btFullFlow.Text = I18N_MoveToFullFlow
        btOpen.Text = I18N_Open
        btSelectAll.Text = I18N_SelectAllPins
        btClearAll.Text = I18N_ClearSelectedPins
        btPurgeBarrel.Text = I18N_PurgeIMMBarrel
        btPurgeNozzle.Text = I18N_PurgeSelectedNozzle

    End Sub

    Private Sub btPurgeBarrel_Click(sender As Object, e As EventArgs) Handles btPurgeBarrel.Click

        ' These checks exit silently, with no message to the user.
        If Controller.InActiveCycle() Then Exit Sub
        If Controller.IseStopOrSafetyGateOrTemperature Then Exit Sub

        ' The control must be hosted on a frmWorkspace for this cast to succeed.
        CType(ParentForm, frmWorkspace).Helper.ShowSubForm(New frmWizPurgeBarrel())

    End Sub

    Private Sub btPurgeNozzle_Click(sender As Object, e As EventArgs) Handles btPurgeNozzle.Click

        ' The HPU and system-state checks run first and show a message to the user. The later
        ' cycle and safety checks exit silently.
        If Controller.Capabilities.SupportsHPU(ValueSelector.LiveValue) = True And (Globals.HPU.MotorRunning = False) Then  'HPU Standby Mode: Cannot PurgeNozzle
            RALBETO.Framework.Core.UI.MessageBox.Show(I18N_HPUmustON)
            Exit Sub
        End If

        If (Globals._pmac.SystemState <> PMAC_Commands.ActiveState.manual) And (Globals._pmac.SystemState <> PMAC_Commands.ActiveState.automatic) Then 'The System State must at "manual" mode / not Home Pending
            ' The message depends on the actuator type: hydraulic systems wait for calibration,
            ' and others wait for homing.
            If Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Hydraulic Then
                RALBETO.Framework.Core.UI.MessageBox.Show(I18N_SystemStateWaitCalibration)
            Else
                RALBETO.Framework.Core.UI.MessageBox.Show(I18N_SystemStateWaitHome)
            End If

            Exit Sub

        End If

        If Controller.InActiveCycle() Then Exit Sub
        If Controller.IseStopOrSafetyGateOrTemperature Then Exit Sub

        CType(ParentForm, frmWorkspace).Helper.ShowSubForm(New frmWizPurgeNozzle())

    End Sub

    ''' <summary>
    ''' Recomputes whether the purge button should be enabled.
    ''' </summary>
    Private Sub ucMoldMap_NozzleClicked(sender As Object, e As MoldMap.NozzleClickedEventArgs) _
        Handles ucMoldMap.NozzleClicked

        'Check for any other selected pins.
        Dim AnySelected As Boolean = False
        For Each item As PinCheckNozzle In ucMoldMap.Nozzles

            If item.Enabled = True Then
                If e.Nozzle Is item Then
                    ' The clicked nozzle's current Selected value is inverted, so it counts as the
                    ' state the click will give it. If only this pin is selected and it is
                    ' clicked, every value is False and purge is disabled.
                    AnySelected = Not item.Selected
                Else
                    AnySelected = item.Selected
                End If
                If AnySelected Then
                    ' The loop stops at the first enabled pin that is or will be selected. With no
                    ' enabled pins the result stays False.
                    Exit For
                End If
            End If

        Next

        btPurgeNozzle.Enabled = AnySelected

    End Sub

End Class
