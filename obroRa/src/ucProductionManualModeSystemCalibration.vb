' Sets up a calibration panel for manual production mode, built around a mold map of pin-check
' nozzles and a column of buttons that open calibration wizards. OnLoad builds the map from the
' active setup, disables nozzles the controller reports as not enabled, selects every remaining
' pin, then fits button captions, visibility and cell positions to the controller's live
' capabilities. The select, clear and nozzle-click handlers keep the home-motors button enabled
' only while at least one enabled nozzle is selected. The calibration buttons open wizards as
' sub-forms of the parent workspace, so the control must be hosted in an frmWorkspace.
Imports RALBETO.Framework.Core.UI

Public Class ucProductionManualModeSystemCalibration

    Private _nozzleHelper As LiveNozzle.Helper = Nothing

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Skips all setup in the designer, where the controller and active setup would not be
    ''' available.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        If Not Me.DesignMode Then
            Helper.CenterInParent(Me.tlpMain)
            Me.ucMoldMap.NozzleType = GetType(PinCheckNozzle)
            Me.ucMoldMap.Source = gActiveSetup
            _nozzleHelper = New LiveNozzle.Helper(ucMoldMap)
            ' This must run before SetAllPinStates below, which relies on Enabled to keep disabled
            ' pins unselected.
            For Each _nozzle As PinCheckNozzle In ucMoldMap.Nozzles
                If Controller._enabled(_nozzle.ID).IoValue = False Then
                    _nozzle.Enabled = False
                    _nozzle.Selected = False
                End If
            Next

            'change name of btnhomemotors to actuator cal for a actuator system
            SetAllPinStates(True)

            ' Any actuator type other than hydraulic or motor throws, so supporting a new type
            ' means adding a branch here.
            If Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Hydraulic Then
                btnHomeMotors.Text = LanguageI18N.I18N_ActuatorCalibration
            ElseIf Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Motor Then
                btnHomeMotors.Text = LanguageI18N.I18N_TabHomeMotors
            Else
                Throw New NotImplementedException("Unknown actuator type")
            End If

            'Show junction box cal is enabled
            btnJBCal.Visible = Controller.Capabilities.HasJunctionBox(ValueSelector.LiveValue)

            'Change button layout
            Select Case Controller.Capabilities.GetCalibrationButtonLayout(ValueSelector.LiveValue)
                ' The hGate layout moves the junction-box button to the top row and pushes
                ' home-motors and both screw-position buttons down one row each; hGateDF moves
                ' only the two screw-position buttons.
                Case ControllerCapabilities.CalibrationButtonLayout.hGate
                    tlpMain.SetCellPosition(btnJBCal, New TableLayoutPanelCellPosition(0, 0))
                    tlpMain.SetCellPosition(btnHomeMotors, New TableLayoutPanelCellPosition(0, 1))
                    tlpMain.SetCellPosition(btnSPCal, New TableLayoutPanelCellPosition(0, 2))
                    tlpMain.SetCellPosition(btnSP2Cal, New TableLayoutPanelCellPosition(0, 3))
                Case ControllerCapabilities.CalibrationButtonLayout.hGateDF
                    tlpMain.SetCellPosition(btnSPCal, New TableLayoutPanelCellPosition(0, 2))
                    tlpMain.SetCellPosition(btnSP2Cal, New TableLayoutPanelCellPosition(0, 3))
                Case ControllerCapabilities.CalibrationButtonLayout.Standard
                    ' nothing special.
                Case Else
                    Throw New NotImplementedException("Unknown calibration button layout")
            End Select

            ' Screw index 0 drives the first screw button and index 1 drives the second.
            btnSPCal.Visible = Imm._ScrewData(0).AnalogInputInstalled.UserValue
            btnSP2Cal.Visible = Imm._ScrewData(1).AnalogInputInstalled.UserValue

            If btnSPCal.Visible = True Then btnSPCal.Text = LanguageI18N.I18N_ScrewPositionCalibration
            ' When both screws are shown, this overwrites the caption from the line above, giving
            ' captions such as "(1) …" and "(2) …".
            If btnSPCal.Visible = True And btnSP2Cal.Visible = True Then btnSPCal.Text = "(1) " & LanguageI18N.I18N_ScrewPositionCalibration
            If btnSP2Cal.Visible = True Then btnSP2Cal.Text = "(2) " & LanguageI18N.I18N_ScrewPositionCalibration
            If btnJBCal.Visible = True Then btnJBCal.Text = LanguageI18N.I18N_JunctionBoxCalibration

            btn_CalSummary.Text = LanguageI18N.I18N_CalibrationSummary
            btSelectAll.Text = LanguageI18N.I18N_SelectAllPins
            btClearAll.Text = LanguageI18N.I18N_ClearSelectedPins
            btnJBCal.Width = 382
            btnSPCal.Width = 382
            btnSP2Cal.Width = 382
            btnHomeMotors.Width = 382
        End If
    End Sub

    ''' <summary>
    ''' When the control loses its parent, the mold map is removed from whatever control holds it.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)

        ' Fix-up MDI issue.
        If Me.Parent Is Nothing AndAlso ucMoldMap.Parent IsNot Nothing Then
            ' Remove a direct child.
            ucMoldMap.Parent.Controls.Remove(ucMoldMap)
        End If
    End Sub

    Private Sub btnJBCal_Click(sender As Object, e As EventArgs) Handles btnJBCal.Click
        ' Ignores the click during an active cycle or when the controller reports an e-stop,
        ' safety gate or temperature condition.
        If Controller.InActiveCycle Then Return
        If Controller.IseStopOrSafetyGateOrTemperature Then Return
        CType(Me.ParentForm, frmWorkspace).Helper.ShowSubForm(New frmWizJBCalibration())
    End Sub

    Private Sub btnHomeMotors_Click(sender As Object, e As EventArgs) Handles btnHomeMotors.Click
        If Controller.InActiveCycle Then Return
        ' Unlike the other wizards, this one checks only the active-cycle state.
        CType(Me.ParentForm, frmWorkspace).Helper.ShowSubForm(New frmWizMotorCalibration())
    End Sub

    Private Sub btnSPcal_Click(sender As Object, e As EventArgs) Handles btnSPCal.Click
        If Controller.InActiveCycle Then Return
        If Controller.IseStopOrSafetyGateOrTemperature Then Return
        ' The wizard gets the 1-based screw number, matching the "(1)" caption prefix.
        CType(Me.ParentForm, frmWorkspace).Helper.ShowSubForm(New frmWizSPCalibration(1))
    End Sub
    Private Sub btnSP2cal_Click(sender As Object, e As EventArgs) Handles btnSP2Cal.Click
        If Controller.InActiveCycle Then Return
        If Controller.IseStopOrSafetyGateOrTemperature Then Return
        CType(Me.ParentForm, frmWorkspace).Helper.ShowSubForm(New frmWizSPCalibration(2))
    End Sub

    Private Sub btn_CalSummary_Click(sender As Object, e As EventArgs) Handles btn_CalSummary.Click
        CType(Me.ParentForm, frmWorkspace).Helper.ShowSubForm(New frmCalibrationSummary())
    End Sub

    Private Sub btSelectAll_Click(sender As Object, e As EventArgs) Handles btSelectAll.Click
        SetAllPinStates(True)
    End Sub

    Private Sub btClearAll_Click(sender As Object, e As EventArgs) Handles btClearAll.Click
        SetAllPinStates(False)
    End Sub

    ''' <summary>
    ''' Pushes the selection to the controller, then mirrors it on each nozzle, but always clears
    ''' disabled ones. For example, with three nozzles where one is disabled, select-all selects
    ''' two, so home-motors is enabled; clear-all leaves zero selected and disables it.
    ''' </summary>
    Private Sub SetAllPinStates(state As Boolean)
        Controller.SelectAllNozzles(state)
        For Each nozzle As PinCheckNozzle In ucMoldMap.Nozzles
            nozzle.Selected = If(nozzle.Enabled, state, False)
        Next
        btnHomeMotors.Enabled = ucMoldMap.Nozzles.Where(Function(a As MoldMapNozzle) a IsNot Nothing And TryCast(a, PinCheckNozzle).Selected).Count > 0
    End Sub

    ''' <summary>
    ''' Works out whether any enabled nozzle will be selected once the click takes effect, counting
    ''' the clicked nozzle as the inverse of its current Selected value. It stops at the first
    ''' selected nozzle. If only the clicked nozzle is selected, its inverse is False and no others
    ''' are selected, so home-motors becomes disabled.
    ''' </summary>
    Private Sub ucMoldMap_NozzleClicked(sender As Object, e As MoldMap.NozzleClickedEventArgs) Handles ucMoldMap.NozzleClicked
        Dim state As Boolean = False

        For Each nozzle As PinCheckNozzle In ucMoldMap.Nozzles
            If nozzle.Enabled Then
                If (e.Nozzle Is nozzle) Then
                    state = Not nozzle.Selected
                Else
                    state = nozzle.Selected
                End If
                If state = True Then Exit For
            End If
        Next
        btnHomeMotors.Enabled = state
    End Sub

End Class
