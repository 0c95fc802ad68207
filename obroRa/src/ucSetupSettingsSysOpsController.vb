' A settings panel for controller parameters: open/close speed, manual PID gains, maximum program
' velocity, acceleration time, maximum cycle time and the close-pins-when-gate-open option, plus a
' firmware update button. On load it resets pending values, fills labels and fields, tags each
' numeric field with a controller variable name, and subscribes to keypad edits. Each keypad edit
' writes the matching controller variable's PendingUserValue and commits at once. The radio
' buttons and cycle-time checkbox only reach the controller in KillMe, which also unsubscribes and
' disposes, so KillMe must run for those two values to be saved.
Option Explicit On
Option Infer Off

Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.CoreEnum
Imports RALBETO.Framework.Core.UI
Imports Splat

Public Class ucSetupSettingsSysOpsController
    Inherits System.Windows.Forms.UserControl


#Region "Members"
    ''' <summary>
    ''' Resolved from the Splat locator during Load. Its PackageVersion decides whether the firmware
    ''' button is shown. The click handler resolves its own instance.
    ''' </summary>
    Private _updater As IUpdateManager

#End Region

#Region "Properties"

    ''' <summary>
    ''' Created at the end of Load with the parent form, after all fields are filled and tagged.
    ''' </summary>
    Private WithEvents _helper As StandardFormHelper = Nothing
#End Region

#Region "Methods"

    ''' <summary>
    ''' Copies the radio and checkbox states into pending values, commits and saves settings. The
    ''' handler must be removed before disposing, or the keypad event would keep calling into this
    ''' disposed control.
    ''' </summary>
    Public Sub KillMe()

        Try
            Globals.Controller.closePinsWhenGateOpen.PendingUserValue = obYes.Checked
            Globals.Controller.Enable_Cycle_time_Monitoring.PendingUserValue = chkCycleTimeMonitoring.Checked
            CommittableVarBase.Commit()
            My.Settings.Save()

            RemoveHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged

            Dispose()
        Catch Ex As Exception
            MessageBox.WillContinue(Ex)
        End Try
    End Sub

    Private Sub KeyPadValueChanged(ByRef ucSource As INumericInput)
        Try
            If ucSource Is sngOpenCloseVel Then
                Globals.Controller._open_close_speed.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf ucSource Is intP Then
                Globals.Controller._nuGate_Manual_P.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf ucSource Is intI Then
                Globals.Controller._nuGate_Manual_I.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf ucSource Is intD Then
                Globals.Controller._nuGate_Manual_D.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf ucSource Is sngMaxPmacVelocity Then
                Globals.Controller._max_pgm_vel_Ix16.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf ucSource Is intPmacAccelTime Then
                Globals.Controller._pgm_accel_time.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf ucSource Is sngMaxCycleTime Then
                Globals.Controller._Max_Cycle_Time.PendingUserValue = Integer.Parse(ucSource.Text)
            End If

            ' Commits after every keypad change, so an edit is applied without waiting for KillMe.
            CommittableVarBase.Commit()
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Each Tag holds the name of the controller variable the field edits. The tags must be set
    ''' before SetupNumericLimits receives the child controls.
    ''' </summary>
    Private Sub _SetupValidation()
        '' assign limits to autogate controls
        sngOpenCloseVel.Tag = "_open_close_speed"
        intP.Tag = "_nuGate_Manual_P"
        intI.Tag = "_nuGate_Manual_I"
        intD.Tag = "_nuGate_Manual_D"
        'autogate parameters
        sngMaxPmacVelocity.Tag = "_max_pgm_vel_Ix16"
        intPmacAccelTime.Tag = "_pgm_accel_time"

        'Cycle time monitoring
        sngMaxCycleTime.Tag = "_Max_Cycle_Time"

        'Setup pendant related value references
        SetupNumericLimits(ControlsHelpers.GetChildren(Me))

    End Sub

#End Region

