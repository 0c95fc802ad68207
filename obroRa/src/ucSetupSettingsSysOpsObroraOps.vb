' User control for system-operation settings: controller connection mode, pressure units, extra
' analog and digital inputs, process monitoring and a remote-support button backed by a Wi-Fi
' service. Load resolves the Wi-Fi service through the Splat locator, attaches event handlers when
' Wi-Fi is supported, then fills the option buttons from the controller's pending values and saved
' settings. Each click handler writes a pending value back and commits it. The handler delegates
' are kept in fields so that Disposed can detach the same instances.
Imports System.IO.Ports
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Updater
Imports ActionButton = RALBETO.Framework.Core.UI.ActionButton
Imports OptionButton = RALBETO.Framework.Core.UI.OptionButton
Imports MessageBox = RALBETO.Framework.Core.UI.MessageBox
Imports Renci.SshNet

Partial Public Class ucSetupSettingsSysOpsObroraOps
    Inherits Windows.Forms.UserControl
    Implements Splat.IEnableLogger

    ''' <summary>
    ''' Set only by the two-argument constructor. When set, Load leaves the remote-support button
    ''' hidden and skips the capability-based visibility and process-monitoring setup.
    ''' </summary>
    Private _isWizard As Boolean
    ''' <summary>
    ''' Resolved in Load. It stays Nothing if no service is registered, which is why UpdateLanguage
    ''' checks it first.
    ''' </summary>
    Private WithEvents _wiFi As RALBETO.Framework.Core.IwiFi
    ''' <summary>
    ''' Cached result of SupportsWiFiAsync. Handlers are attached and the button is shown only when
    ''' it is true.
    ''' </summary>
    Private _supportsWiFi As Boolean
    ''' <summary>
    ''' Kept so Disposed can pass RemoveHandler the same delegate instance that AddHandler received,
    ''' since a new lambda would not match.
    ''' </summary>
    Private _processExitedHandler As IwiFi.ProcessExitedEventHandler
    Private _connectionChangedHandler As IwiFi.ConnectionChangedEventHandler

