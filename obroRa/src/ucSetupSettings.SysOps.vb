' A settings panel for trace data: it shows and edits the trace sampling rate, extended collection
' time, file-count limits, the save-traces flag and the mold-closed start and end flags, and lets
' the user delete stored trace files. On Load it hooks the shared keypad event, resets the
' controller's pending values and fills each control from those pending values or from
' My.Settings. Keypad edits and checkbox clicks write either a pending controller value or a
' setting, then save settings and commit pending values. KillMe saves, unhooks the keypad event
' and disposes the panel.
Imports RALBETO.Framework.Core.UI
Partial Public Class ucSetupSettingsSysOpsCycleData

#Region "Constructor"

#End Region 'Constructor

#Region "Methods"

#End Region 'Methods

#Region "Event Handlers"

#Region "Framework Overrides"
    ''' <summary>
    ''' The keypad event is reached through the KeyPadForm type rather than an instance, so this
    ''' handler must be removed before Dispose; otherwise the disposed panel would keep receiving
    ''' keypad changes.
    ''' </summary>
    Public Sub KillMe()
        Try
            My.Settings.Save()

            RemoveHandler RALBETO.Framework.Core.KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged

            Dispose()
        Catch ex As Exception
            RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)
        End Try
     End Sub
#End Region 'Framework Overrides
    ''' <summary>
    ''' The source is matched by reference against each numeric control. If parsing its text throws,
    ''' the catch shows the error, and Save and Commit are skipped. A source that matches no control
    ''' still causes a Save and a Commit.
    ''' </summary>
    Private Sub KeyPadValueChanged(ByRef ucSource As RALBETO.Framework.Core.INumericInput)
        Try
            If ucSource Is sngExtendDataCollection Then
                Globals.Controller._ExtendDataCollection.PendingUserValue = Single.Parse(ucSource.Text)
                If Globals.TheRunMode = Globals.RunMode.NewSimulator Then
                    ' GetType Is matches only the exact NetworkDeviceServer type, not a subclass,
                    ' and the simulator must exist before its cooling duration is touched.
                    If ConnectionMgr.Current.DeviceServer.GetType Is GetType(NetworkDeviceServer) AndAlso Not CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator Is Nothing Then
                        With CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
                            ' The value is in seconds, plus one second, turned into milliseconds;
                            ' for example, 2.5 gives (2.5 + 1) * 1000 = 3500.
                            .CoolingDuration = CType((Globals.Controller._ExtendDataCollection.PendingUserValue + 1) * 1000, UInt32)
                        End With
                    End If
                End If

            ElseIf ucSource Is sngTraceSamplingRate Then
                Globals.Controller._GatherRate.PendingUserValue = Single.Parse(ucSource.Text)

            ElseIf ucSource Is iMaxActiveFiles Then
                ' File limits go straight into My.Settings rather than through a pending
                ' controller value.
                My.Settings.iMaxActiveFiles = Integer.Parse(ucSource.Text)

            ElseIf ucSource Is iMaxArchiveFiles Then
                My.Settings.iMaxArchiveFiles = Integer.Parse(ucSource.Text)

            End If
            My.Settings.Save()
            ' The pending values set above reach the controller only through this Commit.
            CommittableVarBase.Commit()
        Catch ex As Exception
            RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)
        End Try
    End Sub
 
#Region "Validation"
    Private Sub _SetupValidation()
        ' Each Tag holds the name of the controller variable or setting that its control edits.
        ' These are set before SetupNumericLimits walks all child controls.
        sngExtendDataCollection.Tag = "_ExtendDataCollection"
        sngTraceSamplingRate.Tag = "_GatherRate"
        iMaxActiveFiles.Tag = "iMaxActiveFiles"
        iMaxArchiveFiles.Tag = "iMaxArchiveFiles"

        RALBETO.Framework.Core.ControlsHelpers.GetChildren(Me).SetupNumericLimits()
    End Sub
