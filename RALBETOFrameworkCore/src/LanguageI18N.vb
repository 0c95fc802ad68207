''' <summary>
''' Being a Module, every property here is shared and can be used without the module name by
''' code that imports this namespace. Nothing is cached. Each getter calls Language.sTxt again
''' on every read, so a read reflects whatever that call returns at that moment. Text already
''' copied into a control or variable is not updated by a later read.
''' </summary>
Public Module LanguageI18N

    ''' <summary>
    ''' Every property in this module follows one naming rule: its name is I18N_ followed by the
    ''' exact key it passes, with the same spelling and case. The key is a string literal and is
    ''' not derived from the property name. Renaming a property therefore leaves the lookup
    ''' unchanged, while editing the literal changes which entry every caller gets.
    ''' </summary>
    Public ReadOnly Property I18N_Date As String
        Get
            ' The getter does no date handling of its own. Any date shown beside this label is
            ' formatted by the caller, and the text returned is the same whatever date accompanies
            ' it.
            Return Language.sTxt("Date")
        End Get
    End Property

    ''' <summary>
    ''' There is no setter, so the wording for "Delete" cannot be changed by assigning to this
    ''' property. Only the entry that Language.sTxt reads under this key determines the text.
    ''' </summary>
    Public ReadOnly Property I18N_Delete As String
        Get
            Return Language.sTxt("Delete")
        End Get
    End Property

    ''' <summary>
    ''' RecipeInstructions and DragRecipesInstructions are separate literals. A search for one key
    ''' will not find the other, and editing one entry leaves the other unchanged.
    ''' </summary>
    Public ReadOnly Property I18N_RecipeInstructions As String
        Get
            Return Language.sTxt("RecipeInstructions")
        End Get
    End Property

    Public ReadOnly Property I18N_DragRecipesInstructions As String
        Get
            Return Language.sTxt("DragRecipesInstructions")
        End Get
    End Property

    ''' <summary>
    ''' Only the label text is returned. Which recipe is active is not known here, so the caller
    ''' must supply any recipe name shown after this label.
    ''' </summary>
    Public ReadOnly Property I18N_ActiveRecipeLabel As String
        Get
            Return Language.sTxt("ActiveRecipeLabel")
        End Get
    End Property

    ''' <summary>
    ''' "Rename" and "RenameSelection" are distinct keys. A button and a menu item that both rename
    ''' can carry different wording unless both entries are kept the same.
    ''' </summary>
    Public ReadOnly Property I18N_Rename As String
        Get
            Return Language.sTxt("Rename")
        End Get
    End Property

    ''' <summary>
    ''' RecipesOnMold, RecipesOnDisk and RecipesOnUsb are three separate keys. No getter here
    ''' takes an argument, so each storage location has its own entry and its own property.
    ''' </summary>
    Public ReadOnly Property I18N_RecipesOnMold As String
        Get
            Return Language.sTxt("RecipesOnMold")
        End Get
    End Property
    Public ReadOnly Property I18N_RecipesOnDisk As String
        Get
            Return Language.sTxt("RecipesOnDisk")
        End Get
    End Property
    ''' <summary>
    ''' The key spells "Usb" with one capital. The property name repeats that casing, so a text
    ''' search for RecipesOnUsb finds both the literal and the property.
    ''' </summary>
    Public ReadOnly Property I18N_RecipesOnUsb As String
        Get
            Return Language.sTxt("RecipesOnUsb")
        End Get
    End Property
    ''' <summary>
    ''' This returns message text only. No InvalidOperationException is created here, and any
    ''' throwing is done by the code that decides the operation is invalid.
    ''' </summary>
    Public ReadOnly Property I18N_InvalidOperation As String
        Get
            Return Language.sTxt("InvalidOperation")
        End Get
    End Property
    ''' <summary>
    ''' DoYouWantToOverwrite and the later QDoYouWantToOverwrite are distinct keys, as are
    ''' LoadRecipe/QLoadRecipe, StoreRecipe/QStoreRecipe and ClearCounters/QClearCounters.
    ''' Changing one wording leaves its partner as it was.
    ''' </summary>
    Public ReadOnly Property I18N_DoYouWantToOverwrite As String
        Get
            Return Language.sTxt("DoYouWantToOverwrite")
        End Get
    End Property
    ''' <summary>
    ''' The prompt for a new name does not see the name entered. Rejections use other keys, such as
    ''' InvalidFileName and FileNameInvalidCharsMsg, which the caller reads separately.
    ''' </summary>
    Public ReadOnly Property I18N_EnterTheNewName As String
        Get
            Return Language.sTxt("EnterTheNewName")
        End Get
    End Property
    ''' <summary>
    ''' No item name is passed in. If the prompt should name what is being deleted, the caller joins
    ''' that name to this text, which costs one lookup per read plus the caller's own string.
    ''' </summary>
    Public ReadOnly Property I18N_AreYouSureToDelete As String
        Get
            Return Language.sTxt("AreYouSureToDelete")
        End Get
    End Property
    Public ReadOnly Property I18N_LoadRecipe As String
        Get
            Return Language.sTxt("LoadRecipe")
        End Get
    End Property
    ''' <summary>
    ''' OverwriteTheRest, DeleteTheRest and DoYouWantToSkipTheRest are three separate keys for batch
    ''' prompts. Changing the wording of one does not affect the others.
    ''' </summary>
    Public ReadOnly Property I18N_OverwriteTheRest As String
        Get
            Return Language.sTxt("OverwriteTheRest")
        End Get
    End Property
    ''' <summary>
    ''' The rule that the active recipe cannot be deleted is not enforced here. This getter only
    ''' supplies the message, and the check belongs to the caller.
    ''' </summary>
    Public ReadOnly Property I18N_ActiveRecipeCannotBeDeleted As String
        Get
            Return Language.sTxt("ActiveRecipeCannotBeDeleted")
        End Get
    End Property
    ''' <summary>
    ''' InvalidRecipeToDelete and the next key, InvalidRecipeToRename, are distinct entries. A
    ''' caller that picks the wrong property shows the wrong wording, and nothing here checks which
    ''' operation is under way.
    ''' </summary>
    Public ReadOnly Property I18N_InvalidRecipeToDelete As String
        Get
            Return Language.sTxt("InvalidRecipeToDelete")
        End Get
    End Property
    Public ReadOnly Property I18N_InvalidRecipeToRename As String
        Get
            Return Language.sTxt("InvalidRecipeToRename")
        End Get
    End Property
    Public ReadOnly Property I18N_StoreRecipe As String
        Get
            Return Language.sTxt("StoreRecipe")
        End Get
    End Property
    ''' <summary>
    ''' Each getter returns the text of one key only. Any message built from several of these,
    ''' such as slot and replacement wording, is joined by the caller, and the caller also
    ''' decides the order.
    ''' </summary>
    Public ReadOnly Property I18N_InMoldSlot As String
        Get
            Return Language.sTxt("InMoldSlot")
        End Get
    End Property
    Public ReadOnly Property I18N_WillBeReplaced As String
        Get
            Return Language.sTxt("WillBeReplaced")
        End Get
    End Property
    ''' <summary>
    ''' "Recipe" is a single word key, separate from NewRecipe, LoadRecipe and RecipeIsInvalid.
    ''' Editing it changes only those callers that read this property.
    ''' </summary>
    Public ReadOnly Property I18N_Recipe As String
        Get
            Return Language.sTxt("Recipe")
        End Get
    End Property
    Public ReadOnly Property I18N_InvalidFileName As String
        Get
            Return Language.sTxt("InvalidFileName")
        End Get
    End Property
    ''' <summary>
    ''' ConfirmAllDeletionSecondNotice and ConfirmTabletAllDeletion are separate entries.
    ''' Removing or renaming one key does not affect the other.
    ''' </summary>
    Public ReadOnly Property I18N_ConfirmAllDeletionSecondNotice As String
        Get
            Return Language.sTxt("ConfirmAllDeletionSecondNotice")
        End Get
    End Property
    Public ReadOnly Property I18N_ConfirmTabletAllDeletion As String
        Get
            Return Language.sTxt("ConfirmTabletAllDeletion")
        End Get
    End Property
    ''' <summary>
    ''' "Copy" is independent of CopyAllRecipesToTablet, CopyAllRecipesToUsb and
    ''' MakeCopyOfAllRecipes. Each of these four keys is looked up on its own.
    ''' </summary>
    Public ReadOnly Property I18N_Copy As String
        Get
            Return Language.sTxt("Copy")
        End Get
    End Property
    Public ReadOnly Property I18N_CopyAllRecipesToTablet As String
        Get
            Return Language.sTxt("CopyAllRecipesToTablet")
        End Get
    End Property
    Public ReadOnly Property I18N_CopyAllRecipesToUsb As String
        Get
            Return Language.sTxt("CopyAllRecipesToUsb")
        End Get
    End Property
    ''' <summary>
    ''' ExistingRecipeOverwritten reports a result, while Exists at the next property is one word
    ''' with no subject. The caller supplies the item name if Exists is shown with one.
    ''' </summary>
    Public ReadOnly Property I18N_ExistingRecipeOverwritten As String
        Get
            Return Language.sTxt("ExistingRecipeOverwritten")
        End Get
    End Property
    Public ReadOnly Property I18N_Exists As String
        Get
            Return Language.sTxt("Exists")
        End Get
    End Property
    ''' <summary>
    ''' No USB device is detected or tested here. InvalidUsbDevice, further down, is a different key
    ''' that the caller chooses when it rejects a device.
    ''' </summary>
    Public ReadOnly Property I18N_InsertUsbForImportExport As String
        Get
            Return Language.sTxt("InsertUsbForImportExport")
        End Get
    End Property
    Public ReadOnly Property I18N_MakeCopyOfAllRecipes As String
        Get
            Return Language.sTxt("MakeCopyOfAllRecipes")
        End Get
    End Property
    Public ReadOnly Property I18N_NewRecipe As String
        Get
            Return Language.sTxt("NewRecipe")
        End Get
    End Property
    ''' <summary>
    ''' "Report" is separate from DetailedReport and SummaryReport. Each of the three is read with
    ''' its own call, so they can carry unrelated wording.
    ''' </summary>
    Public ReadOnly Property I18N_Report As String
        Get
            Return Language.sTxt("Report")
        End Get
    End Property
    ''' <summary>
    ''' ShowDisk and ShowUsb are separate from RecipesOnDisk and RecipesOnUsb. Keeping a button
    ''' label and a list heading consistent means editing two entries.
    ''' </summary>
    Public ReadOnly Property I18N_ShowDisk As String
        Get
            Return Language.sTxt("ShowDisk")
        End Get
    End Property
    Public ReadOnly Property I18N_ShowUsb As String
        Get
            Return Language.sTxt("ShowUsb")
        End Get
    End Property
    Public ReadOnly Property I18N_Close As String
        Get
            Return Language.sTxt("Close")
        End Get
    End Property
    ''' <summary>
    ''' ErrorDescription, User and DateTime are independent single keys. Showing all three side by
    ''' side costs three separate Language.sTxt calls, one for each read.
    ''' </summary>
    Public ReadOnly Property I18N_ErrorDescription As String
        Get
            Return Language.sTxt("ErrorDescription")
        End Get
    End Property
    Public ReadOnly Property I18N_User As String
        Get
            Return Language.sTxt("User")
        End Get
    End Property
    Public ReadOnly Property I18N_DateTime As String
        Get
            ' DateTime differs from the Date key at the top. Changing one entry's wording leaves
            ' the other as it was.
            Return Language.sTxt("DateTime")
        End Get
    End Property
    ''' <summary>
    ''' The error-count wording here holds no numbers. The counts themselves are not read or
    ''' limited in this module.
    ''' </summary>
    Public ReadOnly Property I18N_ErrorsToSave As String
        Get
            Return Language.sTxt("ErrorsToSave")
        End Get
    End Property
    ''' <summary>
    ''' ErrorsToDisplayMaximum is a full phrase, whereas MaximumOf below is a short piece. Neither
    ''' carries the limit value, so a count such as 50 must be formatted and joined by the caller.
    ''' </summary>
    Public ReadOnly Property I18N_ErrorsToDisplayMaximum As String
        Get
            Return Language.sTxt("ErrorsToDisplayMaximum")
        End Get
    End Property
    Public ReadOnly Property I18N_ErrorsToDisplayFromPast As String
        Get
            Return Language.sTxt("ErrorsToDisplayFromPast")
        End Get
    End Property
    Public ReadOnly Property I18N_HowManyErrorsToSave As String
        Get
            Return Language.sTxt("HowManyErrorsToSave")
        End Get
    End Property
    Public ReadOnly Property I18N_HowManyErrorsToInclude As String
        Get
            Return Language.sTxt("HowManyErrorsToInclude")
        End Get
    End Property
    ''' <summary>
    ''' This returns the same text whatever number follows it. For a limit of 50, the caller formats
    ''' 50 itself and joins it after this text.
    ''' </summary>
    Public ReadOnly Property I18N_MaximumOf As String
        Get
            Return Language.sTxt("MaximumOf")
        End Get
    End Property
    Public ReadOnly Property I18N_FromPast As String
        Get
            Return Language.sTxt("FromPast")
        End Get
    End Property
    Public ReadOnly Property I18N_ClearCounters As String
        Get
            Return Language.sTxt("ClearCounters")
        End Get
    End Property
    ''' <summary>
    ''' ControllerTurnedOn, MoldClamped and InjectionCycleOnBarrel are three separate keys. No
    ''' counter value is read or held here, only the wording.
    ''' </summary>
    Public ReadOnly Property I18N_ControllerTurnedOn As String
        Get
            Return Language.sTxt("ControllerTurnedOn")
        End Get
    End Property
    Public ReadOnly Property I18N_MoldClamped As String
        Get
            Return Language.sTxt("MoldClamped")
        End Get
    End Property
    Public ReadOnly Property I18N_InjectionCycleOnBarrel As String
        Get
            Return Language.sTxt("InjectionCycleOnBarrel")
        End Get
    End Property
    Public ReadOnly Property I18N_Name As String
        Get
            Return Language.sTxt("Name")
        End Get
    End Property
    ''' <summary>
    ''' CycleNumber, ByCycleNumber and InvalidCycleNumber are three distinct keys. A cycle number
    ''' itself never passes through these getters.
    ''' </summary>
    Public ReadOnly Property I18N_CycleNumber As String
        Get
            Return Language.sTxt("CycleNumber")
        End Get
    End Property
    ''' <summary>
    ''' Print and ViewInBrowser supply button text only. No printing or browser launch starts from
    ''' this module.
    ''' </summary>
    Public ReadOnly Property I18N_Print As String
        Get
            Return Language.sTxt("Print")
        End Get
    End Property
    Public ReadOnly Property I18N_ViewInBrowser As String
        Get
            Return Language.sTxt("ViewInBrowser")
        End Get
    End Property
    Public ReadOnly Property I18N_TheDefaultPrinterIs As String
        Get
            ' The printer name is not known here. A message naming the printer joins this text,
            ' the name from the caller and possibly ContinueToPrint, which makes two lookups plus
            ' one caller string.
            Return Language.sTxt("TheDefaultPrinterIs")
        End Get
    End Property
    Public ReadOnly Property I18N_ContinueToPrint As String
        Get
            Return Language.sTxt("ContinueToPrint")
        End Get
    End Property
    Public ReadOnly Property I18N_Yes As String
        Get
            ' Because each read calls Language.sTxt again, code that compares a stored answer with
            ' I18N_Yes compares it with the text current at comparison time, not the text shown
            ' when the answer was given.
            Return Language.sTxt("Yes")
        End Get
    End Property
    Public ReadOnly Property I18N_No As String
        Get
            ' "No" is its own key, so Yes and No can be reworded separately. Code that tells them
            ' apart by text depends on both entries being different.
            Return Language.sTxt("No")
        End Get
    End Property
    ''' <summary>
    ''' CycleCounters, Counter and Count are three keys with no shared lookup. Renaming one entry
    ''' leaves the other two unchanged.
    ''' </summary>
    Public ReadOnly Property I18N_CycleCounters As String
        Get
            Return Language.sTxt("CycleCounters")
        End Get
    End Property
    Public ReadOnly Property I18N_Counter As String
        Get
            Return Language.sTxt("Counter")
        End Get
    End Property
    Public ReadOnly Property I18N_Count As String
        Get
            Return Language.sTxt("Count")
        End Get
    End Property
    ''' <summary>
    ''' ClearActiveErrors, ClearErrorLog, ClearLog and ClearErrors are four separate keys. No
    ''' clearing happens here, so which one a button shows depends only on the property the caller
    ''' reads.
    ''' </summary>
    Public ReadOnly Property I18N_ClearActiveErrors As String
        Get
            Return Language.sTxt("ClearActiveErrors")
        End Get
    End Property
    Public ReadOnly Property I18N_ClearErrorLog As String
        Get
            Return Language.sTxt("ClearErrorLog")
        End Get
    End Property
    ''' <summary>
    ''' ActiveErrors and ErrorLog are labels only. No error list is held in this module.
    ''' </summary>
    Public ReadOnly Property I18N_ActiveErrors As String
        Get
            Return Language.sTxt("ActiveErrors")
        End Get
    End Property
    Public ReadOnly Property I18N_ErrorLog As String
        Get
            Return Language.sTxt("ErrorLog")
        End Get
    End Property
    Public ReadOnly Property I18N_DetailedReport As String
        Get
            Return Language.sTxt("DetailedReport")
        End Get
    End Property
    Public ReadOnly Property I18N_SummaryReport As String
        Get
            Return Language.sTxt("SummaryReport")
        End Get
    End Property
    Public ReadOnly Property I18N_ClearLog As String
        Get
            Return Language.sTxt("ClearLog")
        End Get
    End Property
    Public ReadOnly Property I18N_ClearErrors As String
        Get
            Return Language.sTxt("ClearErrors")
        End Get
    End Property
    Public ReadOnly Property I18N_Errors As String
        Get
            Return Language.sTxt("Errors")
        End Get
    End Property
    ''' <summary>
    ''' No selection is passed in. DeleteSelection and RenameSelection return fixed text whatever is
    ''' currently selected.
    ''' </summary>
    Public ReadOnly Property I18N_DeleteSelection As String
        Get
            Return Language.sTxt("DeleteSelection")
        End Get
    End Property
    Public ReadOnly Property I18N_RenameSelection As String
        Get
            Return Language.sTxt("RenameSelection")
        End Get
    End Property
    Public ReadOnly Property I18N_DeleteTheRest As String
        Get
            Return Language.sTxt("DeleteTheRest")
        End Get
    End Property
    ''' <summary>
    ''' SequenceNotCompleted and the two Pin messages that follow are independent keys. The
    ''' condition behind each message is detected by the caller, not here.
    ''' </summary>
    Public ReadOnly Property I18N_SequenceNotCompleted As String
        Get
            Return Language.sTxt("SequenceNotCompleted")
        End Get
    End Property
    Public ReadOnly Property I18N_PinLeftOpenedAtEndOfSequence As String
        Get
            Return Language.sTxt("PinLeftOpenedAtEndOfSequence")
        End Get
    End Property
    Public ReadOnly Property I18N_PinForcedClosedAtEndOfSequence As String
        Get
            Return Language.sTxt("PinForcedClosedAtEndOfSequence")
        End Get
    End Property
    ''' <summary>
    ''' FatalFollowingError, FatalFollowingErrorsRecovered and FatalFollowingErrorsFailedRecoveries
    ''' are three separate entries. None carries a count, so any number of recoveries is joined by
    ''' the caller.
    ''' </summary>
    Public ReadOnly Property I18N_FatalFollowingError As String
        Get
            Return Language.sTxt("FatalFollowingError")
        End Get
    End Property
    Public ReadOnly Property I18N_FatalFollowingErrorsRecovered As String
        Get
            Return Language.sTxt("FatalFollowingErrorsRecovered")
        End Get
    End Property
    Public ReadOnly Property I18N_FatalFollowingErrorsFailedRecoveries As String
        Get
            Return Language.sTxt("FatalFollowingErrorsFailedRecoveries")
        End Get
    End Property
    ''' <summary>
    ''' "Motor" is one word. If a motor number is shown with it, the caller appends the number, and
    ''' this getter returns the same text for every motor.
    ''' </summary>
    Public ReadOnly Property I18N_Motor As String
        Get
            Return Language.sTxt("Motor")
        End Get
    End Property
    Public ReadOnly Property I18N_TakePicture As String
        Get
            Return Language.sTxt("TakePicture")
        End Get
    End Property
    Public ReadOnly Property I18N_Accept As String
        Get
            Return Language.sTxt("Accept")
        End Get
    End Property
    ''' <summary>
    ''' TryAgain is separate from Retry, which appears later. The two can carry different wording,
    ''' and switching a caller between them changes the text shown.
    ''' </summary>
    Public ReadOnly Property I18N_TryAgain As String
        Get
            Return Language.sTxt("TryAgain")
        End Get
    End Property
    Public ReadOnly Property I18N_Cancel As String
        Get
            ' Cancel and the later OK are separate keys. Dialogs that read both make two
            ' independent lookups.
            Return Language.sTxt("Cancel")
        End Get
    End Property
    ''' <summary>
    ''' InvalidFileSystemEntries is message text only. No file system entries are examined in this
    ''' module.
    ''' </summary>
    Public ReadOnly Property I18N_InvalidFileSystemEntries As String
        Get
            Return Language.sTxt("InvalidFileSystemEntries")
        End Get
    End Property
    Public ReadOnly Property I18N_InvalidUsbDevice As String
        Get
            Return Language.sTxt("InvalidUsbDevice")
        End Get
    End Property
    ''' <summary>
    ''' UpdaterFileValidationFailed, UpdaterFailedValidatingPackage and the later
    ''' UpdaterFailedToValidatePackage are three distinct keys. Each can carry different
    ''' wording, and switching a caller from one to another changes the text shown.
    ''' </summary>
    Public ReadOnly Property I18N_UpdaterFileValidationFailed As String
        Get
            Return Language.sTxt("UpdaterFileValidationFailed")
        End Get
    End Property
    ''' <summary>
    ''' UpdaterFileCountMismatch holds no counts. Any expected or found file numbers must be added
    ''' by the caller.
    ''' </summary>
    Public ReadOnly Property I18N_UpdaterFileCountMismatch As String
        Get
            Return Language.sTxt("UpdaterFileCountMismatch")
        End Get
    End Property
    ''' <summary>
    ''' The SSH and FTP errors are separate keys. No connection is opened here, and the caller picks
    ''' the key that matches its failure.
    ''' </summary>
    Public ReadOnly Property I18N_UpdaterSshConnectionError As String
        Get
            Return Language.sTxt("UpdaterSshConnectionError")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterFtpConnectionError As String
        Get
            Return Language.sTxt("UpdaterFtpConnectionError")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterCreatedUpdatePackage As String
        Get
            Return Language.sTxt("UpdaterCreatedUpdatePackage")
        End Get
    End Property
    ''' <summary>
    ''' Step has no Updater prefix even though it sits among the updater messages. Its key is
    ''' simply "Step" and can be shared by any caller.
    ''' </summary>
    Public ReadOnly Property I18N_Step As String
        Get
            Return Language.sTxt("Step")
        End Get
    End Property
    ''' <summary>
    ''' The Updater progress keys from here on can be read in any order. This module enforces no
    ''' step sequence, so the order shown depends entirely on the caller.
    ''' </summary>
    Public ReadOnly Property I18N_UpdaterUploadedPackageToController As String
        Get
            Return Language.sTxt("UpdaterUploadedPackageToController")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterExtractedPackageOnController As String
        Get
            Return Language.sTxt("UpdaterExtractedPackageOnController")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterCreatedValidationPackageOnController As String
        Get
            Return Language.sTxt("UpdaterCreatedValidationPackageOnController")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterDownloadedValidationPackageFromController As String
        Get
            Return Language.sTxt("UpdaterDownloadedValidationPackageFromController")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterExtractedValidationPackageFromController As String
        Get
            Return Language.sTxt("UpdaterExtractedValidationPackageFromController")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterFailedValidatingPackage As String
        Get
            Return Language.sTxt("UpdaterFailedValidatingPackage")
        End Get
    End Property
    ''' <summary>
    ''' UpdaterSuccessfullyValidatedPackage is the success counterpart of the failure keys. Each
    ''' outcome has its own entry, and the caller chooses between them.
    ''' </summary>
    Public ReadOnly Property I18N_UpdaterSuccessfullyValidatedPackage As String
        Get
            Return Language.sTxt("UpdaterSuccessfullyValidatedPackage")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterCheckedProcessOnController As String
        Get
            Return Language.sTxt("UpdaterCheckedProcessOnController")
        End Get
    End Property
    ''' <summary>
    ''' StoppingProcess, FailedStoppingProcess and CheckedProcessOnControllerStopped are three
    ''' entries. Nothing here tracks whether a stop succeeded.
    ''' </summary>
    Public ReadOnly Property I18N_UpdaterStoppingProcessOnController As String
        Get
            Return Language.sTxt("UpdaterStoppingProcessOnController")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterFailedStoppingProcessOnController As String
        Get
            Return Language.sTxt("UpdaterFailedStoppingProcessOnController")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterCheckedProcessOnControllerStopped As String
        Get
            Return Language.sTxt("UpdaterCheckedProcessOnControllerStopped")
        End Get
    End Property
    ''' <summary>
    ''' UpdaterExecutedUpdateScriptOnController and UpdaterUpdateFailed are separate keys. This
    ''' getter reports no script result, only fixed wording.
    ''' </summary>
    Public ReadOnly Property I18N_UpdaterExecutedUpdateScriptOnController As String
        Get
            Return Language.sTxt("UpdaterExecutedUpdateScriptOnController")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterUpdateFailed As String
        Get
            Return Language.sTxt("UpdaterUpdateFailed")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterCheckedUpdateStatus As String
        Get
            Return Language.sTxt("UpdaterCheckedUpdateStatus")
        End Get
    End Property
    ''' <summary>
    ''' Restarted and FailedRestarting are distinct keys, and the later
    ''' CheckedProcessRestartOnController is a third. All three are read independently.
    ''' </summary>
    Public ReadOnly Property I18N_UpdaterRestartedProcessOnController As String
        Get
            Return Language.sTxt("UpdaterRestartedProcessOnController")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterFailedRestartingProcessOnController As String
        Get
            Return Language.sTxt("UpdaterFailedRestartingProcessOnController")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterCheckedProcessRestartOnController As String
        Get
            Return Language.sTxt("UpdaterCheckedProcessRestartOnController")
        End Get
    End Property
    Public ReadOnly Property I18N_Finished As String
        Get
            ' Finished is separate from Complete and UpdateCompleted further down. Three keys can
            ' say the same thing, and each must be edited on its own.
            Return Language.sTxt("Finished")
        End Get
    End Property
    ''' <summary>
    ''' The language name is fetched through the same lookup as all other text. This getter does
    ''' not consult CultureInfo.
    ''' </summary>
    Public ReadOnly Property I18N_CurrentLanguage As String
        Get
            Return Language.sTxt("CurrentLanguage")
        End Get
    End Property
    ''' <summary>
    ''' The key is "btApply", including the lowercase prefix, and the property name copies it
    ''' exactly to keep the naming rule.
    ''' </summary>
    Public ReadOnly Property I18N_btApply As String
        Get
            Return Language.sTxt("btApply")
        End Get
    End Property
    ''' <summary>
    ''' MenuRecipes, MenuManualMode and MenuSettings share a prefix but share no lookup. Each menu
    ''' label is a separate entry.
    ''' </summary>
    Public ReadOnly Property I18N_MenuRecipes As String
        Get
            Return Language.sTxt("MenuRecipes")
        End Get
    End Property
    Public ReadOnly Property I18N_MenuManualMode As String
        Get
            Return Language.sTxt("MenuManualMode")
        End Get
    End Property
    ''' <summary>
    ''' The key "MenuAutomaticmode" has a lowercase "mode", unlike the other menu keys. The
    ''' literal is used as written, and the property name follows it letter for letter.
    ''' </summary>
    Public ReadOnly Property I18N_MenuAutomaticmode As String
        Get
            Return Language.sTxt("MenuAutomaticmode")
        End Get
    End Property
    Public ReadOnly Property I18N_MenuSettings As String
        Get
            Return Language.sTxt("MenuSettings")
        End Get
    End Property
    ''' <summary>
    ''' Open, SelectAll and Filter are plain command labels. Their actions are not performed here.
    ''' </summary>
    Public ReadOnly Property I18N_Open As String
        Get
            Return Language.sTxt("Open")
        End Get
    End Property
    Public ReadOnly Property I18N_SelectAll As String
        Get
            Return Language.sTxt("SelectAll")
        End Get
    End Property
    Public ReadOnly Property I18N_Filter As String
        Get
            Return Language.sTxt("Filter")
        End Get
    End Property
    Public ReadOnly Property I18N_ShowGrid As String
        Get
            ' ShowGrid, ShowList and ShowDetails are three view labels with separate keys. Which
            ' view is active is not tracked here.
            Return Language.sTxt("ShowGrid")
        End Get
    End Property
    Public ReadOnly Property I18N_FilterSettings As String
        Get
            Return Language.sTxt("FilterSettings")
        End Get
    End Property
    Public ReadOnly Property I18N_ByDate As String
        Get
            ' ByDate, ByCycleNumber and ByFileName label filter choices only. The chosen filter
            ' mode is kept by the caller.
            Return Language.sTxt("ByDate")
        End Get
    End Property
    Public ReadOnly Property I18N_ByCycleNumber As String
        Get
            Return Language.sTxt("ByCycleNumber")
        End Get
    End Property
    Public ReadOnly Property I18N_ByFileName As String
        Get
            Return Language.sTxt("ByFileName")
        End Get
    End Property
    Public ReadOnly Property I18N_From As String
        Get
            ' From and To carry no bounds. A range such as a first and a last date is formatted by
            ' the caller and placed around or after these words.
            Return Language.sTxt("From")
        End Get
    End Property
    Public ReadOnly Property I18N_To As String
        Get
            Return Language.sTxt("To")
        End Get
    End Property
    Public ReadOnly Property I18N_ApplyFilter As String
        Get
            ' ApplyFilter and NoFilter are separate keys. Neither getter changes any filter state.
            Return Language.sTxt("ApplyFilter")
        End Get
    End Property
    Public ReadOnly Property I18N_NoFilter As String
        Get
            Return Language.sTxt("NoFilter")
        End Get
    End Property
    Public ReadOnly Property I18N_EnterFileNameToFilterBy As String
        Get
            ' The filter prompts do not read the entered text. When the caller rejects a date or
            ' cycle number, it reads InvalidDate or InvalidCycleNumber separately.
            Return Language.sTxt("EnterFileNameToFilterBy")
        End Get
    End Property
    Public ReadOnly Property I18N_EnterDateToFilterBy As String
        Get
            Return Language.sTxt("EnterDateToFilterBy")
        End Get
    End Property
    Public ReadOnly Property I18N_InvalidDate As String
        Get
            ' No date is parsed here. Whether input is invalid is decided elsewhere, and this
            ' getter only supplies the message.
            Return Language.sTxt("InvalidDate")
        End Get
    End Property
    Public ReadOnly Property I18N_InvalidCycleNumber As String
        Get
            Return Language.sTxt("InvalidCycleNumber")
        End Get
    End Property
    Public ReadOnly Property I18N_ShowList As String
        Get
            Return Language.sTxt("ShowList")
        End Get
    End Property
    Public ReadOnly Property I18N_ShowDetails As String
        Get
            Return Language.sTxt("ShowDetails")
        End Get
    End Property
    Public ReadOnly Property I18N_ClearSelection As String
        Get
            Return Language.sTxt("ClearSelection")
        End Get
    End Property
    Public ReadOnly Property I18N_MustBeInListViewToNavigate As String
        Get
            ' The list-view condition named in this key is checked by the caller. This getter
            ' returns the same text whatever view is shown.
            Return Language.sTxt("MustBeInListViewToNavigate")
        End Get
    End Property
    Public ReadOnly Property I18N_FilesCreatedTodayOnly As String
        Get
            ' "Today" is not computed here. Which files count as created today is decided by the
            ' caller, and this text only describes it.
            Return Language.sTxt("FilesCreatedTodayOnly")
        End Get
    End Property
    ''' <summary>
    ''' The key is "FileExistOverwrite", while the next one is "FileExistsEnterNewName". The two
    ''' spellings differ, and each literal is used as it stands.
    ''' </summary>
    Public ReadOnly Property I18N_FileExistOverwrite As String
        Get
            Return Language.sTxt("FileExistOverwrite")
        End Get
    End Property
    Public ReadOnly Property I18N_FileExistsEnterNewName As String
        Get
            Return Language.sTxt("FileExistsEnterNewName")
        End Get
    End Property
    Public ReadOnly Property I18N_ExportNow As String
        Get
            ' ExportNow and the later Export are distinct keys. A button label and a heading can
            ' differ unless both entries are edited.
            Return Language.sTxt("ExportNow")
        End Get
    End Property
    Public ReadOnly Property I18N_ControllerFirmwareOutOfDate As String
        Get
            Return Language.sTxt("ControllerFirmwareOutOfDate")
        End Get
    End Property
    Public ReadOnly Property I18N_CurrentVersionNewVersion As String
        Get
            ' No version values are passed in. If the entry holds places for the current and new
            ' versions, the caller must fill both before showing it.
            Return Language.sTxt("CurrentVersionNewVersion")
        End Get
    End Property
    Public ReadOnly Property I18N_ProceedToUpdate As String
        Get
            Return Language.sTxt("ProceedToUpdate")
        End Get
    End Property
    Public ReadOnly Property I18N_IgnoreOnce As String
        Get
            ' IgnoreOnce and IgnoreForever are labels only. The user's choice is not stored or
            ' remembered by this module.
            Return Language.sTxt("IgnoreOnce")
        End Get
    End Property
    Public ReadOnly Property I18N_IgnoreForever As String
        Get
            Return Language.sTxt("IgnoreForever")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterNotConnected As String
        Get
            ' UpdaterNotConnected and UpdaterIsNotInitialized are separate keys. The caller
            ' distinguishes the two states and picks the matching property.
            Return Language.sTxt("UpdaterNotConnected")
        End Get
    End Property
    Public ReadOnly Property I18N_AreYouSureToProceed As String
        Get
            Return Language.sTxt("AreYouSureToProceed")
        End Get
    End Property
    Public ReadOnly Property I18N_UnlockTheFirmware As String
        Get
            ' UnlockTheFirmware and UnlockFirmware differ only by "The" but are separate entries.
            ' Each can carry its own wording.
            Return Language.sTxt("UnlockTheFirmware")
        End Get
    End Property
    Public ReadOnly Property I18N_UnlockFirmware As String
        Get
            Return Language.sTxt("UnlockFirmware")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterCouldNotGetParameter As String
        Get
            ' The parameter that could not be read is not named by this getter. Any parameter name
            ' must be joined by the caller.
            Return Language.sTxt("UpdaterCouldNotGetParameter")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterFailedToValidatePackage As String
        Get
            Return Language.sTxt("UpdaterFailedToValidatePackage")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterFailedToCreateUpdateDirectoryOnController As String
        Get
            ' This directory error is separate from the other Updater failure keys. No directory
            ' is created or checked here.
            Return Language.sTxt("UpdaterFailedToCreateUpdateDirectoryOnController")
        End Get
    End Property
    ''' <summary>
    ''' The Q-prefixed keys are separate entries from the unprefixed ones of the same stem. Each
    ''' pair must be kept in step by hand if both wordings are meant to match.
    ''' </summary>
    Public ReadOnly Property I18N_QDoYouWantToOverwrite As String
        Get
            Return Language.sTxt("QDoYouWantToOverwrite")
        End Get
    End Property
    Public ReadOnly Property I18N_QClearCounters As String
        Get
            Return Language.sTxt("QClearCounters")
        End Get
    End Property
    Public ReadOnly Property I18N_QLoadRecipe As String
        Get
            Return Language.sTxt("QLoadRecipe")
        End Get
    End Property
    Public ReadOnly Property I18N_QStoreRecipe As String
        Get
            Return Language.sTxt("QStoreRecipe")
        End Get
    End Property
    Public ReadOnly Property I18N_Export As String
        Get
            ' Export is read independently of ExportNow. Editing this entry changes only callers
            ' of I18N_Export.
            Return Language.sTxt("Export")
        End Get
    End Property
    Public ReadOnly Property I18N_Pause As String
        Get
            ' Pause is a single label. No pausing takes place in this getter.
            Return Language.sTxt("Pause")
        End Get
    End Property
    Public ReadOnly Property I18N_EnterValidNumeric As String
        Get
            ' No numeric parsing happens here. The caller decides that a value is not a valid
            ' number and then shows this text.
            Return Language.sTxt("EnterValidNumeric")
        End Get
    End Property
    Public ReadOnly Property I18N_EnterValue As String
        Get
            ' EnterValue, EnterDistance and EnterTimeScale are three prompts with separate keys.
            ' None receives the current value.
            Return Language.sTxt("EnterValue")
        End Get
    End Property
    Public ReadOnly Property I18N_EnterDistance As String
        Get
            Return Language.sTxt("EnterDistance")
        End Get
    End Property
    Public ReadOnly Property I18N_EnterTimeScale As String
        Get
            Return Language.sTxt("EnterTimeScale")
        End Get
    End Property
    ''' <summary>
    ''' The *WithUnits getters return stored text only. This module does no unit conversion or
    ''' number formatting, so any unit shown comes entirely from the entry.
    ''' </summary>
    Public ReadOnly Property I18N_PressureWithUnits As String
        Get
            Return Language.sTxt("PressureWithUnits")
        End Get
    End Property
    Public ReadOnly Property I18N_SlowVelocityWithUnits As String
        Get
            Return Language.sTxt("SlowVelocityWithUnits")
        End Get
    End Property
    Public ReadOnly Property I18N_DistanceWithUnits As String
        Get
            Return Language.sTxt("DistanceWithUnits")
        End Get
    End Property
    Public ReadOnly Property I18N_ScrewPositionWithUnits As String
        Get
            Return Language.sTxt("ScrewPositionWithUnits")
        End Get
    End Property
    ''' <summary>
    ''' TemperatureWithUnits is separate from EnterTemperature below. A prompt and a label for the
    ''' same quantity can disagree unless both entries match.
    ''' </summary>
    Public ReadOnly Property I18N_TemperatureWithUnits As String
        Get
            Return Language.sTxt("TemperatureWithUnits")
        End Get
    End Property
    Public ReadOnly Property I18N_DelayWithUnits As String
        Get
            Return Language.sTxt("DelayWithUnits")
        End Get
    End Property
    ''' <summary>
    ''' The password getters supply prompt and label text only. No password value is read,
    ''' stored or compared in this module.
    ''' </summary>
    Public ReadOnly Property I18N_EnterPwd As String
        Get
            Return Language.sTxt("EnterPwd")
        End Get
    End Property
    Public ReadOnly Property I18N_MasterPwd As String
        Get
            Return Language.sTxt("MasterPwd")
        End Get
    End Property
    Public ReadOnly Property I18N_SetupPwd As String
        Get
            Return Language.sTxt("SetupPwd")
        End Get
    End Property
    Public ReadOnly Property I18N_ProductionPwd As String
        Get
            Return Language.sTxt("ProductionPwd")
        End Get
    End Property
    Public ReadOnly Property I18N_WrongPwd As String
        Get
            ' WrongPwd only supplies the message. The comparison that decides a password is wrong
            ' is made by the caller.
            Return Language.sTxt("WrongPwd")
        End Get
    End Property
    Public ReadOnly Property I18N_EnterVelocity As String
        Get
            ' EnterVelocity, EnterTemperature and EnterPressure are prompts without units. The
            ' units appear only in the separate WithUnits entries.
            Return Language.sTxt("EnterVelocity")
        End Get
    End Property
    Public ReadOnly Property I18N_EnterTemperature As String
        Get
            Return Language.sTxt("EnterTemperature")
        End Get
    End Property
    Public ReadOnly Property I18N_EnterPressure As String
        Get
            Return Language.sTxt("EnterPressure")
        End Get
    End Property
    Public ReadOnly Property I18N_OK As String
        Get
            ' "OK" is all capitals in both the key and the property name, following the naming
            ' rule letter for letter.
            Return Language.sTxt("OK")
        End Get
    End Property
    Public ReadOnly Property I18N_Retry As String
        Get
            ' Retry is separate from TryAgain earlier. Dialogs choosing between them show whatever
            ' each entry holds.
            Return Language.sTxt("Retry")
        End Get
    End Property
    Public ReadOnly Property I18N_ErrorReadingSetup As String
        Get
            ' ErrorReadingSetup, InternalError, ProgramWillContinue and ErrorMessage are four
            ' separate keys. A combined message made from them costs one lookup per piece.
            Return Language.sTxt("ErrorReadingSetup")
        End Get
    End Property
    Public ReadOnly Property I18N_InternalError As String
        Get
            Return Language.sTxt("InternalError")
        End Get
    End Property
    Public ReadOnly Property I18N_ProgramWillContinue As String
        Get
            Return Language.sTxt("ProgramWillContinue")
        End Get
    End Property
    Public ReadOnly Property I18N_ErrorMessage As String
        Get
            Return Language.sTxt("ErrorMessage")
        End Get
    End Property
    Public ReadOnly Property I18N_TraceCountHidden As String
        Get
            ' TraceCountHidden carries no count. Any number of hidden traces is supplied by the
            ' caller.
            Return Language.sTxt("TraceCountHidden")
        End Get
    End Property
    Public ReadOnly Property I18N_DisconnectFromNetwork As String
        Get
            ' DisconnectFromNetwork and ReconnectToNetwork are instructions only. No network
            ' action is taken here.
            Return Language.sTxt("DisconnectFromNetwork")
        End Get
    End Property
    Public ReadOnly Property I18N_ReconnectToNetwork As String
        Get
            Return Language.sTxt("ReconnectToNetwork")
        End Get
    End Property
    Public ReadOnly Property I18N_PreparingController As String
        Get
            ' PreparingController, Downloading, Installing, Restarting and Complete are stage
            ' labels. No progress state is kept here, so the current stage is whatever the caller
            ' reads last.
            Return Language.sTxt("PreparingController")
        End Get
    End Property
    Public ReadOnly Property I18N_Downloading As String
        Get
            Return Language.sTxt("Downloading")
        End Get
    End Property
    Public ReadOnly Property I18N_Installing As String
        Get
            Return Language.sTxt("Installing")
        End Get
    End Property
    Public ReadOnly Property I18N_Restarting As String
        Get
            Return Language.sTxt("Restarting")
        End Get
    End Property
    Public ReadOnly Property I18N_Complete As String
        Get
            Return Language.sTxt("Complete")
        End Get
    End Property
    Public ReadOnly Property I18N_FailedToGetPackage As String
        Get
            ' FailedToGetPackage is separate from UpdaterFailedToValidatePackage. Getting a
            ' package and validating it are reported with different entries.
            Return Language.sTxt("FailedToGetPackage")
        End Get
    End Property
    Public ReadOnly Property I18N_ShowAllPlots As String
        Get
            ' ShowAllPlots, NumberOfPlotsPerRow and ZoomHeight are labels only. No plot counts or
            ' heights are stored or limited here.
            Return Language.sTxt("ShowAllPlots")
        End Get
    End Property
    Public ReadOnly Property I18N_NumberOfPlotsPerRow As String
        Get
            Return Language.sTxt("NumberOfPlotsPerRow")
        End Get
    End Property
    Public ReadOnly Property I18N_ZoomHeight As String
        Get
            Return Language.sTxt("ZoomHeight")
        End Get
    End Property
    Public ReadOnly Property I18N_Passed As String
        Get
            ' Passed and Failed are separate from FirmwareUpdatePassFail. The outcome is decided
            ' by the caller, which then picks one key.
            Return Language.sTxt("Passed")
        End Get
    End Property
    Public ReadOnly Property I18N_Failed As String
        Get
            Return Language.sTxt("Failed")
        End Get
    End Property
    Public ReadOnly Property I18N_SystemInActiveCycle As String
        Get
            ' SystemInActiveCycle is message text. Whether a cycle is active is not checked in
            ' this module.
            Return Language.sTxt("SystemInActiveCycle")
        End Get
    End Property
    ''' <summary>
    ''' This getter does not consult CultureInfo. What it returns is whatever Language.sTxt
    ''' gives for "Culture", and any parsing of that value is left to the caller.
    ''' </summary>
    Public ReadOnly Property I18N_Culture As String
        Get
            Return Language.sTxt("Culture")
        End Get
    End Property
    ''' <summary>
    ''' The validation and limits getters supply message text only, and no range check happens
    ''' here. These getters take no arguments, so if an entry carries placeholders for minimum,
    ''' maximum or default values, the caller must fill them.
    ''' </summary>
    Public ReadOnly Property I18N_ValidateMinMax As String
        Get
            Return Language.sTxt("ValidateMinMax")
        End Get
    End Property
    Public ReadOnly Property I18N_ValidateMin As String
        Get
            Return Language.sTxt("ValidateMin")
        End Get
    End Property
    Public ReadOnly Property I18N_ValidateMax As String
        Get
            Return Language.sTxt("ValidateMax")
        End Get
    End Property
    Public ReadOnly Property I18N_LimitsMin As String
        Get
            ' The Limits keys are separate from the Validate keys above, even where the suffixes
            ' match. LimitsMin and ValidateMin, for example, are edited independently.
            Return Language.sTxt("LimitsMin")
        End Get
    End Property
    Public ReadOnly Property I18N_LimitsMax As String
        Get
            Return Language.sTxt("LimitsMax")
        End Get
    End Property
    Public ReadOnly Property I18N_LimitsMinMax As String
        Get
            Return Language.sTxt("LimitsMinMax")
        End Get
    End Property
    Public ReadOnly Property I18N_ValidateDefault As String
        Get
            Return Language.sTxt("ValidateDefault")
        End Get
    End Property
    Public ReadOnly Property I18N_LimitsInvalidException As String
        Get
            ' LimitsInvalidException is text only. No exception is constructed or thrown here, and
            ' the caller uses the text as it sees fit.
            Return Language.sTxt("LimitsInvalidException")
        End Get
    End Property
    Public ReadOnly Property I18N_DisplayOptionalAi As String
        Get
            ' The key "DisplayOptionalAi" is used exactly as written, and the property name copies
            ' it.
            Return Language.sTxt("DisplayOptionalAi")
        End Get
    End Property
    Public ReadOnly Property I18N_DoYouWantToSkipTheRest As String
        Get
            Return Language.sTxt("DoYouWantToSkipTheRest")
        End Get
    End Property
    Public ReadOnly Property I18N_MinimumResolutionSupported As String
        Get
            ' No screen resolution is measured here. Any minimum values shown must come from the
            ' entry or be joined by the caller.
            Return Language.sTxt("MinimumResolutionSupported")
        End Get
    End Property
    Public ReadOnly Property I18N_Back As String
        Get
            Return Language.sTxt("Back")
        End Get
    End Property
    Public ReadOnly Property I18N_FileFolder As String
        Get
            Return Language.sTxt("FileFolder")
        End Get
    End Property
    Public ReadOnly Property I18N_ConfirmDeleteFilesInDirectory As String
        Get
            ' The directory to be cleared is not passed in. If the prompt should name it, the
            ' caller joins the path to this text.
            Return Language.sTxt("ConfirmDeleteFilesInDirectory")
        End Get
    End Property
    Public ReadOnly Property I18N_RecipeIsInvalid As String
        Get
            ' RecipeIsInvalid is distinct from InvalidRecipeToDelete and InvalidRecipeToRename.
            ' Each reads its own entry.
            Return Language.sTxt("RecipeIsInvalid")
        End Get
    End Property
    Public ReadOnly Property I18N_FileNameInvalidCharsMsg As String
        Get
            Return Language.sTxt("FileNameInvalidCharsMsg")
        End Get
    End Property
    Public ReadOnly Property I18N_DisplayPlotInspector As String
        Get
            ' The plot interaction keys from here to EnablePlotZoom are labels only. No plot state
            ' is held in this module.
            Return Language.sTxt("DisplayPlotInspector")
        End Get
    End Property
    Public ReadOnly Property I18N_DisplayPlotCommonCursor As String
        Get
            Return Language.sTxt("DisplayPlotCommonCursor")
        End Get
    End Property
    Public ReadOnly Property I18N_EnablePlotPan As String
        Get
            Return Language.sTxt("EnablePlotPan")
        End Get
    End Property
    Public ReadOnly Property I18N_EnablePlotZoom As String
        Get
            Return Language.sTxt("EnablePlotZoom")
        End Get
    End Property
    Public ReadOnly Property I18N_ResetPlotZoom As String
        Get
            Return Language.sTxt("ResetPlotZoom")
        End Get
    End Property
    Public ReadOnly Property I18N_Reset As String
        Get
            ' Reset is separate from ResetPlotZoom just above. A general Reset label can change
            ' without affecting the zoom reset wording.
            Return Language.sTxt("Reset")
        End Get
    End Property
    Public ReadOnly Property I18N_SelectOneInteraction As String
        Get
            ' SelectOneInteraction and SelectTouchInteractionMode are separate prompts. The
            ' selected mode is tracked by the caller.
            Return Language.sTxt("SelectOneInteraction")
        End Get
    End Property
    Public ReadOnly Property I18N_SelectTouchInteractionMode As String
        Get
            Return Language.sTxt("SelectTouchInteractionMode")
        End Get
    End Property
    Public ReadOnly Property I18N_NoneCamel As String
        Get
            ' The key includes "Camel" as part of its literal, and the property name repeats it
            ' under the naming rule.
            Return Language.sTxt("NoneCamel")
        End Get
    End Property
    Public ReadOnly Property I18N_ApplyToSinglePlot As String
        Get
            ' ApplyToSinglePlot and ApplyToAllPlots are a pair of separate keys. The choice
            ' between them is made by the caller.
            Return Language.sTxt("ApplyToSinglePlot")
        End Get
    End Property
    Public ReadOnly Property I18N_ApplyToAllPlots As String
        Get
            Return Language.sTxt("ApplyToAllPlots")
        End Get
    End Property
    ''' <summary>
    ''' ControllerIP, ControllerFoundAt and ControllerNotFoundAt return label text only. No
    ''' address is resolved or checked in this module.
    ''' </summary>
    Public ReadOnly Property I18N_ControllerIP As String
        Get
            Return Language.sTxt("ControllerIP")
        End Get
    End Property
    Public ReadOnly Property I18N_FirmwareUpdatePassFail As String
        Get
            ' FirmwareUpdatePassFail is one key. It does not switch between pass and fail wording
            ' by itself, because no result is passed in.
            Return Language.sTxt("FirmwareUpdatePassFail")
        End Get
    End Property
    Public ReadOnly Property I18N_ControllerFoundAt As String
        Get
            Return Language.sTxt("ControllerFoundAt")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterConnectedTo As String
        Get
            ' The target of the connection is not included. Any address shown after this text is
            ' supplied by the caller.
            Return Language.sTxt("UpdaterConnectedTo")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdaterIsNotInitialized As String
        Get
            Return Language.sTxt("UpdaterIsNotInitialized")
        End Get
    End Property
    Public ReadOnly Property I18N_StartingUpdater As String
        Get
            ' StartingUpdater, ErrorInitializingUpdater, Updating and ConnectingToController are
            ' independent stage messages. No updater state is read here.
            Return Language.sTxt("StartingUpdater")
        End Get
    End Property
    Public ReadOnly Property I18N_ErrorInitializingUpdater As String
        Get
            Return Language.sTxt("ErrorInitializingUpdater")
        End Get
    End Property
    Public ReadOnly Property I18N_Updating As String
        Get
            Return Language.sTxt("Updating")
        End Get
    End Property
    Public ReadOnly Property I18N_ConnectingToController As String
        Get
            Return Language.sTxt("ConnectingToController")
        End Get
    End Property
    Public ReadOnly Property I18N_ControllerNotFoundAt As String
        Get
            Return Language.sTxt("ControllerNotFoundAt")
        End Get
    End Property
    Public ReadOnly Property I18N_WaitingForControllerStart As String
        Get
            ' WaitingForControllerStart does not wait. It only returns text, and any waiting is
            ' done by the caller.
            Return Language.sTxt("WaitingForControllerStart")
        End Get
    End Property
    Public ReadOnly Property I18N_RestartingNewVersion As String
        Get
            Return Language.sTxt("RestartingNewVersion")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdateCompleted As String
        Get
            ' UpdateCompleted and HappyMolding are separate keys. A closing message that uses both
            ' costs two lookups.
            Return Language.sTxt("UpdateCompleted")
        End Get
    End Property
    Public ReadOnly Property I18N_HappyMolding As String
        Get
            Return Language.sTxt("HappyMolding")
        End Get
    End Property
    Public ReadOnly Property I18N_DoYouWantFirmwareUpdate As String
        Get
            ' DoYouWantFirmwareUpdate and UpdateFirmware are a prompt and a label with separate
            ' keys. Each must be edited on its own.
            Return Language.sTxt("DoYouWantFirmwareUpdate")
        End Get
    End Property
    Public ReadOnly Property I18N_UpdateFirmware As String
        Get
            Return Language.sTxt("UpdateFirmware")
        End Get
    End Property
    Public ReadOnly Property I18N_ValueMustBeEither As String
        Get
            ' The allowed values are not passed in. If this entry expects them, the caller must
            ' join or insert them before display.
            Return Language.sTxt("ValueMustBeEither")
        End Get
    End Property
    ''' <summary>
    ''' From here on, many keys start with a lowercase letter or are abbreviated, such as
    ''' "sampleRatesDoNotMatch", "erReadingTraceFile" and "tmFileCre". The property names copy
    ''' them letter for letter, so searching for a key finds its property.
    ''' </summary>
    Public ReadOnly Property I18N_sampleRatesDoNotMatch As String
        Get
            Return Language.sTxt("sampleRatesDoNotMatch")
        End Get
    End Property
    Public ReadOnly Property I18N_plotMissingInFile As String
        Get
            ' The plot and zone mismatch keys name their conditions only. No trace file is opened
            ' or compared in this module.
            Return Language.sTxt("plotMissingInFile")
        End Get
    End Property
    Public ReadOnly Property I18N_pressureUnitsDoNotMatch As String
        Get
            Return Language.sTxt("pressureUnitsDoNotMatch")
        End Get
    End Property
    Public ReadOnly Property I18N_zoneCountsDoNotMatch As String
        Get
            Return Language.sTxt("zoneCountsDoNotMatch")
        End Get
    End Property
    Public ReadOnly Property I18N_zoneMissingInFile As String
        Get
            Return Language.sTxt("zoneMissingInFile")
        End Get
    End Property
    Public ReadOnly Property I18N_erReadingTraceFile As String
        Get
            ' The keys erReadingTraceFile, noTraceF and errCreatingTM are used exactly as written.
            ' Each reads its own entry.
            Return Language.sTxt("erReadingTraceFile")
        End Get
    End Property
    Public ReadOnly Property I18N_noTraceF As String
        Get
            Return Language.sTxt("noTraceF")
        End Get
    End Property
    Public ReadOnly Property I18N_errCreatingTM As String
        Get
            Return Language.sTxt("errCreatingTM")
        End Get
    End Property
    Public ReadOnly Property I18N_tmFileCre As String
        Get
            ' tmFileCre, tmFileCan and tmCantMerge are three separate literals. The property names
            ' copy them, so the names carry no more meaning than the keys.
            Return Language.sTxt("tmFileCre")
        End Get
    End Property
    Public ReadOnly Property I18N_tmFileCan As String
        Get
            Return Language.sTxt("tmFileCan")
        End Get
    End Property
    Public ReadOnly Property I18N_tmCantMerge As String
        Get
            Return Language.sTxt("tmCantMerge")
        End Get
    End Property
    Public ReadOnly Property I18N_noGroupsToMerge As String
        Get
            ' noGroupsToMerge is message text only. No grouping or merging happens here.
            Return Language.sTxt("noGroupsToMerge")
        End Get
    End Property
    ''' <summary>
    ''' The key "unused" is looked up the same way as every other key, and the property name
    ''' follows the same rule.
    ''' </summary>
    Public ReadOnly Property I18N_unused As String
        Get
            Return Language.sTxt("unused")
        End Get
    End Property
    Public ReadOnly Property I18N_errInTraceFile As String
        Get
            ' errInTraceFile and noPlottingTraces are distinct keys. The conditions they describe
            ' are detected by the caller.
            Return Language.sTxt("errInTraceFile")
        End Get
    End Property
    Public ReadOnly Property I18N_noPlottingTraces As String
        Get
            Return Language.sTxt("noPlottingTraces")
        End Get
    End Property
    Public ReadOnly Property I18N_tmFileName As String
        Get
            ' tmFileName and traceMaster are read like every other key, with the literal passed
            ' unchanged.
            Return Language.sTxt("tmFileName")
        End Get
    End Property
    Public ReadOnly Property I18N_traceMaster As String
        Get
            Return Language.sTxt("traceMaster")
        End Get
    End Property
    Public ReadOnly Property I18N_DirectoryAlreadyExists As String
        Get
            ' DirectoryAlreadyExists, RecipeDirectoryConflict, DirectoryFileConflict and
            ' CannotOverwriteConflict are four separate entries. No path is checked here.
            Return Language.sTxt("DirectoryAlreadyExists")
        End Get
    End Property
    Public ReadOnly Property I18N_RecipeDirectoryConflict As String
        Get
            Return Language.sTxt("RecipeDirectoryConflict")
        End Get
    End Property
    Public ReadOnly Property I18N_DirectoryFileConflict As String
        Get
            Return Language.sTxt("DirectoryFileConflict")
        End Get
    End Property
    Public ReadOnly Property I18N_CannotOverwriteConflict As String
        Get
            Return Language.sTxt("CannotOverwriteConflict")
        End Get
    End Property
    Public ReadOnly Property I18N_Current As String
        Get
            ' Current, inZone, missing and notMatch are short pieces meant to be joined. If the
            ' language can change between reads, reading all pieces into locals first keeps one
            ' message in a single language.
            Return Language.sTxt("Current")
        End Get
    End Property
    Public ReadOnly Property I18N_inZone As String
        Get
            ' inZone carries no zone number. The caller places any zone value before or after this
            ' text.
            Return Language.sTxt("inZone")
        End Get
    End Property
    Public ReadOnly Property I18N_missing As String
        Get
            Return Language.sTxt("missing")
        End Get
    End Property
    Public ReadOnly Property I18N_notMatch As String
        Get
            ' notMatch returns the same text for every comparison. What failed to match is
            ' supplied by the caller.
            Return Language.sTxt("notMatch")
        End Get
    End Property
    ''' <summary>
    ''' The short keys pUnit, pltCountErr, pltName, sRate and zCount are separate entries from
    ''' the longer pressureUnitsDoNotMatch, sampleRatesDoNotMatch and zoneCountsDoNotMatch.
    ''' Editing one does not change the other.
    ''' </summary>
    Public ReadOnly Property I18N_pUnit As String
        Get
            Return Language.sTxt("pUnit")
        End Get
    End Property
    Public ReadOnly Property I18N_pltCountErr As String
        Get
            Return Language.sTxt("pltCountErr")
        End Get
    End Property
    Public ReadOnly Property I18N_pltName As String
        Get
            Return Language.sTxt("pltName")
        End Get
    End Property
    Public ReadOnly Property I18N_sRate As String
        Get
            Return Language.sTxt("sRate")
        End Get
    End Property
    Public ReadOnly Property I18N_zCount As String
        Get
            Return Language.sTxt("zCount")
        End Get
    End Property
    ''' <summary>
    ''' The key "Tablethascamera" is one word with only the leading capital. It is used exactly
    ''' as written.
    ''' </summary>
    Public ReadOnly Property I18N_Tablethascamera As String
        Get
            Return Language.sTxt("Tablethascamera")
        End Get
    End Property
End Module