#Region "Construction and Destruction"

    ''' <summary>
    ''' The remote-support caption depends on the live connection state: connected shows the
    ''' end-session text, otherwise the request text.
    ''' </summary>
    Public Sub UpdateLanguage()
        gbConnectionMode.Text = I18N_dlgSOControllerConn
        opUseLastDevice.Text = I18N_dlgSOLastUsed
        opConnectionWizard.Text = I18N_dlgSOConnWiz
        gbPressureUnits.Text = I18N_PressureUnit
        If _wiFi IsNot Nothing Then
            RequestRemoteSupportButton.Text = If(_wiFi.IsConnected(), I18N_EndRemoteSession, I18N_RequestRemoteSupport)
        End If
        opPsi.Text = I18N_PSI
        opBar.Text = I18N_BAR
        gbUseAI.Text = I18N_useAi
        gbUseAIOptionButtonNo.Text = I18N_No
        gbUseAIOptionButtonYes.Text = I18N_Yes
        UseExtraDigitalGroupBox.Text = I18N_UseExtraDigitalInputs
        UseExtraDigitalOptionButtonNo.Text = I18N_No
        UseExtraDigitalOptionButtonYes.Text = I18N_Yes
        gbProcessMonitor.Text = I18N_ProcessMonitoring
        opProcessMonitoringYes.Text = I18N_Yes
        opProcessMonitoringNo.Text = I18N_No
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Wizard layout hides the connection, remote-support, digital-input and process-monitoring
    ''' groups. UseAi picks one of two groups: True shows the AI group and hides pressure units,
    ''' False does the opposite.
    ''' </summary>
    Public Sub New(wizard As Boolean, Optional UseAi As Boolean = False)
        InitializeComponent()
        _isWizard = True
        gbConnectionMode.Visible = False
        RequestRemoteSupportButton.Visible = False
        UseExtraDigitalGroupBox.Visible = False
        gbProcessMonitor.Visible = False
        gbPressureUnits.Visible = Not UseAi
        gbUseAI.Visible = UseAi
    End Sub

#End Region

#Region "Events"

    Private Sub opUseLastDevice_CheckedChanged(sender As Object, e As EventArgs) Handles opUseLastDevice.CheckedChanged
        ' CheckedChanged fires on both selection and deselection, so the stored flag always
        ' mirrors the button's current state.
        ConnectionMgr.Current.UseLastSetup = opUseLastDevice.IsSelected
    End Sub
#End Region


    Private Sub opBar_Click(sender As Object, e As EventArgs) Handles opBar.Click
        Globals.SetPressureUnits(Globals.PressureUnitsType.BAR)
    End Sub

    Private Sub opPsi_Click(sender As Object, e As EventArgs) Handles opPsi.Click
        Globals.SetPressureUnits(Globals.PressureUnitsType.PSI)
    End Sub

    ''' <summary>
    ''' Yes and No both route here. The Yes button's state alone gives the boolean, and Commit
    ''' applies the pending value.
    ''' </summary>
    Private Sub opUseAi_Click(sender As Object, e As EventArgs) Handles gbUseAIOptionButtonNo.Click, gbUseAIOptionButtonYes.Click
        Globals.Controller.UseAi.PendingUserValue = gbUseAIOptionButtonYes.IsSelected
        CommittableVarBase.Commit()
    End Sub

    Private Sub opUsePM_Click(sender As Object, e As EventArgs) Handles opProcessMonitoringNo.Click, opProcessMonitoringYes.Click
        Globals.Controller.UseProcessMonitoring.PendingUserValue = opProcessMonitoringYes.IsSelected
        CommittableVarBase.Commit()
        ' Runs after the commit. Enabling recalculates the monitoring tolerances and alarms, while
        ' disabling clears existing monitoring errors from the active setup.
        If opProcessMonitoringYes.IsSelected Then
            Globals._pmac.ReCalcPMTolAndAlarm()
        Else
            Globals.gActiveSetup.ProcessMonitoring.RemoveAllError()
        End If
    End Sub

#Region "Functions"
    Private Sub _UseExtraDigitalSignalsOptionClick(sender As Object, e As EventArgs) Handles UseExtraDigitalOptionButtonNo.Click, UseExtraDigitalOptionButtonYes.Click
        Globals.Controller.UseXdi.PendingUserValue = UseExtraDigitalOptionButtonYes.IsSelected
        CommittableVarBase.Commit()
    End Sub

    Private Sub _SetRequestRemoteSupportButtonVisibility(visible As Boolean)
        ' Wi-Fi events may be raised off the UI thread. BeginInvoke queues the same call onto the
        ' control's thread without blocking the raiser.
        If InvokeRequired Then
            BeginInvoke(New Action(Sub() _SetRequestRemoteSupportButtonVisibility(visible)))
        Else
            RequestRemoteSupportButton.Visible = visible
        End If
    End Sub

    Private Sub _SetRequestRemoteSupportButtonText(text As String)
        If InvokeRequired Then
            BeginInvoke(New Action(Sub() _SetRequestRemoteSupportButtonText(text)))
        Else
            RequestRemoteSupportButton.Text = text
        End If
    End Sub

    Private Sub RequestRemoteSupportButton_Click(sender As Object, e As EventArgs) Handles RequestRemoteSupportButton.Click
        ' Same marshalling pattern as the setters above, so the body always runs on the UI thread.
        If InvokeRequired Then
            BeginInvoke(New Action(Sub() RequestRemoteSupportButton_Click(sender, e)))
        Else
            ' When not connected, opens the request wizard through the parent workspace. When
            ' connected, ends the process, and the ProcessExited handler then disconnects and
            ' resets the caption.
            If Not _wiFi.IsConnected() Then
                CType(ParentForm, frmWorkspace).Helper.ShowSubForm(New frmWizRequestRemoteSupport())
            Else
                _wiFi.EndProcess()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Async Sub event handler. Code after the Await resumes on the UI thread's captured context,
    ''' so the controls below are touched on that thread.
    ''' </summary>
    Private Async Sub ucSetupSettingsSysOpsObroraOps_Load(sender As Object, e As EventArgs) Handles Me.Load
        If DesignMode Then
            Return
        End If
        Try
            ' Inner Try logs Wi-Fi failures so that the rest of the settings still load.
            Try
                _wiFi = Splat.Locator.Current.GetService(Of RALBETO.Framework.Core.IwiFi)()
                If _wiFi IsNot Nothing Then
                    Dim supportWiFi = Await _wiFi.SupportsWiFiAsync()
                    _supportsWiFi = supportWiFi
                    If _supportsWiFi Then
                        _processExitedHandler = New IwiFi.ProcessExitedEventHandler(Sub(name)
                                                                                                _DisconnectWifi()
                                                                                                _SetRequestRemoteSupportButtonText(I18N_RequestRemoteSupport)
                                                                                            End Sub)
                        AddHandler _wiFi.ProcessExited, _processExitedHandler
                        _connectionChangedHandler = New IwiFi.ConnectionChangedEventHandler(Sub(connected)
                                                                                                        _SetRequestRemoteSupportButtonText(If(connected, I18N_EndRemoteSession, I18N_RequestRemoteSupport))
                                                                                                    End Sub)
                        AddHandler _wiFi.ConnectionChanged, _connectionChangedHandler
                        ' Goes through the marshalling setter because this runs after an Await.
                        _SetRequestRemoteSupportButtonVisibility(Not _isWizard)
                    End If
                End If
            Catch ex As Exception
                Me.Log.Error($"WiFi exception! {ex.Message}")
            End Try
            UpdateLanguage()

            If Not _isWizard Then
                ' The AI group appears only when the controller supports an extra analog input and
                ' has no motor analog input, both read from pending values.
                gbUseAI.Visible = Globals.Controller.Capabilities.SupportsExtraAnalogInput(ValueSelector.PendingValue) And Not Globals.Controller.Capabilities.HasMotorAnalogInput(ValueSelector.PendingValue)
                UseExtraDigitalGroupBox.Visible = Globals.Controller.Capabilities.SupportsDigitalInput(ValueSelector.PendingValue)
                opProcessMonitoringYes.IsSelected = Globals.Controller.UseProcessMonitoring.PendingUserValue
                opProcessMonitoringNo.IsSelected = Not Globals.Controller.UseProcessMonitoring.PendingUserValue
            End If

            opUseLastDevice.IsSelected = ConnectionMgr.Current.UseLastSetup
            opConnectionWizard.IsSelected = Not opUseLastDevice.IsSelected
            ' An unrecognized stored unit falls back to PSI, and SetPressureUnits makes that
            ' choice effective.
            Select Case My.Settings.PressureUnits
                Case Globals.PressureUnitsType.PSI
                    opPsi.IsSelected = True
                Case Globals.PressureUnitsType.BAR
                    opBar.IsSelected = True
                Case Else
                    opPsi.IsSelected = True
                    Globals.SetPressureUnits(Globals.PressureUnitsType.PSI)
            End Select
            gbUseAIOptionButtonYes.IsSelected = Globals.Controller.UseAi.PendingUserValue
            gbUseAIOptionButtonNo.IsSelected = Not gbUseAIOptionButtonYes.IsSelected
            UseExtraDigitalOptionButtonYes.IsSelected = Globals.Controller.UseXdi.PendingUserValue
            UseExtraDigitalOptionButtonNo.IsSelected = Not UseExtraDigitalOptionButtonYes.IsSelected
            ' Centering runs last so it sees the final visibility of the groups.
            RALBETO.Framework.Core.UI.Helper.CenterInParent(TableLayoutPanel1)
        Catch ex As Exception
            ' Any other load failure is reported to the user instead of escaping the Async Sub.
            MessageBox.WillContinue(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Async Sub, so the caller cannot observe failures. Exceptions are caught and logged here.
    ''' </summary>
    Private Async Sub _DisconnectWifi()
        Try
            Await _wiFi.DisconnectAsync(Globals.gSelectedWiFiAdapter)
            Me.Log.Info($"WiFi '{Globals.gSelectedWiFiNetwork}' disconnected")
        Catch ex As Exception
            Me.Log.Error($"WiFi error! {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Detaches both handlers so the Wi-Fi service no longer calls into a disposed control. The
    ''' fields are then cleared so a repeat call does nothing.
    ''' </summary>
    Private Sub ucSetupSettingsSysOpsObroraOps_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If _wiFi IsNot Nothing Then
            If _processExitedHandler IsNot Nothing Then RemoveHandler _wiFi.ProcessExited, _processExitedHandler
            If _connectionChangedHandler IsNot Nothing Then RemoveHandler _wiFi.ConnectionChanged, _connectionChangedHandler
        End If
        _processExitedHandler = Nothing
        _connectionChangedHandler = Nothing
    End Sub
#End Region

End Class