#End Region 'Validation
    ''' <summary>
    ''' One handler serves three checkboxes and tells them apart by Name. The save-traces flag is a
    ''' setting saved at once, while the two mold-closed flags are pending controller values. Commit
    ''' runs whichever box was clicked.
    ''' </summary>
    Private Sub btBlueCheckBox_Click(sender As System.Object, e As System.EventArgs) Handles chkSaveCycleData.Click, chkStartDataCollectionMC.Click, chkEndDataCollectionMC.Click
        Try

            Dim oBtn As RALBETO.Framework.Core.UI.CheckBox = TryCast(sender, RALBETO.Framework.Core.UI.CheckBox)
            If oBtn IsNot Nothing Then
                Select Case oBtn.Name
                    Case chkSaveCycleData.Name
                        My.Settings.bSaveTraces = oBtn.IsSelected
                        My.Settings.Save()

                    Case chkStartDataCollectionMC.Name
                        Globals.Controller.start_gather_on_mc.PendingUserValue = oBtn.IsSelected

                    Case chkEndDataCollectionMC.Name
                        Globals.Controller.end_gather_on_mc.PendingUserValue = oBtn.IsSelected

                End Select
                oBtn = Nothing
            End If
            CommittableVarBase.Commit()
        Catch ex As Exception
            RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)
        End Try
    End Sub

    Private Sub ucSetupSettingsSysOpsCycleData_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            'Register this before any of the controls get loaded
            AddHandler RALBETO.Framework.Core.KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged

            ' Every control below reads PendingUserValue, so the values shown are the freshly
            ' reset ones, not leftovers from an earlier edit.
            CommittableVarBase.ResetPendingUserValues() 'this must be called 1st so the BtOnOffXX routines are all setup correctly!
            lblTraceOptions.Text = LanguageI18N.I18N_TraceOptions '"Trace Options"
            lblExtendDataCollection.Text = LanguageI18N.I18N_ExtendedDataCollection + " (" + LanguageI18N.I18N_SecondsAbreviation + ")"
            lblTraceSamplingRate.Text = Globals.AppendUnitsText(LanguageI18N.I18N_TraceSamplingRate, Globals.EnumUnitsType.UnitsTypeSeconds, False)
            lblMaxNumActiveTraceFiles.Text = LanguageI18N.I18N_QMaxActiveFiles
            lblMaxNumArchiveFiles.Text = LanguageI18N.I18N_QMaxBackupFiles
            lblSaveCycleDataOptions.Text = LanguageI18N.I18N_SaveTraceDataOptions
            chkSaveCycleData.Text = LanguageI18N.I18N_QSaveData 'Save Cycle Data?
            chkStartDataCollectionMC.Text = LanguageI18N.I18N_dlgIMMStartMoldClosed
            chkEndDataCollectionMC.Text = LanguageI18N.I18N_dlgIMMEndMoldClosed

            lblDeleteTracesFrom.Text = LanguageI18N.I18N_DeleteTraceFilesFrom + ":"
            btDeleteActiveTraces.Text = LanguageI18N.I18N_Active
            btDeleteBackupTraces.Text = LanguageI18N.I18N_Backup
            btDeleteBoth.Text = LanguageI18N.I18N_Both


            sngExtendDataCollection.sValue = Globals.Controller._ExtendDataCollection.PendingUserValue.ToString
            sngExtendDataCollection.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.stdSEC ' UnitsTypeSeconds
            sngExtendDataCollection.DecimalPlaces = 1

            ' Shown with three decimals to match DecimalPlaces; for example, 0.05 displays as
            ' "0.050".
            sngTraceSamplingRate.sValue = Format(Globals.Controller._GatherRate.PendingUserValue, "0.000")
            sngTraceSamplingRate.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.stdSEC ' UnitsTypeSeconds
            sngTraceSamplingRate.DecimalPlaces = 3

            iMaxActiveFiles.sValue = My.Settings.iMaxActiveFiles.ToString
            iMaxActiveFiles.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.stdNONE ' UnitsTypeNone
            iMaxActiveFiles.DecimalPlaces = 0
            iMaxArchiveFiles.sValue = My.Settings.iMaxArchiveFiles.ToString
            iMaxArchiveFiles.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.stdNONE ' UnitsTypeNone
            iMaxArchiveFiles.DecimalPlaces = 0

            chkSaveCycleData.IsSelected = My.Settings.bSaveTraces

            ' With mold clamp off, both boxes are shown cleared and disabled, so they cannot be
            ' clicked. The controller's stored start and end flags are left unchanged.
            If Globals.Controller.mold_clamp_enabled.PendingUserValue Then
                chkStartDataCollectionMC.IsSelected = Globals.Controller.start_gather_on_mc.PendingUserValue
                chkEndDataCollectionMC.IsSelected = Globals.Controller.end_gather_on_mc.PendingUserValue
            Else
                chkStartDataCollectionMC.IsSelected = False
                chkEndDataCollectionMC.IsSelected = False
                chkStartDataCollectionMC.Enabled = False
                chkEndDataCollectionMC.Enabled = False
            End If
            ' Tags and limits are set after the values are loaded, as the last step before
            ' centering.
            _SetupValidation()

            Helper.CenterInParent(Me)
        Catch ex As Exception
            RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)
        End Try
    End Sub

    Private Sub btDeleteActiveTraces_Click(sender As Object, e As EventArgs) Handles btDeleteActiveTraces.Click
        ' Files are deleted only when the user confirms with OK; Cancel does nothing.
        If RALBETO.Framework.Core.UI.MessageBox.Show(LanguageI18N.I18N_DeleteActiveTraces, MessageBoxButtons.OKCancel) = DialogResult.OK Then
            Globals.TraceManager.DeleteActiveFiles()
        End If
    End Sub

    Private Sub btDeleteBackupTraces_Click(sender As Object, e As EventArgs) Handles btDeleteBackupTraces.Click
        If RALBETO.Framework.Core.UI.MessageBox.Show(LanguageI18N.I18N_DeletebackupTraces, MessageBoxButtons.OKCancel) = DialogResult.OK Then
            Globals.TraceManager.DeleteArchiveFiles()
        End If
    End Sub

    Private Sub btDeleteBoth_Click(sender As Object, e As EventArgs) Handles btDeleteBoth.Click
        ' After one confirmation, active files are deleted first and then archive files.
        If RALBETO.Framework.Core.UI.MessageBox.Show(LanguageI18N.I18N_DeleteallTraces, MessageBoxButtons.OKCancel) = DialogResult.OK Then
            Globals.TraceManager.DeleteActiveFiles()
            Globals.TraceManager.DeleteArchiveFiles()
        End If
    End Sub

#End Region 'Event Handlers
End Class