#Region "Form events"

    ''' <summary>
    ''' Subscribes first, then resets pending values, then fills fields from them, then tags fields
    ''' and builds the helper. Validation setup depends on the fields already existing with their
    ''' values.
    ''' </summary>
    Private Sub ucSetupSettingsSysOpsController_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            AddHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged

            ' Runs before any field reads PendingUserValue, so the displayed values are the ones
            ' after the reset.
            CommittableVarBase.ResetPendingUserValues()

            'Language
            lblPendantRelated.Text = LanguageI18N.I18N_PendantRelatedValues
            lblOpenCloseVel.Text = LanguageI18N.I18N_zOpen + "/" + LanguageI18N.I18N_btClose + " " + LanguageI18N.I18N_Velocity
            lblManualP.Text = LanguageI18N.I18N_ProportionalGain
            lblManualI.Text = LanguageI18N.I18N_IntegralGain
            lblManualD.Text = LanguageI18N.I18N_DerivationGain
            lblMaxVelAccel.Text = LanguageI18N.I18N_lblMaxVelAccel
            lblMaxVel.Text = LanguageI18N.I18N_lblMaxVel & Environment.NewLine & " (Ix16)"
            lblAccelTime.Text = LanguageI18N.I18N_lblMaxAccelTime & " (TA())"
            UpdateFirmwareButton.Text = LanguageI18N.I18N_UpdateFirmware
            obYes.Text = LanguageI18N.I18N_Yes
            obNo.Text = LanguageI18N.I18N_No
            lblclosePinsWhenGateOpen.Text = LanguageI18N.I18N_closePinsWhenGateOpen
            ' Show current values
            sngOpenCloseVel.sValue = Format(Globals.Controller._open_close_speed.PendingUserValue, "0.00")
            sngOpenCloseVel.iUnits = StdUnitsEnum.mmSec
            sngOpenCloseVel.DecimalPlaces = 2                             ' set 2 dp for speed

            intP.sValue = Format(Globals.Controller._nuGate_Manual_P.PendingUserValue, "0.000")
            intP.iUnits = StdUnitsEnum.None
            intP.DecimalPlaces = 3

            intI.sValue = Format(Globals.Controller._nuGate_Manual_I.PendingUserValue, "0.000")
            intI.iUnits = StdUnitsEnum.None
            intI.DecimalPlaces = 3

            intD.sValue = Format(Globals.Controller._nuGate_Manual_D.PendingUserValue, "0.000")
            intD.iUnits = StdUnitsEnum.None
            intD.DecimalPlaces = 3

            'autogate parameters
            sngMaxPmacVelocity.sValue = Format(Globals.Controller._max_pgm_vel_Ix16.IoValue, "0.##")
            sngMaxPmacVelocity.iUnits = StdUnitsEnum.mmSec
            sngMaxPmacVelocity.DecimalPlaces = 2

            ' "#####" rounds to a whole number, so 250.6 shows as "251". A value of zero formats
            ' as an empty string.
            intPmacAccelTime.sValue = Format(Globals.Controller._pgm_accel_time.PendingUserValue, "#####")
            intPmacAccelTime.iUnits = StdUnitsEnum.Milliseconds
            intPmacAccelTime.DecimalPlaces = 0

            ' Shown from UserValue, not the pending value. obNo is always set to the opposite of
            ' obYes.
            obYes.Checked = Globals.Controller.closePinsWhenGateOpen.UserValue
            obNo.Checked = Not obYes.Checked

            ' Max cycle time monitoring- could be a factor of the time a gate is allowed to open to override a pulse

            sngMaxCycleTime.sValue = Format(Globals.Controller._Max_Cycle_Time.UserValue, "#####")
            chkCycleTimeMonitoring.Checked = Globals.Controller.Enable_Cycle_time_Monitoring.UserValue
            ' Keeps the max-cycle field usable only while monitoring is on. The checkbox click
            ' handler keeps it that way afterward.
            sngMaxCycleTime.Enabled = chkCycleTimeMonitoring.Checked

            ' The PID labels and fields are shown only when the capabilities report manual PID for
            ' the pending value selector.
            ShowHidePID(Globals.Controller.Capabilities.UsesManualPID(ValueSelector.PendingValue))

            _updater = Locator.Current.GetService(Of IUpdateManager)(Nothing)
            ' The button is shown only if the connection reports that its firmware needs the
            ' updater's package version.
            _SetFirmwareElementsVisibility(ConnectionMgr.Current.FirmwareNeedsUpdate(_updater.PackageVersion))

            _SetupValidation()

            'Initialize the helper for the UserControl so we can hook into the form events
            _helper = New StandardFormHelper(Me.ParentForm, False)

            UI.Helper.CenterInParent(Me)
        Catch Ex As Exception
            MessageBox.WillContinue(Ex)
        End Try
    End Sub

#End Region

    Private Sub ShowHidePID(isVisible As Boolean)
        lblManualP.Visible = isVisible
        lblManualI.Visible = isVisible
        lblManualD.Visible = isVisible
        intP.Visible = isVisible
        intI.Visible = isVisible
        intD.Visible = isVisible
    End Sub

    ''' <summary>
    ''' Called from another thread, it re-queues itself onto the UI thread with BeginInvoke and
    ''' returns at once. The nested call then takes the Else branch.
    ''' </summary>
    Private Sub _SetFirmwareElementsVisibility(visibility As Boolean)

        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(Sub()
                                              _SetFirmwareElementsVisibility(visibility)
                                          End Sub))
        Else
            UpdateFirmwareButton.Visible = visibility

        End If
    End Sub

    ''' <summary>
    ''' The confirmation shows the current firmware version and the package version. Each is
    ''' followed by two carriage returns.
    ''' </summary>
    Private Sub UpdateFirmwareButton_Click(sender As Object, e As EventArgs) Handles UpdateFirmwareButton.Click
        Dim updater As IUpdateManager = Locator.Current.GetService(Of IUpdateManager)(Nothing)
        Dim tempText As String = Globals.Controller.FirmwareVersionText
        Dim packageText As String = updater.PackageVersionString
        Dim assemblyText As String = String.Format("{0}{1}{2}", tempText, vbCr, vbCr)
        Dim updateText As String = String.Format("{0}{1}{2}", packageText, vbCr, vbCr)

        Dim message As String = String.Format(LanguageI18N.I18N_DoYouWantFirmwareUpdate, assemblyText, updateText)

        Dim result As DialogResult = MessageBox.Show(message, MessageBoxButtons.YesNo)
        If result = System.Windows.Forms.DialogResult.Yes Then
            ' The firmware lock is released before the updater starts. It is set again only when
            ' the updater reports IgnoreForever.
            Globals.Controller.FirmwareLocked.PendingIoValue = False
            ' The parent stays hidden while the updater runs. It is shown again for every reported
            ' mode except Updating.
            _DisplayParent(False)
            Dim updaterHelper As UpdaterHelpers = New UpdaterHelpers
            ' The callback runs once per output line from the updater process. Each non-empty line
            ' must be the name or numeric value of a FirmwareUpdateMode, or Enum.Parse throws.
            updaterHelper.StartUpdaterProcess(Me, New Action(Of Object, DataReceivedEventArgs, RALBETO.Framework.Core.FirmwareUpdateMode)(
                    Sub(updaterSender, updaterData, updaterResult)
                        If String.IsNullOrEmpty(updaterData.Data) Then Return
                        Select Case DirectCast([Enum].Parse(GetType(RALBETO.Framework.Core.FirmwareUpdateMode), updaterData.Data), FirmwareUpdateMode)
                            ' None and IgnoreOnce do nothing here and fall through to showing the
                            ' parent again.
                            Case FirmwareUpdateMode.None
                                ' here we are confirm user need to update
                            Case FirmwareUpdateMode.Updated
                                ' Shows the parent and returns, which has the same effect as
                                ' falling through.
                                _DisplayParent(True)
                                Return
                            Case FirmwareUpdateMode.IgnoreOnce
                                'no do nothing
                            Case FirmwareUpdateMode.Updating

                                ' Updating exits the application, so the parent is not shown
                                ' again.
                                updaterHelper.ApplicationExit()
                                Return
                            Case FirmwareUpdateMode.IgnoreForever
                                ' Restores the firmware lock, then falls through to show the
                                ' parent.
                                Globals.Controller.FirmwareLocked.PendingIoValue = True
                        End Select
                        _DisplayParent(True)

                    End Sub), False)

        End If
    End Sub

    ''' <summary>
    ''' Uses the same BeginInvoke pattern as the firmware button, so the updater callback can show
    ''' or hide ParentForm from any thread.
    ''' </summary>
    Private Sub _DisplayParent(display As Boolean)

        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(Sub()
                                              _DisplayParent(display)
                                          End Sub))
        Else
            If display Then
                ParentForm.Show()
            Else
                ParentForm.Hide()
            End If
        End If
    End Sub

#Region "CheckBox Events"
    ''' <summary>
    ''' Handles Click rather than CheckedChanged, so setting Checked in code during Load does not
    ''' run this handler. Load sets Enabled itself for that reason.
    ''' </summary>
    Private Sub chkCycleTimeMonitoring_Click(sender As Object, e As EventArgs) Handles chkCycleTimeMonitoring.Click
        sngMaxCycleTime.Enabled = chkCycleTimeMonitoring.Checked
    End Sub

#End Region
End Class
