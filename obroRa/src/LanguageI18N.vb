Imports RALBETO.Framework.Core

''' <summary>
''' The program's texts: each property is I18N_ followed by the key it passes to Language.sTxt, read
''' anew on every call. The workspace and Language.EnumDescription_I18N also find them by name.
''' </summary>
Public Module LanguageI18N

    ''' <summary>
    ''' Each getter passes the text after the I18N_ prefix, exactly as spelled, to Language.sTxt and
    ''' keeps no copy, so after a language switch the next read returns the new text; every property
    ''' below works the same way. Members of a VB Module are shared and can be used without the
    ''' module name.
    ''' </summary>
    Public ReadOnly Property I18N_Abbreviation_EOI As String
        Get
            Return Language.sTxt("Abbreviation_EOI")
        End Get
    End Property

    Public ReadOnly Property I18N_Abbreviation_MC As String
        Get
            Return Language.sTxt("Abbreviation_MC")
        End Get
    End Property

    ''' <summary>
    ''' SOI and SOP abbreviations have their own keys, separate from any full-length text, so short
    ''' and long forms can be translated independently.
    ''' </summary>
    Public ReadOnly Property I18N_Abbreviation_SOI As String
        Get
            Return Language.sTxt("Abbreviation_SOI")
        End Get
    End Property

    Public ReadOnly Property I18N_Abbreviation_SOP As String
        Get
            Return Language.sTxt("Abbreviation_SOP")
        End Get
    End Property

    Public ReadOnly Property I18N_Accumulatorcharged As String
        Get
            Return Language.sTxt("Accumulatorcharged")
        End Get
    End Property

    Public ReadOnly Property I18N_Active As String
        Get
            Return Language.sTxt("Active")
        End Get
    End Property

    Public ReadOnly Property I18N_ActiveErrors As String
        Get
            Return Language.sTxt("ActiveErrors")
        End Get
    End Property

    Public ReadOnly Property I18N_ActiveRecipeOption As String
        Get
            Return Language.sTxt("ActiveRecipeOption")
        End Get
    End Property

    Public ReadOnly Property I18N_ActuatorCalibration As String
        Get
            Return Language.sTxt("ActuatorCalibration")
        End Get
    End Property

    Public ReadOnly Property I18N_AddIdentifier As String
        Get
            Return Language.sTxt("AddIdentifier")
        End Get
    End Property

    ''' <summary>
    ''' The key must stay spelled exactly as it stands here. Changing the spelling on only one side,
    ''' the property or the text table, makes the lookup miss.
    ''' </summary>
    Public ReadOnly Property I18N_AdditioalIMMSignal As String
        Get
            Return Language.sTxt("AdditioalIMMSignal")
        End Get
    End Property

    Public ReadOnly Property I18N_AiCalibMessage As String
        Get
            Return Language.sTxt("AiCalibMessage")
        End Get
    End Property

    Public ReadOnly Property I18N_AiParms As String
        Get
            Return Language.sTxt("AiParms")
        End Get
    End Property

    Public ReadOnly Property I18N_allMonitors As String
        Get
            Return Language.sTxt("allMonitors")
        End Get
    End Property

    Public ReadOnly Property I18N_AnalogInputId As String
        Get
            Return Language.sTxt("AnalogInputId")
        End Get
    End Property

    ''' <summary>
    ''' Apply, ApplyChanges and btApply are three distinct keys, so each can be worded differently
    ''' even where the meaning is close.
    ''' </summary>
    Public ReadOnly Property I18N_Apply As String
        Get
            Return Language.sTxt("Apply")
        End Get
    End Property

    Public ReadOnly Property I18N_ApplyChanges As String
        Get
            Return Language.sTxt("ApplyChanges")
        End Get
    End Property

    Public ReadOnly Property I18N_ApplyChangesToAll As String
        Get
            Return Language.sTxt("ApplyChangesToAll")
        End Get
    End Property

    Public ReadOnly Property I18N_applyPreLoadtoAllPins As String
        Get
            Return Language.sTxt("applyPreLoadtoAllPins")
        End Get
    End Property

    Public ReadOnly Property I18N_ApplyStrokeToAll As String
        Get
            Return Language.sTxt("ApplyStrokeToAll")
        End Get
    End Property

    Public ReadOnly Property I18N_AreYouSureToDelete As String
        Get
            Return Language.sTxt("AreYouSureToDelete")
        End Get
    End Property

    ''' <summary>
    ''' This key is also used exactly as spelled; keep the property suffix and the stored key
    ''' identical when editing either.
    ''' </summary>
    Public ReadOnly Property I18N_AssginedRecipe As String
        Get
            Return Language.sTxt("AssginedRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_AutomaticMode As String
        Get
            Return Language.sTxt("AutomaticMode")
        End Get
    End Property

    Public ReadOnly Property I18N_AutomaticPurgeSignal As String
        Get
            Return Language.sTxt("AutomaticPurgeSignal")
        End Get
    End Property

    Public ReadOnly Property I18N_Axes As String
        Get
            Return Language.sTxt("Axes")
        End Get
    End Property

    Public ReadOnly Property I18N_Backup As String
        Get
            Return Language.sTxt("Backup")
        End Get
    End Property

    Public ReadOnly Property I18N_BAR As String
        Get
            Return Language.sTxt("BAR")
        End Get
    End Property

    Public ReadOnly Property I18N_Boost As String
        Get
            Return Language.sTxt("Boost")
        End Get
    End Property

    Public ReadOnly Property I18N_Both As String
        Get
            Return Language.sTxt("Both")
        End Get
    End Property

    ''' <summary>
    ''' The bt-prefixed keys are separate from the plain keys of the same word (Apply, Close, Exit,
    ''' SelectAll), so one can change without touching the other.
    ''' </summary>
    Public ReadOnly Property I18N_btApply As String
        Get
            Return Language.sTxt("btApply")
        End Get
    End Property

    Public ReadOnly Property I18N_btClearAll As String
        Get
            Return Language.sTxt("btClearAll")
        End Get
    End Property

    Public ReadOnly Property I18N_btClose As String
        Get
            Return Language.sTxt("btClose")
        End Get
    End Property

    Public ReadOnly Property I18N_btExit As String
        Get
            Return Language.sTxt("btExit")
        End Get
    End Property

    Public ReadOnly Property I18N_btnSetPinType As String
        Get
            Return Language.sTxt("btnSetPinType")
        End Get
    End Property

    Public ReadOnly Property I18N_btSave As String
        Get
            Return Language.sTxt("btSave")
        End Get
    End Property

    Public ReadOnly Property I18N_btSelectAll As String
        Get
            Return Language.sTxt("btSelectAll")
        End Get
    End Property

    Public ReadOnly Property I18N_CalibMoveFromHardStop As String
        Get
            Return Language.sTxt("CalibMoveFromHardStop")
        End Get
    End Property

    Public ReadOnly Property I18N_CalibPreLoadDidnotFindGate As String
        Get
            Return Language.sTxt("CalibPreLoadDidnotFindGate")
        End Get
    End Property

    Public ReadOnly Property I18N_CalibPreloadFiletoMoveBack As String
        Get
            Return Language.sTxt("CalibPreloadFiletoMoveBack")
        End Get
    End Property

    Public ReadOnly Property I18N_CalibPreloadReachedMaxTravel As String
        Get
            Return Language.sTxt("CalibPreloadReachedMaxTravel")
        End Get
    End Property

    Public ReadOnly Property I18N_calibrateactuator As String
        Get
            Return Language.sTxt("calibrateactuator")
        End Get
    End Property

    Public ReadOnly Property I18N_CalibratingForwardPosition As String
        Get
            Return Language.sTxt("CalibratingForwardPosition")
        End Get
    End Property

    ''' <summary>
    ''' The key is matched character for character; its spelling is part of the contract with the
    ''' text table.
    ''' </summary>
    Public ReadOnly Property I18N_CalibratingRectractedPosition As String
        Get
            Return Language.sTxt("CalibratingRectractedPosition")
        End Get
    End Property

    Public ReadOnly Property I18N_Calibration As String
        Get
            Return Language.sTxt("Calibration")
        End Get
    End Property

    Public ReadOnly Property I18N_CalibrationSummary As String
        Get
            Return Language.sTxt("CalibrationSummary")
        End Get
    End Property

    Public ReadOnly Property I18N_CallJaldenex As String
        Get
            Return Language.sTxt("CallJaldenex")
        End Get
    End Property

    Public ReadOnly Property I18N_Cancel As String
        Get
            Return Language.sTxt("Cancel")
        End Get
    End Property

    Public ReadOnly Property I18N_CannotCloseNozzle As String
        Get
            Return Language.sTxt("CannotCloseNozzle")
        End Get
    End Property

    Public ReadOnly Property I18N_Cannotcontinue As String
        Get
            Return Language.sTxt("Cannotcontinue")
        End Get
    End Property

    Public ReadOnly Property I18N_CannotFindLimit As String
        Get
            Return Language.sTxt("CannotFindLimit")
        End Get
    End Property

    Public ReadOnly Property I18N_CannotGenerateReport As String
        Get
            Return Language.sTxt("CannotGenerateReport")
        End Get
    End Property

    Public ReadOnly Property I18N_Card As String
        Get
            Return Language.sTxt("Card")
        End Get
    End Property

    Public ReadOnly Property I18N_CardInputNumber As String
        Get
            Return Language.sTxt("CardInputNumber")
        End Get
    End Property

    Public ReadOnly Property I18N_ChangeActiveRecipePinsWarning As String
        Get
            Return Language.sTxt("ChangeActiveRecipePinsWarning")
        End Get
    End Property

    Public ReadOnly Property I18N_CheckCommunicationCables As String
        Get
            Return Language.sTxt("CheckCommunicationCables")
        End Get
    End Property

    Public ReadOnly Property I18N_CheckForError As String
        Get
            Return Language.sTxt("CheckForError")
        End Get
    End Property

    Public ReadOnly Property I18N_clClosedPosition As String
        Get
            Return Language.sTxt("clClosedPosition")
        End Get
    End Property

    Public ReadOnly Property I18N_ClearerrorthenNext As String
        Get
            Return Language.sTxt("ClearerrorthenNext")
        End Get
    End Property

    Public ReadOnly Property I18N_ClearerrorthenOK As String
        Get
            Return Language.sTxt("ClearerrorthenOK")
        End Get
    End Property

    Public ReadOnly Property I18N_Clearnumberofcycles As String
        Get
            Return Language.sTxt("Clearnumberofcycles")
        End Get
    End Property

    Public ReadOnly Property I18N_ClearSelectedPins As String
        Get
            Return Language.sTxt("ClearSelectedPins")
        End Get
    End Property

    ''' <summary>
    ''' Close here and btClose above are separate keys; changing one text leaves the other as it
    ''' was.
    ''' </summary>
    Public ReadOnly Property I18N_Close As String
        Get
            Return Language.sTxt("Close")
        End Get
    End Property

    Public ReadOnly Property I18N_CloseatGate As String
        Get
            Return Language.sTxt("CloseatGate")
        End Get
    End Property

    Public ReadOnly Property I18N_ClosedControl As String
        Get
            Return Language.sTxt("ClosedControl")
        End Get
    End Property

    Public ReadOnly Property I18N_ClosedPositionGreaterThanMaxTravel As String
        Get
            Return Language.sTxt("ClosedPositionGreaterThanMaxTravel")
        End Get
    End Property

    Public ReadOnly Property I18N_CloseFailedInCal As String
        Get
            Return Language.sTxt("CloseFailedInCal")
        End Get
    End Property

    Public ReadOnly Property I18N_CloseInfo As String
        Get
            Return Language.sTxt("CloseInfo")
        End Get
    End Property

    Public ReadOnly Property I18N_CloseonPlug As String
        Get
            Return Language.sTxt("CloseonPlug")
        End Get
    End Property

    Public ReadOnly Property I18N_closePinsWhenGateOpen As String
        Get
            Return Language.sTxt("closePinsWhenGateOpen")
        End Get
    End Property

    Public ReadOnly Property I18N_cntspermm As String
        Get
            Return Language.sTxt("cntspermm")
        End Get
    End Property

    Public ReadOnly Property I18N_CommunicationsEstablished As String
        Get
            Return Language.sTxt("CommunicationsEstablished")
        End Get
    End Property

    Public ReadOnly Property I18N_CommunicationsFailed As String
        Get
            Return Language.sTxt("CommunicationsFailed")
        End Get
    End Property

    Public ReadOnly Property I18N_ComputeAvg As String
        Get
            Return Language.sTxt("ComputeAvg")
        End Get
    End Property

    Public ReadOnly Property I18N_ConfirmPreloadProcess As String
        Get
            Return Language.sTxt("ConfirmPreloadProcess")
        End Get
    End Property

    Public ReadOnly Property I18N_ConnectCables As String
        Get
            Return Language.sTxt("ConnectCables")
        End Get
    End Property

    Public ReadOnly Property I18N_ConnectingToController As String
        Get
            Return Language.sTxt("ConnectingToController")
        End Get
    End Property

    Public ReadOnly Property I18N_ConnectionFailed As String
        Get
            Return Language.sTxt("ConnectionFailed")
        End Get
    End Property

    Public ReadOnly Property I18N_ConnectionSucceeded As String
        Get
            Return Language.sTxt("ConnectionSucceeded")
        End Get
    End Property

    Public ReadOnly Property I18N_ConnectorPinNum As String
        Get
            Return Language.sTxt("ConnectorPinNum")
        End Get
    End Property

    Public ReadOnly Property I18N_continueCalibration As String
        Get
            Return Language.sTxt("continueCalibration")
        End Get
    End Property

    Public ReadOnly Property I18N_ContinueWithDownload As String
        Get
            Return Language.sTxt("ContinueWithDownload")
        End Get
    End Property

    Public ReadOnly Property I18N_Continuewithrecall As String
        Get
            Return Language.sTxt("Continuewithrecall")
        End Get
    End Property

    Public ReadOnly Property I18N_Controller As String
        Get
            Return Language.sTxt("Controller")
        End Get
    End Property

    Public ReadOnly Property I18N_ControllerFailedToInitialize As String
        Get
            Return Language.sTxt("ControllerFailedToInitialize")
        End Get
    End Property

    Public ReadOnly Property I18N_ControllerIP As String
        Get
            Return Language.sTxt("ControllerIP")
        End Get
    End Property

    Public ReadOnly Property I18N_ControllerIsReady As String
        Get
            Return Language.sTxt("ControllerIsReady")
        End Get
    End Property

    ''' <summary>
    ''' The five ControlMode keys below give one text per mode. This module holds only the texts; it
    ''' does not map them to mode values.
    ''' </summary>
    Public ReadOnly Property I18N_ControlModeCloseLoop As String
        Get
            Return Language.sTxt("ControlModeCloseLoop")
        End Get
    End Property

    Public ReadOnly Property I18N_ControlModeCloseLoopForcedClose As String
        Get
            Return Language.sTxt("ControlModeCloseLoopForcedClose")
        End Get
    End Property

    Public ReadOnly Property I18N_ControlModeKeepClosed As String
        Get
            Return Language.sTxt("ControlModeKeepClosed")
        End Get
    End Property

    Public ReadOnly Property I18N_ControlModeOpenLoopFeedback As String
        Get
            Return Language.sTxt("ControlModeOpenLoopFeedback")
        End Get
    End Property

    Public ReadOnly Property I18N_ControlModeOpenLoopNoFeedback As String
        Get
            Return Language.sTxt("ControlModeOpenLoopNoFeedback")
        End Get
    End Property

    Public ReadOnly Property I18N_CoolingDuration As String
        Get
            Return Language.sTxt("CoolingDuration")
        End Get
    End Property

    Public ReadOnly Property I18N_Copy As String
        Get
            Return Language.sTxt("Copy")
        End Get
    End Property

    Public ReadOnly Property I18N_Counts As String
        Get
            Return Language.sTxt("Counts")
        End Get
    End Property

    Public ReadOnly Property I18N_CountsPerMsecSquared As String
        Get
            Return Language.sTxt("CountsPerMsecSquared")
        End Get
    End Property

    Public ReadOnly Property I18N_CountsWhenClosed As String
        Get
            Return Language.sTxt("CountsWhenClosed")
        End Get
    End Property

    Public ReadOnly Property I18N_CountsWhenOpened As String
        Get
            Return Language.sTxt("CountsWhenOpened")
        End Get
    End Property

    Public ReadOnly Property I18N_CreateNewRecipe As String
        Get
            Return Language.sTxt("CreateNewRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_CreatingNewRecipe As String
        Get
            Return Language.sTxt("CreatingNewRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_Current As String
        Get
            Return Language.sTxt("Current")
        End Get
    End Property

    Public ReadOnly Property I18N_CurrentLanguage As String
        Get
            Return Language.sTxt("CurrentLanguage")
        End Get
    End Property

    Public ReadOnly Property I18N_CurrentMoldId As String
        Get
            Return Language.sTxt("CurrentMoldId")
        End Get
    End Property

    Public ReadOnly Property I18N_currentMonitor As String
        Get
            Return Language.sTxt("currentMonitor")
        End Get
    End Property

    Public ReadOnly Property I18N_CycleCounters As String
        Get
            Return Language.sTxt("CycleCounters")
        End Get
    End Property

    ''' <summary>
    ''' The key begins with a lowercase letter; the property passes it exactly as written, so the
    ''' stored key must use the same case.
    ''' </summary>
    Public ReadOnly Property I18N_cycle As String
        Get
            Return Language.sTxt("cycle")
        End Get
    End Property

    Public ReadOnly Property I18N_CycleTime As String
        Get
            Return Language.sTxt("CycleTime")
        End Get
    End Property

    Public ReadOnly Property I18N_DataDisplayMode As String
        Get
            Return Language.sTxt("DataDisplayMode")
        End Get
    End Property

    Public ReadOnly Property I18N_DateCreated As String
        Get
            Return Language.sTxt("DateCreated")
        End Get
    End Property

    Public ReadOnly Property I18N_DebounceTime As String
        Get
            Return Language.sTxt("DebounceTime")
        End Get
    End Property

    Public ReadOnly Property I18N_DefaultRecipe As String
        Get
            Return Language.sTxt("DefaultRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_DefineRecipes As String
        Get
            Return Language.sTxt("DefineRecipes")
        End Get
    End Property

    Public ReadOnly Property I18N_DelayToCheckSeqFinish As String
        Get
            Return Language.sTxt("DelayToCheckSeqFinish")
        End Get
    End Property

    Public ReadOnly Property I18N_DelayWithUnits As String
        Get
            Return Language.sTxt("DelayWithUnits")
        End Get
    End Property

    Public ReadOnly Property I18N_DeleteActiveTraces As String
        Get
            Return Language.sTxt("DeleteActiveTraces")
        End Get
    End Property

    Public ReadOnly Property I18N_DeleteallTraces As String
        Get
            Return Language.sTxt("DeleteallTraces")
        End Get
    End Property

    Public ReadOnly Property I18N_DeletebackupTraces As String
        Get
            Return Language.sTxt("DeletebackupTraces")
        End Get
    End Property

    Public ReadOnly Property I18N_DeleteTraceFilesFrom As String
        Get
            Return Language.sTxt("DeleteTraceFilesFrom")
        End Get
    End Property

    Public ReadOnly Property I18N_DerivationGain As String
        Get
            Return Language.sTxt("DerivationGain")
        End Get
    End Property

    Public ReadOnly Property I18N_Derivative As String
        Get
            Return Language.sTxt("Derivative")
        End Get
    End Property

    Public ReadOnly Property I18N_Description As String
        Get
            Return Language.sTxt("Description")
        End Get
    End Property

    Public ReadOnly Property I18N_DeselectAllPins As String
        Get
            Return Language.sTxt("DeselectAllPins")
        End Get
    End Property

    Public ReadOnly Property I18N_DigitalIONumber As String
        Get
            Return Language.sTxt("DigitalIONumber")
        End Get
    End Property

    Public ReadOnly Property I18N_DigitalIOValue As String
        Get
            Return Language.sTxt("DigitalIOValue")
        End Get
    End Property

    ''' <summary>
    ''' Disabled, ZoneDisabled and enableDisable are each a separate key, so a text change reaches
    ''' only the property that uses that key.
    ''' </summary>
    Public ReadOnly Property I18N_disabled As String
        Get
            Return Language.sTxt("disabled")
        End Get
    End Property

    Public ReadOnly Property I18N_Displayinj As String
        Get
            Return Language.sTxt("Displayinj")
        End Get
    End Property

    Public ReadOnly Property I18N_DisplayPlotGrid As String
        Get
            Return Language.sTxt("DisplayPlotGrid")
        End Get
    End Property

    Public ReadOnly Property I18N_DistanceToTravel As String
        Get
            Return Language.sTxt("DistanceToTravel")
        End Get
    End Property

    Public ReadOnly Property I18N_DistanceWithUnits As String
        Get
            Return Language.sTxt("DistanceWithUnits")
        End Get
    End Property

    Public ReadOnly Property I18N_dlgImmConfig As String
        Get
            Return Language.sTxt("dlgImmConfig")
        End Get
    End Property

    Public ReadOnly Property I18N_dlgIMMEndMoldClosed As String
        Get
            Return Language.sTxt("dlgIMMEndMoldClosed")
        End Get
    End Property

    Public ReadOnly Property I18N_dlgIMMInvalidRange As String
        Get
            Return Language.sTxt("dlgIMMInvalidRange")
        End Get
    End Property

    Public ReadOnly Property I18N_dlgIMMStartMoldClosed As String
        Get
            Return Language.sTxt("dlgIMMStartMoldClosed")
        End Get
    End Property

    Public ReadOnly Property I18N_dlgSOConnWiz As String
        Get
            Return Language.sTxt("dlgSOConnWiz")
        End Get
    End Property

    Public ReadOnly Property I18N_dlgSOControllerConn As String
        Get
            Return Language.sTxt("dlgSOControllerConn")
        End Get
    End Property

    Public ReadOnly Property I18N_dlgSOLastUsed As String
        Get
            Return Language.sTxt("dlgSOLastUsed")
        End Get
    End Property

    Public ReadOnly Property I18N_DownloadCompleted As String
        Get
            Return Language.sTxt("DownloadCompleted")
        End Get
    End Property

    Public ReadOnly Property I18N_DoYouWantFirmwareUpdate As String
        Get
            Return Language.sTxt("DoYouWantFirmwareUpdate")
        End Get
    End Property

    Public ReadOnly Property I18N_DoYouWantToSkipTheRest As String
        Get
            Return Language.sTxt("DoYouWantToSkipTheRest")
        End Get
    End Property

    Public ReadOnly Property I18N_EditDescription As String
        Get
            Return Language.sTxt("EditDescription")
        End Get
    End Property

    Public ReadOnly Property I18N_EditMoldMap As String
        Get
            Return Language.sTxt("EditMoldMap")
        End Get
    End Property

    Public ReadOnly Property I18N_EditPinDescription As String
        Get
            Return Language.sTxt("EditPinDescription")
        End Get
    End Property

    Public ReadOnly Property I18N_eGateControllerError As String
        Get
            Return Language.sTxt("eGateControllerError")
        End Get
    End Property

    Public ReadOnly Property I18N_eGateControllerReady As String
        Get
            Return Language.sTxt("eGateControllerReady")
        End Get
    End Property

    Public ReadOnly Property I18N_EnableClosingAllPins As String
        Get
            Return Language.sTxt("EnableClosingAllPins")
        End Get
    End Property

    Public ReadOnly Property I18N_Enabled As String
        Get
            Return Language.sTxt("Enabled")
        End Get
    End Property

    Public ReadOnly Property I18N_enableDisable As String
        Get
            Return Language.sTxt("enableDisable")
        End Get
    End Property

    Public ReadOnly Property I18N_EnableFeDetection As String
        Get
            Return Language.sTxt("EnableFeDetection")
        End Get
    End Property

    Public ReadOnly Property I18N_EnableMotionErrorDetection As String
        Get
            Return Language.sTxt("EnableMotionErrorDetection")
        End Get
    End Property

    Public ReadOnly Property I18N_EnableMotorFeDetection As String
        Get
            Return Language.sTxt("EnableMotorFeDetection")
        End Get
    End Property

    Public ReadOnly Property I18N_EnableVGED As String
        Get
            Return Language.sTxt("EnableVGED")
        End Get
    End Property

    Public ReadOnly Property I18N_endOfInjection As String
        Get
            Return Language.sTxt("endOfInjection")
        End Get
    End Property

    Public ReadOnly Property I18N_endOfMasterFile As String
        Get
            Return Language.sTxt("endOfMasterFile")
        End Get
    End Property

    Public ReadOnly Property I18N_endOfProfile As String
        Get
            Return Language.sTxt("endOfProfile")
        End Get
    End Property

    Public ReadOnly Property I18N_EndRemoteSession As String
        Get
            Return Language.sTxt("EndRemoteSession")
        End Get
    End Property

    Public ReadOnly Property I18N_EnterDistance As String
        Get
            Return Language.sTxt("EnterDistance")
        End Get
    End Property

    Public ReadOnly Property I18N_EnterIpAddress As String
        Get
            Return Language.sTxt("EnterIpAddress")
        End Get
    End Property

    Public ReadOnly Property I18N_EnterNewMoldMgrTag As String
        Get
            Return Language.sTxt("EnterNewMoldMgrTag")
        End Get
    End Property

    Public ReadOnly Property I18N_EnterNumberOfPins As String
        Get
            Return Language.sTxt("EnterNumberOfPins")
        End Get
    End Property

    Public ReadOnly Property I18N_EnterPidGains As String
        Get
            Return Language.sTxt("EnterPidGains")
        End Get
    End Property

    Public ReadOnly Property I18N_EnterPreLoad As String
        Get
            Return Language.sTxt("EnterPreLoad")
        End Get
    End Property

    Public ReadOnly Property I18N_EnterRecipeName As String
        Get
            Return Language.sTxt("EnterRecipeName")
        End Get
    End Property

    Public ReadOnly Property I18N_EnterScrewPosition As String
        Get
            Return Language.sTxt("EnterScrewPosition")
        End Get
    End Property

    Public ReadOnly Property I18N_EnterTheNewName As String
        Get
            Return Language.sTxt("EnterTheNewName")
        End Get
    End Property

    ''' <summary>
    ''' EOI has its own key, separate from Abbreviation_EOI near the top of the module.
    ''' </summary>
    Public ReadOnly Property I18N_EOI As String
        Get
            Return Language.sTxt("EOI")
        End Get
    End Property

    Public ReadOnly Property I18N_ErrorContactRALBETO As String
        Get
            Return Language.sTxt("ErrorContactRALBETO")
        End Get
    End Property

    Public ReadOnly Property I18N_ErrorDescription As String
        Get
            Return Language.sTxt("ErrorDescription")
        End Get
    End Property

    Public ReadOnly Property I18N_ErrorDetection As String
        Get
            Return Language.sTxt("ErrorDetection")
        End Get
    End Property

    Public ReadOnly Property I18N_ErrorLog As String
        Get
            Return Language.sTxt("ErrorLog")
        End Get
    End Property

    Public ReadOnly Property I18N_ErrorMessage As String
        Get
            Return Language.sTxt("ErrorMessage")
        End Get
    End Property

    Public ReadOnly Property I18N_Errors As String
        Get
            Return Language.sTxt("Errors")
        End Get
    End Property

    Public ReadOnly Property I18N_ErrorNumberOfPins As String
        Get
            Return Language.sTxt("ErrorNumberOfPins")
        End Get
    End Property

    Public ReadOnly Property I18N_Errorstillpresent As String
        Get
            Return Language.sTxt("Errorstillpresent")
        End Get
    End Property

    Public ReadOnly Property I18N_EstablishingCommunications As String
        Get
            Return Language.sTxt("EstablishingCommunications")
        End Get
    End Property

    Public ReadOnly Property I18N_EStopPressed As String
        Get
            Return Language.sTxt("EStopPressed")
        End Get
    End Property

    Public ReadOnly Property I18N_EStopReleased As String
        Get
            Return Language.sTxt("EStopReleased")
        End Get
    End Property

    ''' <summary>
    ''' Exit and ExitToWin use separate keys from btExit, QExitToWin and msgExiteShopandShutdown, so
    ''' each can be worded on its own.
    ''' </summary>
    Public ReadOnly Property I18N_Exit As String
        Get
            Return Language.sTxt("Exit")
        End Get
    End Property

    Public ReadOnly Property I18N_ExitToWin As String
        Get
            Return Language.sTxt("ExitToWin")
        End Get
    End Property

    Public ReadOnly Property I18N_ExtendedDataCollection As String
        Get
            Return Language.sTxt("ExtendedDataCollection")
        End Get
    End Property

    Public ReadOnly Property I18N_ExtendPreloadLimit As String
        Get
            Return Language.sTxt("ExtendPreloadLimit")
        End Get
    End Property

    Public ReadOnly Property I18N_ExtraAnalogInputs As String
        Get
            Return Language.sTxt("ExtraAnalogInputs")
        End Get
    End Property

    Public ReadOnly Property I18N_ExtraDigitalInputs As String
        Get
            Return Language.sTxt("ExtraDigitalInputs")
        End Get
    End Property

    Public ReadOnly Property I18N_FailedtoReadProfiles As String
        Get
            Return Language.sTxt("FailedtoReadProfiles")
        End Get
    End Property

    Public ReadOnly Property I18N_FatalFolErr As String
        Get
            Return Language.sTxt("FatalFolErr")
        End Get
    End Property

    Public ReadOnly Property I18N_FeDetection As String
        Get
            Return Language.sTxt("FeDetection")
        End Get
    End Property

    Public ReadOnly Property I18N_FileUsedInMoldMapCannotBeDeleted As String
        Get
            Return Language.sTxt("FileUsedInMoldMapCannotBeDeleted")
        End Get
    End Property

    Public ReadOnly Property I18N_Filtersignalavailable As String
        Get
            Return Language.sTxt("Filtersignalavailable")
        End Get
    End Property

    Public ReadOnly Property I18N_FirmwareVersion As String
        Get
            Return Language.sTxt("FirmwareVersion")
        End Get
    End Property

    Public ReadOnly Property I18N_fixedTime As String
        Get
            Return Language.sTxt("fixedTime")
        End Get
    End Property

    Public ReadOnly Property I18N_FollowingError As String
        Get
            Return Language.sTxt("FollowingError")
        End Get
    End Property

    Public ReadOnly Property I18N_ForLimitedUsed As String
        Get
            Return Language.sTxt("ForLimitedUsed")
        End Get
    End Property

    Public ReadOnly Property I18N_frmWizBack As String
        Get
            Return Language.sTxt("frmWizBack")
        End Get
    End Property

    Public ReadOnly Property I18N_frmWizConnSummary As String
        Get
            Return Language.sTxt("frmWizConnSummary")
        End Get
    End Property

    Public ReadOnly Property I18N_frmWizFinish As String
        Get
            Return Language.sTxt("frmWizFinish")
        End Get
    End Property

    Public ReadOnly Property I18N_frmWizNext As String
        Get
            Return Language.sTxt("frmWizNext")
        End Get
    End Property

    Public ReadOnly Property I18N_fromClosed As String
        Get
            Return Language.sTxt("fromClosed")
        End Get
    End Property

    Public ReadOnly Property I18N_FullFlowPosition As String
        Get
            Return Language.sTxt("FullFlowPosition")
        End Get
    End Property

    Public ReadOnly Property I18N_GainsAtEnd As String
        Get
            Return Language.sTxt("GainsAtEnd")
        End Get
    End Property

    Public ReadOnly Property I18N_GainsAtStart As String
        Get
            Return Language.sTxt("GainsAtStart")
        End Get
    End Property

    Public ReadOnly Property I18N_gbAdvancedSettings As String
        Get
            Return Language.sTxt("gbAdvancedSettings")
        End Get
    End Property

    Public ReadOnly Property I18N_gbEnd As String
        Get
            Return Language.sTxt("gbEnd")
        End Get
    End Property

    Public ReadOnly Property I18N_gbPIDsGains As String
        Get
            Return Language.sTxt("gbPIDsGains")
        End Get
    End Property

    Public ReadOnly Property I18N_gbStart As String
        Get
            Return Language.sTxt("gbStart")
        End Get
    End Property

    Public ReadOnly Property I18N_gssDelay As String
        Get
            Return Language.sTxt("gssDelay")
        End Get
    End Property

    Public ReadOnly Property I18N_gsseGateDelay As String
        Get
            Return Language.sTxt("gsseGateDelay")
        End Get
    End Property

    Public ReadOnly Property I18N_gssGhStage1Sop As String
        Get
            Return Language.sTxt("gssGhStage1Sop")
        End Get
    End Property

    Public ReadOnly Property I18N_gssGhStage1Vel As String
        Get
            Return Language.sTxt("gssGhStage1Vel")
        End Get
    End Property

    Public ReadOnly Property I18N_gssGhStage2Vel As String
        Get
            Return Language.sTxt("gssGhStage2Vel")
        End Get
    End Property

    Public ReadOnly Property I18N_gssMoldOpened As String
        Get
            Return Language.sTxt("gssMoldOpened")
        End Get
    End Property

    Public ReadOnly Property I18N_gssMoveTo As String
        Get
            Return Language.sTxt("gssMoveTo")
        End Get
    End Property

    Public ReadOnly Property I18N_gssMoveType As String
        Get
            Return Language.sTxt("gssMoveType")
        End Get
    End Property

    Public ReadOnly Property I18N_gssScrewPos As String
        Get
            Return Language.sTxt("gssScrewPos")
        End Get
    End Property

    Public ReadOnly Property I18N_gssStartEvent As String
        Get
            Return Language.sTxt("gssStartEvent")
        End Get
    End Property

    Public ReadOnly Property I18N_gssStep As String
        Get
            Return Language.sTxt("gssStep")
        End Get
    End Property

    Public ReadOnly Property I18N_gssStepSequencer As String
        Get
            Return Language.sTxt("gssStepSequencer")
        End Get
    End Property

    Public ReadOnly Property I18N_HidePinPositions As String
        Get
            Return Language.sTxt("HidePinPositions")
        End Get
    End Property

    Public ReadOnly Property I18N_HomeClosingVel As String
        Get
            Return Language.sTxt("HomeClosingVel")
        End Get
    End Property

    Public ReadOnly Property I18N_HomeMotorInstructions As String
        Get
            Return Language.sTxt("HomeMotorInstructions")
        End Get
    End Property

    Public ReadOnly Property I18N_HomeMoves As String
        Get
            Return Language.sTxt("HomeMoves")
        End Get
    End Property

    Public ReadOnly Property I18N_HomeSearchVel As String
        Get
            Return Language.sTxt("HomeSearchVel")
        End Get
    End Property

    Public ReadOnly Property I18N_HPUAccumulatorNotCharged As String
        Get
            Return Language.sTxt("HPUAccumulatorNotCharged")
        End Get
    End Property

    Public ReadOnly Property I18N_HPUFilterClogged As String
        Get
            Return Language.sTxt("HPUFilterClogged")
        End Get
    End Property

    ''' <summary>
    ''' The key is used exactly as it stands; the property name and the stored key must match
    ''' character for character.
    ''' </summary>
    Public ReadOnly Property I18N_HPUMotorNotRuning As String
        Get
            Return Language.sTxt("HPUMotorNotRuning")
        End Get
    End Property

    Public ReadOnly Property I18N_HPUmustON As String
        Get
            Return Language.sTxt("HPUmustON")
        End Get
    End Property

    Public ReadOnly Property I18N_HPUOilLevelLow As String
        Get
            Return Language.sTxt("HPUOilLevelLow")
        End Get
    End Property

    ''' <summary>
    ''' Like the other HPU texts, this forwards its key unchanged, so renaming the property without
    ''' renaming the stored key breaks the lookup.
    ''' </summary>
    Public ReadOnly Property I18N_HPUOilTempratureHigh As String
        Get
            Return Language.sTxt("HPUOilTempratureHigh")
        End Get
    End Property

    Public ReadOnly Property I18N_HPUSetting As String
        Get
            Return Language.sTxt("HPUSetting")
        End Get
    End Property

    Public ReadOnly Property I18N_Identifier As String
        Get
            Return Language.sTxt("Identifier")
        End Get
    End Property

    Public ReadOnly Property I18N_IMMCycle As String
        Get
            Return Language.sTxt("IMMCycle")
        End Get
    End Property

    Public ReadOnly Property I18N_ImmEstopPressed As String
        Get
            Return Language.sTxt("ImmEstopPressed")
        End Get
    End Property

    Public ReadOnly Property I18N_ImmGatesClosed As String
        Get
            Return Language.sTxt("ImmGatesClosed")
        End Get
    End Property

    Public ReadOnly Property I18N_ImmInterfaceSignals As String
        Get
            Return Language.sTxt("ImmInterfaceSignals")
        End Get
    End Property

    Public ReadOnly Property I18N_IMMSIM As String
        Get
            Return Language.sTxt("IMMSIM")
        End Get
    End Property

    Public ReadOnly Property I18N_IMMStatusEStop As String
        Get
            Return Language.sTxt("IMMStatusEStop")
        End Get
    End Property

    Public ReadOnly Property I18N_IMMStatusNozzlesDisabled As String
        Get
            Return Language.sTxt("IMMStatusNozzlesDisabled")
        End Get
    End Property

    Public ReadOnly Property I18N_IMMStatusSafetyGateOpen As String
        Get
            Return Language.sTxt("IMMStatusSafetyGateOpen")
        End Get
    End Property

    Public ReadOnly Property I18N_IMMStatusWaitingForTemperatureSP As String
        Get
            Return Language.sTxt("IMMStatusWaitingForTemperatureSP")
        End Get
    End Property

    Public ReadOnly Property I18N_Increment As String
        Get
            Return Language.sTxt("Increment")
        End Get
    End Property

    Public ReadOnly Property I18N_injAssignment As String
        Get
            Return Language.sTxt("injAssignment")
        End Get
    End Property

    Public ReadOnly Property I18N_Injection As String
        Get
            Return Language.sTxt("Injection")
        End Get
    End Property

    Public ReadOnly Property I18N_InjectionCycleSettings As String
        Get
            Return Language.sTxt("InjectionCycleSettings")
        End Get
    End Property

    Public ReadOnly Property I18N_InPosTol As String
        Get
            Return Language.sTxt("InPosTol")
        End Get
    End Property

    Public ReadOnly Property I18N_InstalledSignals As String
        Get
            Return Language.sTxt("InstalledSignals")
        End Get
    End Property

    Public ReadOnly Property I18N_Integral As String
        Get
            Return Language.sTxt("Integral")
        End Get
    End Property

    Public ReadOnly Property I18N_IntegralGain As String
        Get
            Return Language.sTxt("IntegralGain")
        End Get
    End Property

    Public ReadOnly Property I18N_JunctionBoxCalibration As String
        Get
            Return Language.sTxt("JunctionBoxCalibration")
        End Get
    End Property

    Public ReadOnly Property I18N_lblApplyMsg As String
        Get
            Return Language.sTxt("lblApplyMsg")
        End Get
    End Property

    Public ReadOnly Property I18N_lblFastJogInc As String
        Get
            Return Language.sTxt("lblFastJogInc")
        End Get
    End Property

    Public ReadOnly Property I18N_lblHomeAccelTime As String
        Get
            Return Language.sTxt("lblHomeAccelTime")
        End Get
    End Property

    Public ReadOnly Property I18N_lblHomeMaxAccel As String
        Get
            Return Language.sTxt("lblHomeMaxAccel")
        End Get
    End Property

    ''' <summary>
    ''' The digits in this key are passed through like any other characters, and the stored key must
    ''' contain them unchanged.
    ''' </summary>
    Public ReadOnly Property I18N_lblIx69 As String
        Get
            Return Language.sTxt("lblIx69")
        End Get
    End Property

    Public ReadOnly Property I18N_lblMaxAccelTime As String
        Get
            Return Language.sTxt("lblMaxAccelTime")
        End Get
    End Property

    Public ReadOnly Property I18N_lblMaxVel As String
        Get
            Return Language.sTxt("lblMaxVel")
        End Get
    End Property

    Public ReadOnly Property I18N_lblMaxVelAccel As String
        Get
            Return Language.sTxt("lblMaxVelAccel")
        End Get
    End Property

    Public ReadOnly Property I18N_lblSelectPin As String
        Get
            Return Language.sTxt("lblSelectPin")
        End Get
    End Property

    Public ReadOnly Property I18N_lblSelectType As String
        Get
            Return Language.sTxt("lblSelectType")
        End Get
    End Property

    Public ReadOnly Property I18N_lblSlowJogInc As String
        Get
            Return Language.sTxt("lblSlowJogInc")
        End Get
    End Property

    Public ReadOnly Property I18N_LEDTol As String
        Get
            Return Language.sTxt("LEDTol")
        End Get
    End Property

    Public ReadOnly Property I18N_LimitNotFoundInCal As String
        Get
            Return Language.sTxt("LimitNotFoundInCal")
        End Get
    End Property

    Public ReadOnly Property I18N_LinearTravel As String
        Get
            Return Language.sTxt("LinearTravel")
        End Get
    End Property

    Public ReadOnly Property I18N_Load As String
        Get
            Return Language.sTxt("Load")
        End Get
    End Property

    Public ReadOnly Property I18N_LoadMaxStroke As String
        Get
            Return Language.sTxt("LoadMaxStroke")
        End Get
    End Property

    Public ReadOnly Property I18N_LoadRecipe As String
        Get
            Return Language.sTxt("LoadRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_LoadRecipeFromController As String
        Get
            Return Language.sTxt("LoadRecipeFromController")
        End Get
    End Property

    Public ReadOnly Property I18N_Login As String
        Get
            Return Language.sTxt("Login")
        End Get
    End Property

    Public ReadOnly Property I18N_LogOut As String
        Get
            Return Language.sTxt("LogOut")
        End Get
    End Property

    Public ReadOnly Property I18N_MakeSureImmNotInCycle As String
        Get
            Return Language.sTxt("MakeSureImmNotInCycle")
        End Get
    End Property

    Public ReadOnly Property I18N_ManualMode As String
        Get
            Return Language.sTxt("ManualMode")
        End Get
    End Property

    Public ReadOnly Property I18N_MasterPwd As String
        Get
            Return Language.sTxt("MasterPwd")
        End Get
    End Property

    Public ReadOnly Property I18N_MaxActiveFiles As String
        Get
            Return Language.sTxt("MaxActiveFiles")
        End Get
    End Property

    Public ReadOnly Property I18N_MaxBackupFiles As String
        Get
            Return Language.sTxt("MaxBackupFiles")
        End Get
    End Property

    Public ReadOnly Property I18N_MaxDelayToFirstPin As String
        Get
            Return Language.sTxt("MaxDelayToFirstPin")
        End Get
    End Property

    Public ReadOnly Property I18N_Maximum As String
        Get
            Return Language.sTxt("Maximum")
        End Get
    End Property

    Public ReadOnly Property I18N_MaxPinsAvailable As String
        Get
            Return Language.sTxt("MaxPinsAvailable")
        End Get
    End Property

    Public ReadOnly Property I18N_MaxTravel As String
        Get
            Return Language.sTxt("MaxTravel")
        End Get
    End Property

    Public ReadOnly Property I18N_mcInstalled As String
        Get
            Return Language.sTxt("mcInstalled")
        End Get
    End Property

    Public ReadOnly Property I18N_MenuAutomaticmode As String
        Get
            Return Language.sTxt("MenuAutomaticmode")
        End Get
    End Property

    Public ReadOnly Property I18N_MenuManualMode As String
        Get
            Return Language.sTxt("MenuManualMode")
        End Get
    End Property

    Public ReadOnly Property I18N_MenuRecipes As String
        Get
            Return Language.sTxt("MenuRecipes")
        End Get
    End Property

    Public ReadOnly Property I18N_MenuSettings As String
        Get
            Return Language.sTxt("MenuSettings")
        End Get
    End Property

    Public ReadOnly Property I18N_MissingMoldIDFile As String
        Get
            Return Language.sTxt("MissingMoldIDFile")
        End Get
    End Property

    Public ReadOnly Property I18N_mm As String
        Get
            Return Language.sTxt("mm")
        End Get
    End Property

    Public ReadOnly Property I18N_mmpersec As String
        Get
            Return Language.sTxt("mmpersec")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldClamped As String
        Get
            Return Language.sTxt("MoldClamped")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldEditor As String
        Get
            Return Language.sTxt("MoldEditor")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldImageAlreadyExists As String
        Get
            Return Language.sTxt("MoldImageAlreadyExists")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldingInProgressCannotCommit As String
        Get
            Return Language.sTxt("MoldingInProgressCannotCommit")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldManagerBadRecipe As String
        Get
            Return Language.sTxt("MoldManagerBadRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldManagerCommFail As String
        Get
            Return Language.sTxt("MoldManagerCommFail")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldManagerImmActive As String
        Get
            Return Language.sTxt("MoldManagerImmActive")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldManagerInvalidId As String
        Get
            Return Language.sTxt("MoldManagerInvalidId")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldManagerMissingRecipe As String
        Get
            Return Language.sTxt("MoldManagerMissingRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldManagerTerminated As String
        Get
            Return Language.sTxt("MoldManagerTerminated")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldMgrServer As String
        Get
            Return Language.sTxt("MoldMgrServer")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldMgrTag As String
        Get
            Return Language.sTxt("MoldMgrTag")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldSelectorCopyStep1 As String
        Get
            Return Language.sTxt("MoldSelectorCopyStep1")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldSelectorCopyStep2 As String
        Get
            Return Language.sTxt("MoldSelectorCopyStep2")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldSelectorCopyStep3 As String
        Get
            Return Language.sTxt("MoldSelectorCopyStep3")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldSettings As String
        Get
            Return Language.sTxt("MoldSettings")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldSignalNotDetected As String
        Get
            Return Language.sTxt("MoldSignalNotDetected")
        End Get
    End Property

    Public ReadOnly Property I18N_MoldTempAtsetpoint As String
        Get
            Return Language.sTxt("MoldTempAtsetpoint")
        End Get
    End Property

    Public ReadOnly Property I18N_MotionErrorDetection As String
        Get
            Return Language.sTxt("MotionErrorDetection")
        End Get
    End Property

    Public ReadOnly Property I18N_MotorDidNotMove As String
        Get
            Return Language.sTxt("MotorDidNotMove")
        End Get
    End Property

    Public ReadOnly Property I18N_MotorParms As String
        Get
            Return Language.sTxt("MotorParms")
        End Get
    End Property

    Public ReadOnly Property I18N_MotorReport As String
        Get
            Return Language.sTxt("MotorReport")
        End Get
    End Property

    ''' <summary>
    ''' The key is used as it stands; keep it identical to the entry in the text table.
    ''' </summary>
    Public ReadOnly Property I18N_MotorRuning As String
        Get
            Return Language.sTxt("MotorRuning")
        End Get
    End Property

    Public ReadOnly Property I18N_MotorSettings As String
        Get
            Return Language.sTxt("MotorSettings")
        End Get
    End Property

    Public ReadOnly Property I18N_MotorType As String
        Get
            Return Language.sTxt("MotorType")
        End Get
    End Property

    Public ReadOnly Property I18N_MoveIncrement As String
        Get
            Return Language.sTxt("MoveIncrement")
        End Get
    End Property

    Public ReadOnly Property I18N_MoveScrewFullyForward As String
        Get
            Return Language.sTxt("MoveScrewFullyForward")
        End Get
    End Property

    Public ReadOnly Property I18N_MoveScrewToRetracted As String
        Get
            Return Language.sTxt("MoveScrewToRetracted")
        End Get
    End Property

    Public ReadOnly Property I18N_MoveToFullFlow As String
        Get
            Return Language.sTxt("MoveToFullFlow")
        End Get
    End Property

    Public ReadOnly Property I18N_msgAfterRecallRecipe As String
        Get
            Return Language.sTxt("msgAfterRecallRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_msgAreyouEnableDisable As String
        Get
            Return Language.sTxt("msgAreyouEnableDisable")
        End Get
    End Property

    Public ReadOnly Property I18N_msgAreyoukeepClosed As String
        Get
            Return Language.sTxt("msgAreyoukeepClosed")
        End Get
    End Property

    Public ReadOnly Property I18N_msgCalibration As String
        Get
            Return Language.sTxt("msgCalibration")
        End Get
    End Property

    Public ReadOnly Property I18N_msgCalibrationCompleted As String
        Get
            Return Language.sTxt("msgCalibrationCompleted")
        End Get
    End Property

    Public ReadOnly Property I18N_msgConnectFirst As String
        Get
            Return Language.sTxt("msgConnectFirst")
        End Get
    End Property

    Public ReadOnly Property I18N_msgContRecall As String
        Get
            Return Language.sTxt("msgContRecall")
        End Get
    End Property

    Public ReadOnly Property I18N_msgDecimalSameGroup As String
        Get
            Return Language.sTxt("msgDecimalSameGroup")
        End Get
    End Property

    Public ReadOnly Property I18N_msgErrorSavingImmParameters As String
        Get
            Return Language.sTxt("msgErrorSavingImmParameters")
        End Get
    End Property

    Public ReadOnly Property I18N_msgErrReadingMotorParms As String
        Get
            Return Language.sTxt("msgErrReadingMotorParms")
        End Get
    End Property

    Public ReadOnly Property I18N_msgErrSavingChangesToeGate As String
        Get
            Return Language.sTxt("msgErrSavingChangesToeGate")
        End Get
    End Property

    Public ReadOnly Property I18N_msgExiteShopandShutdown As String
        Get
            Return Language.sTxt("msgExiteShopandShutdown")
        End Get
    End Property

    Public ReadOnly Property I18N_msgHomeCompleted As String
        Get
            Return Language.sTxt("msgHomeCompleted")
        End Get
    End Property

    Public ReadOnly Property I18N_MsgHomeFaildidNotReachHomeCurrent As String
        Get
            Return Language.sTxt("MsgHomeFaildidNotReachHomeCurrent")
        End Get
    End Property

    Public ReadOnly Property I18N_msgInj1ExceedMaxCycleTime As String
        Get
            Return Language.sTxt("msgInj1ExceedMaxCycleTime")
        End Get
    End Property

    Public ReadOnly Property I18N_msgInj2ExceedMaxCycleTime As String
        Get
            Return Language.sTxt("msgInj2ExceedMaxCycleTime")
        End Get
    End Property

    Public ReadOnly Property I18N_msgMoldOpenExceedMaxCycleTime As String
        Get
            Return Language.sTxt("msgMoldOpenExceedMaxCycleTime")
        End Get
    End Property

    Public ReadOnly Property I18N_msgPreloadWillApplyAfterHome As String
        Get
            Return Language.sTxt("msgPreloadWillApplyAfterHome")
        End Get
    End Property

    Public ReadOnly Property I18N_msgPreloadWillApplytoSelectPin As String
        Get
            Return Language.sTxt("msgPreloadWillApplytoSelectPin")
        End Get
    End Property

    Public ReadOnly Property I18N_msgPurgeBarrelProcess As String
        Get
            Return Language.sTxt("msgPurgeBarrelProcess")
        End Get
    End Property

    Public ReadOnly Property I18N_msgPurgeBarrelStart As String
        Get
            Return Language.sTxt("msgPurgeBarrelStart")
        End Get
    End Property

    Public ReadOnly Property I18N_msgPurgeNozzleProcess As String
        Get
            Return Language.sTxt("msgPurgeNozzleProcess")
        End Get
    End Property

    Public ReadOnly Property I18N_msgPurgeNozzleStart As String
        Get
            Return Language.sTxt("msgPurgeNozzleStart")
        End Get
    End Property

    Public ReadOnly Property I18N_msgRecallCompleted As String
        Get
            Return Language.sTxt("msgRecallCompleted")
        End Get
    End Property

    Public ReadOnly Property I18N_msgReHome As String
        Get
            Return Language.sTxt("msgReHome")
        End Get
    End Property

    Public ReadOnly Property I18N_msgStagesMustbeLessThan60 As String
        Get
            Return Language.sTxt("msgStagesMustbeLessThan60")
        End Get
    End Property

    Public ReadOnly Property I18N_msgTakePic As String
        Get
            Return Language.sTxt("msgTakePic")
        End Get
    End Property

    Public ReadOnly Property I18N_mtInstalled As String
        Get
            Return Language.sTxt("mtInstalled")
        End Get
    End Property

    Public ReadOnly Property I18N_MustHaveOneOpenableNozzle As String
        Get
            Return Language.sTxt("MustHaveOneOpenableNozzle")
        End Get
    End Property

    Public ReadOnly Property I18N_NewRecipeFailedToLoad As String
        Get
            Return Language.sTxt("NewRecipeFailedToLoad")
        End Get
    End Property

    Public ReadOnly Property I18N_NewRecipeFailedToSave As String
        Get
            Return Language.sTxt("NewRecipeFailedToSave")
        End Get
    End Property

    Public ReadOnly Property I18N_No As String
        Get
            Return Language.sTxt("No")
        End Get
    End Property

    Public ReadOnly Property I18N_NoMotorsFound As String
        Get
            Return Language.sTxt("NoMotorsFound")
        End Get
    End Property

    Public ReadOnly Property I18N_NONE As String
        Get
            Return Language.sTxt("NONE")
        End Get
    End Property

    Public ReadOnly Property I18N_NoProfile As String
        Get
            Return Language.sTxt("NoProfile")
        End Get
    End Property

    Public ReadOnly Property I18N_NotCalibrated As String
        Get
            Return Language.sTxt("NotCalibrated")
        End Get
    End Property

    Public ReadOnly Property I18N_NotResponding As String
        Get
            Return Language.sTxt("NotResponding")
        End Get
    End Property

    ''' <summary>
    ''' The NozzleStatus keys below each give one text. Any choice between them happens in the
    ''' calling code, not here.
    ''' </summary>
    Public ReadOnly Property I18N_NozzleStatusCurrentLimit As String
        Get
            Return Language.sTxt("NozzleStatusCurrentLimit")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusDriveOvervolt As String
        Get
            Return Language.sTxt("NozzleStatusDriveOvervolt")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusDriveTemp As String
        Get
            Return Language.sTxt("NozzleStatusDriveTemp")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusDriveUndervolt As String
        Get
            Return Language.sTxt("NozzleStatusDriveUndervolt")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusFailedRecovery As String
        Get
            Return Language.sTxt("NozzleStatusFailedRecovery")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusFatalFE As String
        Get
            Return Language.sTxt("NozzleStatusFatalFE")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusFeedbackError As String
        Get
            Return Language.sTxt("NozzleStatusFeedbackError")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusIncompleteSequence As String
        Get
            Return Language.sTxt("NozzleStatusIncompleteSequence")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusMotorTemp As String
        Get
            Return Language.sTxt("NozzleStatusMotorTemp")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusNegLimitSwitch As String
        Get
            Return Language.sTxt("NozzleStatusNegLimitSwitch")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusOpenedAtEnd As String
        Get
            Return Language.sTxt("NozzleStatusOpenedAtEnd")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusPhasingError As String
        Get
            Return Language.sTxt("NozzleStatusPhasingError")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusPosLimitSwitch As String
        Get
            Return Language.sTxt("NozzleStatusPosLimitSwitch")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusShortCircuit As String
        Get
            Return Language.sTxt("NozzleStatusShortCircuit")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusSuccessfulRecovery As String
        Get
            Return Language.sTxt("NozzleStatusSuccessfulRecovery")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusVoltageLimit As String
        Get
            Return Language.sTxt("NozzleStatusVoltageLimit")
        End Get
    End Property

    Public ReadOnly Property I18N_NozzleStatusWarningFE As String
        Get
            Return Language.sTxt("NozzleStatusWarningFE")
        End Get
    End Property

    Public ReadOnly Property I18N_obroRaInterface As String
        Get
            Return Language.sTxt("obroRaInterface")
        End Get
    End Property

    Public ReadOnly Property I18N_Off As String
        Get
            Return Language.sTxt("Off")
        End Get
    End Property

    Public ReadOnly Property I18N_Oillevelsignalavailable As String
        Get
            Return Language.sTxt("Oillevelsignalavailable")
        End Get
    End Property

    Public ReadOnly Property I18N_OilTemperaturesignalavailable As String
        Get
            Return Language.sTxt("OilTemperaturesignalavailable")
        End Get
    End Property

    Public ReadOnly Property I18N_OK As String
        Get
            Return Language.sTxt("OK")
        End Get
    End Property

    Public ReadOnly Property I18N_On As String
        Get
            Return Language.sTxt("On")
        End Get
    End Property

    Public ReadOnly Property I18N_OpenedPosition As String
        Get
            Return Language.sTxt("OpenedPosition")
        End Get
    End Property

    Public ReadOnly Property I18N_OpenEvent_MC As String
        Get
            Return Language.sTxt("OpenEvent_MC")
        End Get
    End Property

    Public ReadOnly Property I18N_OpenEvent_SOI1 As String
        Get
            Return Language.sTxt("OpenEvent_SOI1")
        End Get
    End Property

    Public ReadOnly Property I18N_OpenEvent_SOI2 As String
        Get
            Return Language.sTxt("OpenEvent_SOI2")
        End Get
    End Property

    Public ReadOnly Property I18N_OpenEvent_SOI3 As String
        Get
            Return Language.sTxt("OpenEvent_SOI3")
        End Get
    End Property

    Public ReadOnly Property I18N_OperateAutomaticMode As String
        Get
            Return Language.sTxt("OperateAutomaticMode")
        End Get
    End Property

    Public ReadOnly Property I18N_OperateManualMode As String
        Get
            Return Language.sTxt("OperateManualMode")
        End Get
    End Property

    Public ReadOnly Property I18N_OverwriteTheRest As String
        Get
            Return Language.sTxt("OverwriteTheRest")
        End Get
    End Property

    Public ReadOnly Property I18N_PackDuration As String
        Get
            Return Language.sTxt("PackDuration")
        End Get
    End Property

    Public ReadOnly Property I18N_PackTIme As String
        Get
            Return Language.sTxt("PackTIme")
        End Get
    End Property

    Public ReadOnly Property I18N_Parameter As String
        Get
            Return Language.sTxt("Parameter")
        End Get
    End Property

    Public ReadOnly Property I18N_PendantRelatedValues As String
        Get
            Return Language.sTxt("PendantRelatedValues")
        End Get
    End Property

    Public ReadOnly Property I18N_PerformPreload As String
        Get
            Return Language.sTxt("PerformPreload")
        End Get
    End Property

    Public ReadOnly Property I18N_PIDfrequency As String
        Get
            Return Language.sTxt("PIDfrequency")
        End Get
    End Property

    Public ReadOnly Property I18N_PIDJogSpeed As String
        Get
            Return Language.sTxt("PIDJogSpeed")
        End Get
    End Property

    Public ReadOnly Property I18N_Pin As String
        Get
            Return Language.sTxt("Pin")
        End Get
    End Property

    Public ReadOnly Property I18N_PinDidNotMoveInCal As String
        Get
            Return Language.sTxt("PinDidNotMoveInCal")
        End Get
    End Property

    Public ReadOnly Property I18N_PindidNotReachHomeCurrentInCal As String
        Get
            Return Language.sTxt("PindidNotReachHomeCurrentInCal")
        End Get
    End Property

    Public ReadOnly Property I18N_PingTestFailed As String
        Get
            Return Language.sTxt("PingTestFailed")
        End Get
    End Property

    Public ReadOnly Property I18N_PingTestSucceeded As String
        Get
            Return Language.sTxt("PingTestSucceeded")
        End Get
    End Property

    Public ReadOnly Property I18N_PinInvalidRangeInCal As String
        Get
            Return Language.sTxt("PinInvalidRangeInCal")
        End Get
    End Property

    Public ReadOnly Property I18N_pinPos As String
        Get
            Return Language.sTxt("pinPos")
        End Get
    End Property

    Public ReadOnly Property I18N_pinPosOOT As String
        Get
            Return Language.sTxt("pinPosOOT")
        End Get
    End Property

    Public ReadOnly Property I18N_PinReversedInCal As String
        Get
            Return Language.sTxt("PinReversedInCal")
        End Get
    End Property

    Public ReadOnly Property I18N_PinsDidNotOpen As String
        Get
            Return Language.sTxt("PinsDidNotOpen")
        End Get
    End Property

    Public ReadOnly Property I18N_PinsOnMold As String
        Get
            Return Language.sTxt("PinsOnMold")
        End Get
    End Property

    Public ReadOnly Property I18N_PleaseWait As String
        Get
            Return Language.sTxt("PleaseWait")
        End Get
    End Property

    Public ReadOnly Property I18N_PlotOverlayEnabled As String
        Get
            Return Language.sTxt("PlotOverlayEnabled")
        End Get
    End Property

    Public ReadOnly Property I18N_PlotOverlayNumberOfPlots As String
        Get
            Return Language.sTxt("PlotOverlayNumberOfPlots")
        End Get
    End Property

    Public ReadOnly Property I18N_Position As String
        Get
            Return Language.sTxt("Position")
        End Get
    End Property

    Public ReadOnly Property I18N_PreLoad As String
        Get
            Return Language.sTxt("PreLoad")
        End Get
    End Property

    Public ReadOnly Property I18N_PreparingConnectionWizard As String
        Get
            Return Language.sTxt("PreparingConnectionWizard")
        End Get
    End Property

    Public ReadOnly Property I18N_Pressure As String
        Get
            Return Language.sTxt("Pressure")
        End Get
    End Property

    Public ReadOnly Property I18N_pressureControl As String
        Get
            Return Language.sTxt("pressureControl")
        End Get
    End Property

    Public ReadOnly Property I18N_pressureControlOOT As String
        Get
            Return Language.sTxt("pressureControlOOT")
        End Get
    End Property

    Public ReadOnly Property I18N_PressureProfile As String
        Get
            Return Language.sTxt("PressureProfile")
        End Get
    End Property

    Public ReadOnly Property I18N_PressureProfileinInj As String
        Get
            Return Language.sTxt("PressureProfileinInj")
        End Get
    End Property

    Public ReadOnly Property I18N_PressureUnit As String
        Get
            Return Language.sTxt("PressureUnit")
        End Get
    End Property

    Public ReadOnly Property I18N_PressureWithUnits As String
        Get
            Return Language.sTxt("PressureWithUnits")
        End Get
    End Property

    Public ReadOnly Property I18N_ProcessMonitoring As String
        Get
            Return Language.sTxt("ProcessMonitoring")
        End Get
    End Property

    Public ReadOnly Property I18N_ProcessReport As String
        Get
            Return Language.sTxt("ProcessReport")
        End Get
    End Property

    Public ReadOnly Property I18N_ProcessSettings As String
        Get
            Return Language.sTxt("ProcessSettings")
        End Get
    End Property

    Public ReadOnly Property I18N_ProductionAdjustProcess As String
        Get
            Return Language.sTxt("ProductionAdjustProcess")
        End Get
    End Property

    Public ReadOnly Property I18N_ProductionPwd As String
        Get
            Return Language.sTxt("ProductionPwd")
        End Get
    End Property

    Public ReadOnly Property I18N_ProductionUserTitle As String
        Get
            Return Language.sTxt("ProductionUserTitle")
        End Get
    End Property

    Public ReadOnly Property I18N_PropertyOfRALBETO As String
        Get
            Return Language.sTxt("PropertyOfRALBETO")
        End Get
    End Property

    Public ReadOnly Property I18N_Proportional As String
        Get
            Return Language.sTxt("Proportional")
        End Get
    End Property

    Public ReadOnly Property I18N_ProportionalGain As String
        Get
            Return Language.sTxt("ProportionalGain")
        End Get
    End Property

    ''' <summary>
    ''' PSI and UnitsPSI are separate keys, as are BAR and UnitsBars, so a unit label and a unit
    ''' choice can be worded differently.
    ''' </summary>
    Public ReadOnly Property I18N_PSI As String
        Get
            Return Language.sTxt("PSI")
        End Get
    End Property

    Public ReadOnly Property I18N_PurgeIMMBarrel As String
        Get
            Return Language.sTxt("PurgeIMMBarrel")
        End Get
    End Property

    Public ReadOnly Property I18N_PurgeSelectedNozzle As String
        Get
            Return Language.sTxt("PurgeSelectedNozzle")
        End Get
    End Property

    Public ReadOnly Property I18N_QClearCounters As String
        Get
            Return Language.sTxt("QClearCounters")
        End Get
    End Property

    Public ReadOnly Property I18N_QDoYouWantToOverwrite As String
        Get
            Return Language.sTxt("QDoYouWantToOverwrite")
        End Get
    End Property

    Public ReadOnly Property I18N_QExitToWin As String
        Get
            Return Language.sTxt("QExitToWin")
        End Get
    End Property

    Public ReadOnly Property I18N_QMaxActiveFiles As String
        Get
            Return Language.sTxt("QMaxActiveFiles")
        End Get
    End Property

    Public ReadOnly Property I18N_QMaxBackupFiles As String
        Get
            Return Language.sTxt("QMaxBackupFiles")
        End Get
    End Property

    Public ReadOnly Property I18N_QSaveData As String
        Get
            Return Language.sTxt("QSaveData")
        End Get
    End Property

    Public ReadOnly Property I18N_readingParameters As String
        Get
            Return Language.sTxt("readingParameters")
        End Get
    End Property

    Public ReadOnly Property I18N_RecalibrateAgain As String
        Get
            Return Language.sTxt("RecalibrateAgain")
        End Get
    End Property

    Public ReadOnly Property I18N_RecipeAlreadyExists As String
        Get
            Return Language.sTxt("RecipeAlreadyExists")
        End Get
    End Property

    Public ReadOnly Property I18N_RecipeIsDifferent As String
        Get
            Return Language.sTxt("RecipeIsDifferent")
        End Get
    End Property

    Public ReadOnly Property I18N_RecipeName As String
        Get
            Return Language.sTxt("RecipeName")
        End Get
    End Property

    Public ReadOnly Property I18N_ReconcileRecipe As String
        Get
            Return Language.sTxt("ReconcileRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_ReconnectToNetwork As String
        Get
            Return Language.sTxt("ReconnectToNetwork")
        End Get
    End Property

    Public ReadOnly Property I18N_RemoteRequestMessage As String
        Get
            Return Language.sTxt("RemoteRequestMessage")
        End Get
    End Property

    Public ReadOnly Property I18N_RemoteSupportRequest As String
        Get
            Return Language.sTxt("RemoteSupportRequest")
        End Get
    End Property

    Public ReadOnly Property I18N_RemoveIdentifier As String
        Get
            Return Language.sTxt("RemoveIdentifier")
        End Get
    End Property

    Public ReadOnly Property I18N_RenameFailedAlreadyExists As String
        Get
            Return Language.sTxt("RenameFailedAlreadyExists")
        End Get
    End Property

    Public ReadOnly Property I18N_Report As String
        Get
            Return Language.sTxt("Report")
        End Get
    End Property

    Public ReadOnly Property I18N_ReportErrorOnSignal As String
        Get
            Return Language.sTxt("ReportErrorOnSignal")
        End Get
    End Property

    Public ReadOnly Property I18N_RequestRemoteSupport As String
        Get
            Return Language.sTxt("RequestRemoteSupport")
        End Get
    End Property

    Public ReadOnly Property I18N_ResetPinLocations As String
        Get
            Return Language.sTxt("ResetPinLocations")
        End Get
    End Property

    Public ReadOnly Property I18N_ResetTheControllerType As String
        Get
            Return Language.sTxt("ResetTheControllerType")
        End Get
    End Property

    Public ReadOnly Property I18N_ResistanceUnit As String
        Get
            Return Language.sTxt("ResistanceUnit")
        End Get
    End Property

    Public ReadOnly Property I18N_Resolution As String
        Get
            Return Language.sTxt("Resolution")
        End Get
    End Property

    Public ReadOnly Property I18N_RestartController As String
        Get
            Return Language.sTxt("RestartController")
        End Get
    End Property

    Public ReadOnly Property I18N_RestartwithRecipe As String
        Get
            Return Language.sTxt("RestartwithRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_Restricted As String
        Get
            Return Language.sTxt("Restricted")
        End Get
    End Property

    Public ReadOnly Property I18N_Retry As String
        Get
            Return Language.sTxt("Retry")
        End Get
    End Property

    Public ReadOnly Property I18N_ReversedHose As String
        Get
            Return Language.sTxt("ReversedHose")
        End Get
    End Property

    Public ReadOnly Property I18N_reversedirection As String
        Get
            Return Language.sTxt("reversedirection")
        End Get
    End Property

    Public ReadOnly Property I18N_Revert As String
        Get
            Return Language.sTxt("Revert")
        End Get
    End Property

    Public ReadOnly Property I18N_RollbackChanges As String
        Get
            Return Language.sTxt("RollbackChanges")
        End Get
    End Property

    Public ReadOnly Property I18N_rptAiSetup As String
        Get
            Return Language.sTxt("rptAiSetup")
        End Get
    End Property

    Public ReadOnly Property I18N_rptCloseOpenAndStroke As String
        Get
            Return Language.sTxt("rptCloseOpenAndStroke")
        End Get
    End Property

    Public ReadOnly Property I18N_rptCntScrewExtend As String
        Get
            Return Language.sTxt("rptCntScrewExtend")
        End Get
    End Property

    Public ReadOnly Property I18N_rptCntScrewRetract As String
        Get
            Return Language.sTxt("rptCntScrewRetract")
        End Get
    End Property

    Public ReadOnly Property I18N_rptDate As String
        Get
            Return Language.sTxt("rptDate")
        End Get
    End Property

    Public ReadOnly Property I18N_rptImage As String
        Get
            Return Language.sTxt("rptImage")
        End Get
    End Property

    Public ReadOnly Property I18N_rptImgAndNozzDesc As String
        Get
            Return Language.sTxt("rptImgAndNozzDesc")
        End Get
    End Property

    Public ReadOnly Property I18N_rptMaxStroke As String
        Get
            Return Language.sTxt("rptMaxStroke")
        End Get
    End Property

    Public ReadOnly Property I18N_rptMoldSetup As String
        Get
            Return Language.sTxt("rptMoldSetup")
        End Get
    End Property

    Public ReadOnly Property I18N_rptNozz As String
        Get
            Return Language.sTxt("rptNozz")
        End Get
    End Property

    Public ReadOnly Property I18N_rptNozzDesc As String
        Get
            Return Language.sTxt("rptNozzDesc")
        End Get
    End Property

    Public ReadOnly Property I18N_rptStrokeLen As String
        Get
            Return Language.sTxt("rptStrokeLen")
        End Get
    End Property

    Public ReadOnly Property I18N_SafetyGateClosed As String
        Get
            Return Language.sTxt("SafetyGateClosed")
        End Get
    End Property

    Public ReadOnly Property I18N_SafetyGateOpened As String
        Get
            Return Language.sTxt("SafetyGateOpened")
        End Get
    End Property

    Public ReadOnly Property I18N_SameStartEndGains As String
        Get
            Return Language.sTxt("SameStartEndGains")
        End Get
    End Property

    Public ReadOnly Property I18N_SaveTraceDataOptions As String
        Get
            Return Language.sTxt("SaveTraceDataOptions")
        End Get
    End Property

    Public ReadOnly Property I18N_ScrewCalibrationComplete As String
        Get
            Return Language.sTxt("ScrewCalibrationComplete")
        End Get
    End Property

    Public ReadOnly Property I18N_ScrewConfiguration As String
        Get
            Return Language.sTxt("ScrewConfiguration")
        End Get
    End Property

    Public ReadOnly Property I18N_ScrewPosition As String
        Get
            Return Language.sTxt("ScrewPosition")
        End Get
    End Property

    ''' <summary>
    ''' The trailing digit is part of the key, so ScrewPosition, ScrewPosition1 and ScrewPosition2
    ''' are three independent texts.
    ''' </summary>
    Public ReadOnly Property I18N_ScrewPosition1 As String
        Get
            Return Language.sTxt("ScrewPosition1")
        End Get
    End Property

    Public ReadOnly Property I18N_ScrewPosition2 As String
        Get
            Return Language.sTxt("ScrewPosition2")
        End Get
    End Property

    Public ReadOnly Property I18N_ScrewPositionCalibration As String
        Get
            Return Language.sTxt("ScrewPositionCalibration")
        End Get
    End Property

    Public ReadOnly Property I18N_ScrewPositionWithUnits As String
        Get
            Return Language.sTxt("ScrewPositionWithUnits")
        End Get
    End Property

    Public ReadOnly Property I18N_ScrewRecoveryTime As String
        Get
            Return Language.sTxt("ScrewRecoveryTime")
        End Get
    End Property

    Public ReadOnly Property I18N_sec As String
        Get
            Return Language.sTxt("sec")
        End Get
    End Property

    ''' <summary>
    ''' The key is used exactly as spelled; SecondsAbreviation, sec and TimeSec are three
    ''' independent texts.
    ''' </summary>
    Public ReadOnly Property I18N_SecondsAbreviation As String
        Get
            Return Language.sTxt("SecondsAbreviation")
        End Get
    End Property

    Public ReadOnly Property I18N_SecondScrewTriggerDelay As String
        Get
            Return Language.sTxt("SecondScrewTriggerDelay")
        End Get
    End Property

    Public ReadOnly Property I18N_SecondScrewTriggerType As String
        Get
            Return Language.sTxt("SecondScrewTriggerType")
        End Get
    End Property

    Public ReadOnly Property I18N_SelectAll As String
        Get
            Return Language.sTxt("SelectAll")
        End Get
    End Property

    Public ReadOnly Property I18N_SelectAllPins As String
        Get
            Return Language.sTxt("SelectAllPins")
        End Get
    End Property

    Public ReadOnly Property I18N_SelectSavedRecipe As String
        Get
            Return Language.sTxt("SelectSavedRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_SensorID As String
        Get
            Return Language.sTxt("SensorID")
        End Get
    End Property

    Public ReadOnly Property I18N_SensorIDValidRange As String
        Get
            Return Language.sTxt("SensorIDValidRange")
        End Get
    End Property

    Public ReadOnly Property I18N_SetClosedPositions As String
        Get
            Return Language.sTxt("SetClosedPositions")
        End Get
    End Property

    Public ReadOnly Property I18N_SetClosedPositionWithoutMoveToPos As String
        Get
            Return Language.sTxt("SetClosedPositionWithoutMoveToPos")
        End Get
    End Property

    Public ReadOnly Property I18N_SetControllerAddress As String
        Get
            Return Language.sTxt("SetControllerAddress")
        End Get
    End Property

    Public ReadOnly Property I18N_SetErrorSignal As String
        Get
            Return Language.sTxt("SetErrorSignal")
        End Get
    End Property

    Public ReadOnly Property I18N_SetInjectionInhibit As String
        Get
            Return Language.sTxt("SetInjectionInhibit")
        End Get
    End Property

    Public ReadOnly Property I18N_SetIPAddressOfController As String
        Get
            Return Language.sTxt("SetIPAddressOfController")
        End Get
    End Property

    Public ReadOnly Property I18N_SetMotorCount As String
        Get
            Return Language.sTxt("SetMotorCount")
        End Get
    End Property

    Public ReadOnly Property I18N_SetupCreated As String
        Get
            Return Language.sTxt("SetupCreated")
        End Get
    End Property

    Public ReadOnly Property I18N_SetupDoesNotExist As String
        Get
            Return Language.sTxt("SetupDoesNotExist")
        End Get
    End Property

    Public ReadOnly Property I18N_SetupHasDifferentMotorCount As String
        Get
            Return Language.sTxt("SetupHasDifferentMotorCount")
        End Get
    End Property

    Public ReadOnly Property I18N_SetupHasTooManyMotors As String
        Get
            Return Language.sTxt("SetupHasTooManyMotors")
        End Get
    End Property

    Public ReadOnly Property I18N_SetupPwd As String
        Get
            Return Language.sTxt("SetupPwd")
        End Get
    End Property

    Public ReadOnly Property I18N_SetupRestored As String
        Get
            Return Language.sTxt("SetupRestored")
        End Get
    End Property

    Public ReadOnly Property I18N_SetUpSystem As String
        Get
            Return Language.sTxt("SetUpSystem")
        End Get
    End Property

    Public ReadOnly Property I18N_SetupUsersOnly As String
        Get
            Return Language.sTxt("SetupUsersOnly")
        End Get
    End Property

    Public ReadOnly Property I18N_SetupUserTitle As String
        Get
            Return Language.sTxt("SetupUserTitle")
        End Get
    End Property

    Public ReadOnly Property I18N_ShotSize As String
        Get
            Return Language.sTxt("ShotSize")
        End Get
    End Property

    Public ReadOnly Property I18N_ShowAllPlots As String
        Get
            Return Language.sTxt("ShowAllPlots")
        End Get
    End Property

    Public ReadOnly Property I18N_ShowPinPositions As String
        Get
            Return Language.sTxt("ShowPinPositions")
        End Get
    End Property

    Public ReadOnly Property I18N_ShowRecipesOnDisk As String
        Get
            Return Language.sTxt("ShowRecipesOnDisk")
        End Get
    End Property

    Public ReadOnly Property I18N_ShowSimulationRecipes As String
        Get
            Return Language.sTxt("ShowSimulationRecipes")
        End Get
    End Property

    Public ReadOnly Property I18N_Shutdown As String
        Get
            Return Language.sTxt("Shutdown")
        End Get
    End Property

    Public ReadOnly Property I18N_ShuttingDown As String
        Get
            Return Language.sTxt("ShuttingDown")
        End Get
    End Property

    Public ReadOnly Property I18N_SignalName As String
        Get
            Return Language.sTxt("SignalName")
        End Get
    End Property

    Public ReadOnly Property I18N_SimulatorState As String
        Get
            Return Language.sTxt("SimulatorState")
        End Get
    End Property

    Public ReadOnly Property I18N_Skip As String
        Get
            Return Language.sTxt("Skip")
        End Get
    End Property

    Public ReadOnly Property I18N_SlowVelocityWithUnits As String
        Get
            Return Language.sTxt("SlowVelocityWithUnits")
        End Get
    End Property

    Public ReadOnly Property I18N_SoftLimitReached As String
        Get
            Return Language.sTxt("SoftLimitReached")
        End Get
    End Property

    Public ReadOnly Property I18N_soi2Installed As String
        Get
            Return Language.sTxt("soi2Installed")
        End Get
    End Property

    Public ReadOnly Property I18N_Sp1Installed As String
        Get
            Return Language.sTxt("Sp1Installed")
        End Get
    End Property

    Public ReadOnly Property I18N_Sp2Installed As String
        Get
            Return Language.sTxt("Sp2Installed")
        End Get
    End Property

    Public ReadOnly Property I18N_span As String
        Get
            Return Language.sTxt("span")
        End Get
    End Property

    Public ReadOnly Property I18N_SPforwardPosition As String
        Get
            Return Language.sTxt("SPforwardPosition")
        End Get
    End Property

    Public ReadOnly Property I18N_SPRetractedPosition As String
        Get
            Return Language.sTxt("SPRetractedPosition")
        End Get
    End Property

    ''' <summary>
    ''' The SS-prefixed keys that follow each give one text. Checking which one applies is left to
    ''' the calling code.
    ''' </summary>
    Public ReadOnly Property I18N_SSIncompatibleAnalogType As String
        Get
            Return Language.sTxt("SSIncompatibleAnalogType")
        End Get
    End Property

    Public ReadOnly Property I18N_SSIncompleteSequence As String
        Get
            Return Language.sTxt("SSIncompleteSequence")
        End Get
    End Property

    Public ReadOnly Property I18N_SSInvalidAnalogID2 As String
        Get
            Return Language.sTxt("SSInvalidAnalogID2")
        End Get
    End Property

    Public ReadOnly Property I18N_SSInvalidPressureValue As String
        Get
            Return Language.sTxt("SSInvalidPressureValue")
        End Get
    End Property

    Public ReadOnly Property I18N_SSMissingMovement As String
        Get
            Return Language.sTxt("SSMissingMovement")
        End Get
    End Property

    Public ReadOnly Property I18N_SSMissingOpenedPinAtSOI As String
        Get
            Return Language.sTxt("SSMissingOpenedPinAtSOI")
        End Get
    End Property

    Public ReadOnly Property I18N_SSMoldCloseMustOpenPin As String
        Get
            Return Language.sTxt("SSMoldCloseMustOpenPin")
        End Get
    End Property

    Public ReadOnly Property I18N_SSMoveCloseNotLast As String
        Get
            Return Language.sTxt("SSMoveCloseNotLast")
        End Get
    End Property

    Public ReadOnly Property I18N_SSMoveToOutOfRange As String
        Get
            Return Language.sTxt("SSMoveToOutOfRange")
        End Get
    End Property

    Public ReadOnly Property I18N_SSOutOfOrderTrigger As String
        Get
            Return Language.sTxt("SSOutOfOrderTrigger")
        End Get
    End Property

    Public ReadOnly Property I18N_SSPinMustMove As String
        Get
            Return Language.sTxt("SSPinMustMove")
        End Get
    End Property

    Public ReadOnly Property I18N_SSProfileMissing As String
        Get
            Return Language.sTxt("SSProfileMissing")
        End Get
    End Property

    Public ReadOnly Property I18N_SSRepeatedTrigger As String
        Get
            Return Language.sTxt("SSRepeatedTrigger")
        End Get
    End Property

    Public ReadOnly Property I18N_SSScrewPositionCannotFollowEOI As String
        Get
            Return Language.sTxt("SSScrewPositionCannotFollowEOI")
        End Get
    End Property

    Public ReadOnly Property I18N_SSScrewPositionNotDescending As String
        Get
            Return Language.sTxt("SSScrewPositionNotDescending")
        End Get
    End Property

    Public ReadOnly Property I18N_SSSOICannotFollowScrewPosition As String
        Get
            Return Language.sTxt("SSSOICannotFollowScrewPosition")
        End Get
    End Property

    Public ReadOnly Property I18N_SSTooManyProfiles As String
        Get
            Return Language.sTxt("SSTooManyProfiles")
        End Get
    End Property

    Public ReadOnly Property I18N_SSUnavailableTrigger As String
        Get
            Return Language.sTxt("SSUnavailableTrigger")
        End Get
    End Property

    Public ReadOnly Property I18N_SSVelocityDistanceTooLarge As String
        Get
            Return Language.sTxt("SSVelocityDistanceTooLarge")
        End Get
    End Property

    Public ReadOnly Property I18N_StageInjectionDistance As String
        Get
            Return Language.sTxt("StageInjectionDistance")
        End Get
    End Property

    Public ReadOnly Property I18N_StageInjectionDuration As String
        Get
            Return Language.sTxt("StageInjectionDuration")
        End Get
    End Property

    Public ReadOnly Property I18N_StageInjectionSpeed As String
        Get
            Return Language.sTxt("StageInjectionSpeed")
        End Get
    End Property

    Public ReadOnly Property I18N_StageInjectionTime As String
        Get
            Return Language.sTxt("StageInjectionTime")
        End Get
    End Property

    Public ReadOnly Property I18N_startOfInjection As String
        Get
            Return Language.sTxt("startOfInjection")
        End Get
    End Property

    Public ReadOnly Property I18N_startOfProfile As String
        Get
            Return Language.sTxt("startOfProfile")
        End Get
    End Property

    Public ReadOnly Property I18N_StateZeroOrOne As String
        Get
            Return Language.sTxt("StateZeroOrOne")
        End Get
    End Property

    Public ReadOnly Property I18N_Status As String
        Get
            Return Language.sTxt("Status")
        End Get
    End Property

    Public ReadOnly Property I18N_StatusUnknown As String
        Get
            Return Language.sTxt("StatusUnknown")
        End Get
    End Property

    Public ReadOnly Property I18N_StepOf As String
        Get
            Return Language.sTxt("StepOf")
        End Get
    End Property

    Public ReadOnly Property I18N_StraightPin As String
        Get
            Return Language.sTxt("StraightPin")
        End Get
    End Property

    Public ReadOnly Property I18N_Stroke As String
        Get
            Return Language.sTxt("Stroke")
        End Get
    End Property

    Public ReadOnly Property I18N_StrokeGreaterThanClosedPosition As String
        Get
            Return Language.sTxt("StrokeGreaterThanClosedPosition")
        End Get
    End Property

    Public ReadOnly Property I18N_StrokeGreaterThanZero As String
        Get
            Return Language.sTxt("StrokeGreaterThanZero")
        End Get
    End Property

    Public ReadOnly Property I18N_StrokeInfo As String
        Get
            Return Language.sTxt("StrokeInfo")
        End Get
    End Property

    Public ReadOnly Property I18N_StuckLimitInCal As String
        Get
            Return Language.sTxt("StuckLimitInCal")
        End Get
    End Property

    Public ReadOnly Property I18N_StuckOnLimit As String
        Get
            Return Language.sTxt("StuckOnLimit")
        End Get
    End Property

    ''' <summary>
    ''' Each numbered SupportPhone and SupportRegion key is independent. Nothing here pairs a phone
    ''' text with a region text; any pairing by number is up to the caller.
    ''' </summary>
    Public ReadOnly Property I18N_SupportPhone1 As String
        Get
            Return Language.sTxt("SupportPhone1")
        End Get
    End Property

    Public ReadOnly Property I18N_SupportPhone2 As String
        Get
            Return Language.sTxt("SupportPhone2")
        End Get
    End Property

    Public ReadOnly Property I18N_SupportPhone3 As String
        Get
            Return Language.sTxt("SupportPhone3")
        End Get
    End Property

    Public ReadOnly Property I18N_SupportRegion1 As String
        Get
            Return Language.sTxt("SupportRegion1")
        End Get
    End Property

    Public ReadOnly Property I18N_SupportRegion2 As String
        Get
            Return Language.sTxt("SupportRegion2")
        End Get
    End Property

    Public ReadOnly Property I18N_SupportRegion3 As String
        Get
            Return Language.sTxt("SupportRegion3")
        End Get
    End Property

    Public ReadOnly Property I18N_SystemInActiveCycle As String
        Get
            Return Language.sTxt("SystemInActiveCycle")
        End Get
    End Property

    Public ReadOnly Property I18N_SystemIsHomedMessage As String
        Get
            Return Language.sTxt("SystemIsHomedMessage")
        End Get
    End Property

    Public ReadOnly Property I18N_SystemNotReady As String
        Get
            Return Language.sTxt("SystemNotReady")
        End Get
    End Property

    Public ReadOnly Property I18N_SystemOptions As String
        Get
            Return Language.sTxt("SystemOptions")
        End Get
    End Property

    Public ReadOnly Property I18N_SystemOutputError As String
        Get
            Return Language.sTxt("SystemOutputError")
        End Get
    End Property

    Public ReadOnly Property I18N_SystemStateCalibrating As String
        Get
            Return Language.sTxt("SystemStateCalibrating")
        End Get
    End Property

    Public ReadOnly Property I18N_SystemStateWaitCalibration As String
        Get
            Return Language.sTxt("SystemStateWaitCalibration")
        End Get
    End Property

    Public ReadOnly Property I18N_SystemStateWaitHome As String
        Get
            Return Language.sTxt("SystemStateWaitHome")
        End Get
    End Property

    Public ReadOnly Property I18N_TabHomeMotors As String
        Get
            Return Language.sTxt("TabHomeMotors")
        End Get
    End Property

    Public ReadOnly Property I18N_TakePicture As String
        Get
            Return Language.sTxt("TakePicture")
        End Get
    End Property

    Public ReadOnly Property I18N_TaperedPin As String
        Get
            Return Language.sTxt("TaperedPin")
        End Get
    End Property

    Public ReadOnly Property I18N_Temperature As String
        Get
            Return Language.sTxt("Temperature")
        End Get
    End Property

    Public ReadOnly Property I18N_TemperatureWithUnits As String
        Get
            Return Language.sTxt("TemperatureWithUnits")
        End Get
    End Property

    Public ReadOnly Property I18N_Test As String
        Get
            Return Language.sTxt("Test")
        End Get
    End Property

    Public ReadOnly Property I18N_Themaxstrokeis As String
        Get
            Return Language.sTxt("Themaxstrokeis")
        End Get
    End Property

    Public ReadOnly Property I18N_ThermalPin As String
        Get
            Return Language.sTxt("ThermalPin")
        End Get
    End Property

    Public ReadOnly Property I18N_ThirdInjectionSignal As String
        Get
            Return Language.sTxt("ThirdInjectionSignal")
        End Get
    End Property

    Public ReadOnly Property I18N_time As String
        Get
            Return Language.sTxt("time")
        End Get
    End Property

    Public ReadOnly Property I18N_TimeSec As String
        Get
            Return Language.sTxt("TimeSec")
        End Get
    End Property

    Public ReadOnly Property I18N_TimeSecParen As String
        Get
            Return Language.sTxt("TimeSecParen")
        End Get
    End Property

    Public ReadOnly Property I18N_TimeToTravel As String
        Get
            Return Language.sTxt("TimeToTravel")
        End Get
    End Property

    Public ReadOnly Property I18N_TitleChangeNumberofPins As String
        Get
            Return Language.sTxt("TitleChangeNumberofPins")
        End Get
    End Property

    Public ReadOnly Property I18N_TitleLanguage As String
        Get
            Return Language.sTxt("TitleLanguage")
        End Get
    End Property

    Public ReadOnly Property I18N_TitleMoldImage As String
        Get
            Return Language.sTxt("TitleMoldImage")
        End Get
    End Property

    Public ReadOnly Property I18N_TitleNewRecipe As String
        Get
            Return Language.sTxt("TitleNewRecipe")
        End Get
    End Property

    Public ReadOnly Property I18N_TitlePinSettings As String
        Get
            Return Language.sTxt("TitlePinSettings")
        End Get
    End Property

    Public ReadOnly Property I18N_TitleSelectPicture As String
        Get
            Return Language.sTxt("TitleSelectPicture")
        End Get
    End Property

    Public ReadOnly Property I18N_TitleSelectPinType As String
        Get
            Return Language.sTxt("TitleSelectPinType")
        End Get
    End Property

    Public ReadOnly Property I18N_TitleSelectUnits As String
        Get
            Return Language.sTxt("TitleSelectUnits")
        End Get
    End Property

    Public ReadOnly Property I18N_TitleStartupOptions As String
        Get
            Return Language.sTxt("TitleStartupOptions")
        End Get
    End Property

    Public ReadOnly Property I18N_TitleTakePicture As String
        Get
            Return Language.sTxt("TitleTakePicture")
        End Get
    End Property

    Public ReadOnly Property I18N_ToggleSafetyGate As String
        Get
            Return Language.sTxt("ToggleSafetyGate")
        End Get
    End Property

    Public ReadOnly Property I18N_TraceOptions As String
        Get
            Return Language.sTxt("TraceOptions")
        End Get
    End Property

    Public ReadOnly Property I18N_TraceSamplingRate As String
        Get
            Return Language.sTxt("TraceSamplingRate")
        End Get
    End Property

    Public ReadOnly Property I18N_TryAgain As String
        Get
            Return Language.sTxt("TryAgain")
        End Get
    End Property

    Public ReadOnly Property I18N_Type As String
        Get
            Return Language.sTxt("Type")
        End Get
    End Property

    Public ReadOnly Property I18N_UnitsBars As String
        Get
            Return Language.sTxt("UnitsBars")
        End Get
    End Property

    Public ReadOnly Property I18N_UnitsPSI As String
        Get
            Return Language.sTxt("UnitsPSI")
        End Get
    End Property

    Public ReadOnly Property I18N_UnselectAll As String
        Get
            Return Language.sTxt("UnselectAll")
        End Get
    End Property

    Public ReadOnly Property I18N_UpdateFirmware As String
        Get
            Return Language.sTxt("UpdateFirmware")
        End Get
    End Property

    Public ReadOnly Property I18N_useAi As String
        Get
            Return Language.sTxt("useAi")
        End Get
    End Property

    Public ReadOnly Property I18N_UsedByMotors As String
        Get
            Return Language.sTxt("UsedByMotors")
        End Get
    End Property

    Public ReadOnly Property I18N_UseExtraDigitalInputs As String
        Get
            Return Language.sTxt("UseExtraDigitalInputs")
        End Get
    End Property

    Public ReadOnly Property I18N_UseJaldenexHPU As String
        Get
            Return Language.sTxt("UseJaldenexHPU")
        End Get
    End Property

    Public ReadOnly Property I18N_UseMoldMgr As String
        Get
            Return Language.sTxt("UseMoldMgr")
        End Get
    End Property

    ''' <summary>
    ''' The underscore in this name is part of the property name and of the key alike, so renaming
    ''' the property also changes what a by-name lookup must ask for.
    ''' </summary>
    Public ReadOnly Property I18N_UserTypeEnum_Production As String
        Get
            Return Language.sTxt("UserTypeEnum_Production")
        End Get
    End Property

    ''' <summary>
    ''' Like the Production entry above, this key repeats the property suffix in full, underscore
    ''' included.
    ''' </summary>
    Public ReadOnly Property I18N_UserTypeEnum_Setup As String
        Get
            Return Language.sTxt("UserTypeEnum_Setup")
        End Get
    End Property

    Public ReadOnly Property I18N_Value As String
        Get
            Return Language.sTxt("Value")
        End Get
    End Property

    Public ReadOnly Property I18N_ValueMustBeGreater0 As String
        Get
            Return Language.sTxt("ValueMustBeGreater0")
        End Get
    End Property

    Public ReadOnly Property I18N_ValueMustBeInRange As String
        Get
            Return Language.sTxt("ValueMustBeInRange")
        End Get
    End Property

    Public ReadOnly Property I18N_ValueMustBeLessThan As String
        Get
            Return Language.sTxt("ValueMustBeLessThan")
        End Get
    End Property

    Public ReadOnly Property I18N_ValveCommand As String
        Get
            Return Language.sTxt("ValveCommand")
        End Get
    End Property

    Public ReadOnly Property I18N_ValveGateED As String
        Get
            Return Language.sTxt("ValveGateED")
        End Get
    End Property

    Public ReadOnly Property I18N_ValveTypeProportional As String
        Get
            Return Language.sTxt("ValveTypeProportional")
        End Get
    End Property

    Public ReadOnly Property I18N_ValveTypeSolenoid As String
        Get
            Return Language.sTxt("ValveTypeSolenoid")
        End Get
    End Property

    Public ReadOnly Property I18N_Velocity As String
        Get
            Return Language.sTxt("Velocity")
        End Get
    End Property

    Public ReadOnly Property I18N_Version As String
        Get
            Return Language.sTxt("Version")
        End Get
    End Property

    Public ReadOnly Property I18N_ViewMap As String
        Get
            Return Language.sTxt("ViewMap")
        End Get
    End Property

    Public ReadOnly Property I18N_ViewTable As String
        Get
            Return Language.sTxt("ViewTable")
        End Get
    End Property

    Public ReadOnly Property I18N_Voltage As String
        Get
            Return Language.sTxt("Voltage")
        End Get
    End Property

    Public ReadOnly Property I18N_Wait As String
        Get
            Return Language.sTxt("Wait")
        End Get
    End Property

    Public ReadOnly Property I18N_WaitingForControllerReady As String
        Get
            Return Language.sTxt("WaitingForControllerReady")
        End Get
    End Property

    Public ReadOnly Property I18N_WarFolErr As String
        Get
            Return Language.sTxt("WarFolErr")
        End Get
    End Property

    Public ReadOnly Property I18N_WhichZones As String
        Get
            Return Language.sTxt("WhichZones")
        End Get
    End Property

    Public ReadOnly Property I18N_WizMoldPicture2BlankPicture As String
        Get
            Return Language.sTxt("WizMoldPicture2BlankPicture")
        End Get
    End Property

    Public ReadOnly Property I18N_WizMoldPictureInstructions1 As String
        Get
            Return Language.sTxt("WizMoldPictureInstructions1")
        End Get
    End Property

    Public ReadOnly Property I18N_WizMoldPictureInstructions2 As String
        Get
            Return Language.sTxt("WizMoldPictureInstructions2")
        End Get
    End Property

    Public ReadOnly Property I18N_WizMoldPictureOptionBlank As String
        Get
            Return Language.sTxt("WizMoldPictureOptionBlank")
        End Get
    End Property

    Public ReadOnly Property I18N_WizMoldPictureOptionCamera As String
        Get
            Return Language.sTxt("WizMoldPictureOptionCamera")
        End Get
    End Property

    Public ReadOnly Property I18N_WizMoldPictureOptionFromFile As String
        Get
            Return Language.sTxt("WizMoldPictureOptionFromFile")
        End Get
    End Property

    Public ReadOnly Property I18N_WizSysConfigChooseDefaultStartupScreen As String
        Get
            Return Language.sTxt("WizSysConfigChooseDefaultStartupScreen")
        End Get
    End Property

    Public ReadOnly Property I18N_WizSysConfigDoYouRequirePassword As String
        Get
            Return Language.sTxt("WizSysConfigDoYouRequirePassword")
        End Get
    End Property

    Public ReadOnly Property I18N_WrongPwd As String
        Get
            Return Language.sTxt("WrongPwd")
        End Get
    End Property

    Public ReadOnly Property I18N_Yes As String
        Get
            Return Language.sTxt("Yes")
        End Get
    End Property

    ''' <summary>
    ''' The z-prefixed keys at the end are looked up exactly like the others; the prefix is part of
    ''' each key and must match the stored entry.
    ''' </summary>
    Public ReadOnly Property I18N_zAnalogInput As String
        Get
            Return Language.sTxt("zAnalogInput")
        End Get
    End Property

    Public ReadOnly Property I18N_zCalibratedValue As String
        Get
            Return Language.sTxt("zCalibratedValue")
        End Get
    End Property

    Public ReadOnly Property I18N_zDisplayX As String
        Get
            Return Language.sTxt("zDisplayX")
        End Get
    End Property

    Public ReadOnly Property I18N_zDisplayY As String
        Get
            Return Language.sTxt("zDisplayY")
        End Get
    End Property

    Public ReadOnly Property I18N_zImmediately As String
        Get
            Return Language.sTxt("zImmediately")
        End Get
    End Property

    Public ReadOnly Property I18N_zImportPic As String
        Get
            Return Language.sTxt("zImportPic")
        End Get
    End Property

    Public ReadOnly Property I18N_zoffset As String
        Get
            Return Language.sTxt("zoffset")
        End Get
    End Property

    Public ReadOnly Property I18N_Zone As String
        Get
            Return Language.sTxt("Zone")
        End Get
    End Property

    Public ReadOnly Property I18N_ZoneCalibrationComplete As String
        Get
            Return Language.sTxt("ZoneCalibrationComplete")
        End Get
    End Property

    Public ReadOnly Property I18N_ZoneDisabled As String
        Get
            Return Language.sTxt("ZoneDisabled")
        End Get
    End Property

    Public ReadOnly Property I18N_zOpen As String
        Get
            Return Language.sTxt("zOpen")
        End Get
    End Property

    Public ReadOnly Property I18N_zOptions As String
        Get
            Return Language.sTxt("zOptions")
        End Get
    End Property

    Public ReadOnly Property I18N_zSaveData As String
        Get
            Return Language.sTxt("zSaveData")
        End Get
    End Property

    ''' <summary>
    ''' This is the last text in the module. A new text is added the same way: a read-only property
    ''' named I18N_ plus the key, returning Language.sTxt of that key.
    ''' </summary>
    Public ReadOnly Property I18N_zScale As String
        Get
            Return Language.sTxt("zScale")
        End Get
    End Property

End Module
