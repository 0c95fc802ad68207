' Edits the active recipe's mold map: a picture of the mold with draggable pin markers, shown next
' to a table of pin numbers and descriptions. While the control has a parent it listens to
' Globals.SetupChanged, and each change reloads the map source, rebuilds the table and selects pin
' 0. Edits are held as pending user values on committable variables. Save commits them, Revert and
' Exit reset them, and UpdateUI enables Save and Revert from CommittableVarBase.HasUserChanges.
' Images come from a file browser or a camera popup, and pin count changes chain several popups
' before the controller is reconfigured and the recipe is saved.
Imports Splat
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Partial Class ucSetupRecipesMoldMap
    Implements IEnableLogger, ICoreSettings

    ''' <summary>
    ''' Key for the last folder browsed for mold images in this control's settings; it defaults to
    ''' Globals.sMoldSetupPath on load and is updated after each import.
    ''' </summary>
    Private Const _MOLD_MAPS_PATH_SETTING = "InitialDirectory"
    ''' <summary>
    ''' Passed as ExcludeBy to the file browser in btImport_Click, and public so other code can use
    ''' the same value.
    ''' </summary>
    Public Const WithNozzles = "WithNozzles"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Name-entry popup used when a pin count change creates a new recipe; ResumeAfterRecipeName
    ''' reads RecipeName after it closes with OK.
    ''' </summary>
    Private Class RecipeNamePopUp
        Inherits ucSetupRecipesNew

        Public ReadOnly Property RecipeName As String

        Protected Overrides Sub OnCancel()
            BaseWorkspaceForm.ClosePopup(DialogResult.Cancel)
        End Sub

        ''' <summary>
        ''' An existing name keeps the popup open with focus back on the text box, so OK is never
        ''' returned with a duplicate name.
        ''' </summary>
        Public Overrides Sub OnCreate(recipeName As String)
            If Setup.Exists(recipeName) Then
                MessageBox.Show(String.Format(LanguageI18N.I18N_RecipeAlreadyExists, recipeName), MessageBoxButtons.OK)
                Me.SetFocusOnTextBox()
                Return
            End If

            ' Stored before closing because the popup callback reads RecipeName after the popup
            ' has closed.
            _RecipeName = recipeName
            BaseWorkspaceForm.ClosePopup(DialogResult.OK)
        End Sub
    End Class

    ''' <summary>
    ''' Wizard mode leaves only the pin reset button among the editing controls and hides the pin
    ''' table and the save, exit and revert buttons; the host then calls SaveChanges or
    ''' RevertChanges itself.
    ''' </summary>
    Public Property isWizard As Boolean
        Get
            Return _isWizard
        End Get
        Set(value As Boolean)
            _isWizard = value
            btImport.Visible = Not _isWizard
            btResetPins.Visible = _isWizard
            btEditDescription.Visible = Not _isWizard
            btTakePicture.Visible = Not _isWizard
            btSave.Visible = Not _isWizard
            btExit.Visible = Not _isWizard
            btRevert.Visible = Not _isWizard
            btChangePinCount.Visible = Not _isWizard
            ucPinTable.Visible = Not _isWizard
            btPinType.Visible = Not _isWizard
            btInjOrder.Visible = Not _isWizard
        End Set
    End Property
    Private _isWizard As Boolean = False

    ''' <summary>
    ''' Acts only in wizard mode, where the Save button is hidden; outside the wizard the user saves
    ''' with the button.
    ''' </summary>
    Public Sub SaveChanges()
        If _isWizard Then
            btSave_Click(Nothing, Nothing)
        End If
    End Sub

    Public Sub RevertChanges()
        If _isWizard Then
            btnRevert_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Identifies this control's settings store, which SettingsGet and SettingsSet use for the mold
    ''' image folder.
    ''' </summary>
    Public ReadOnly Property ClientId As String Implements ICoreSettings.ClientId
        Get
            Return "obroRa.ucSetupRecipesMoldMap"
        End Get
    End Property

    ''' <summary>
    ''' Called on load and whenever the control gets a parent, so the texts follow the current
    ''' language.
    ''' </summary>
    Public Sub UpdateLanuage()
        ucPinTable.ColumnDefinitions(0).HeaderValue = LanguageI18N.I18N_Zone
        ucPinTable.ColumnDefinitions(1).HeaderValue = LanguageI18N.I18N_Description
        btImport.Text = LanguageI18N.I18N_zImportPic
        btResetPins.Text = LanguageI18N.I18N_ResetPinLocations
        btEditDescription.Text = LanguageI18N.I18N_EditDescription
        btTakePicture.Text = LanguageI18N.I18N_TakePicture
        btSave.Text = LanguageI18N.I18N_btSave
        btExit.Text = LanguageI18N.I18N_Exit
        btChangePinCount.Text = LanguageI18N.I18N_SetMotorCount 'PCM-67
        btRevert.Text = LanguageI18N.I18N_Revert        'PCM-329
        btPinType.Text = LanguageI18N.I18N_btnSetPinType
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Try
            If Not DesignMode Then
                UpdateLanuage()
                ' Set before _SetupChanged assigns the source, so the markers are created as
                ' EditorNozzle, the type SelectPin iterates with.
                ucMoldMap.NozzleType = GetType(EditorNozzle)
                ' Runs the same reload a SetupChanged event would, so the control shows the active
                ' setup even if no event arrives after loading.
                _SetupChanged(Me, EventArgs.Empty)
                Me.SettingsSetDefault(_MOLD_MAPS_PATH_SETTING, Globals.sMoldSetupPath)
                ' The camera button needs both an available camera and non-wizard mode, which
                ' overrides the plain visibility set by isWizard.
                btTakePicture.Visible = My.Settings.CameraAvailable AndAlso Not _isWizard
            End If
        Catch ex As Exception
            ' Load errors are shown to the user, but loading of the control continues.
            MessageBox.WillContinue(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Subscribes to the global SetupChanged only while the control sits in a parent and
    ''' unsubscribes when it is removed, so a detached control gets no updates and the global event
    ''' drops its handler.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        If Me.Parent Is Nothing Then
            RemoveHandler Globals.SetupChanged, AddressOf _SetupChanged
        Else
            AddHandler Globals.SetupChanged, AddressOf _SetupChanged
        End If

    End Sub

    ''' <summary>
    ''' SetupChanged may be raised off the UI thread, so the call is re-posted with BeginInvoke and
    ''' the controls are touched only on their own thread.
    ''' </summary>
    Private Sub _SetupChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub() Me._SetupChanged(sender, e))
            Return
        End If
        ucMoldMap.Source = Globals.gActiveSetup
        ' Passing True discards any pending edits, since they belonged to the previous setup.
        Me.PopulateData(True)
        SelectPin(Me, 0)
    End Sub

    Private Sub ucMoldMap_NozzleDragged(sender As Object, e As MoldMap.NozzleDraggedEventArgs) Handles ucMoldMap.NozzleDragged
        ' Stores the marker's position in image coordinates, not control coordinates, as a pending
        ' value on that pin; UpdateUI then enables Save and Revert if uncommitted changes exist.
        Globals.gActiveSetup.MoldSetup(e.Nozzle.ID).NozzleLocation = ucMoldMap.PointToImage(e)
        UpdateUI()
    End Sub

    Private Sub ucMoldMap_NozzleClicked(sender As Object, e As MoldMap.NozzleClickedEventArgs) Handles ucMoldMap.NozzleClicked
        ' The sender is the map, so SelectPin updates only the table and leaves marker selection
        ' to the map.
        SelectPin(sender, e.Nozzle.ID)
    End Sub

    ''' <summary>
    ''' Opens the framework file browser at the last used folder with delete and rename actions; on
    ''' OK, the chosen image becomes the mold map.
    ''' </summary>
    Private Sub btImport_Click(sender As Object, e As EventArgs) Handles btImport.Click
        Dim fsdgn As New RALBETO.Framework.Core.FileOpen With {.InitialDirectory = Me.SettingsGet(_MOLD_MAPS_PATH_SETTING),
                                                           .ExcludeBy = WithNozzles,
                                                           .NavigateImages = True}
        fsdgn.DeleteAction =
            Sub(selectedFiles As IEnumerable(Of String))
                Dim fileFullPath = selectedFiles.First
                Dim fileName = System.IO.Path.GetFileName(fileFullPath)
                ' Only images in the software setup folder are checked for use by a recipe; files
                ' elsewhere go straight to the confirmation prompt.
                If Globals.sSoftwareSetupPath = System.IO.Path.GetDirectoryName(fileFullPath) Then
                    For Each item In Setup.GetSetupNames
                        Dim moldImage = Setup.GetMoldImage(item)
                        If String.IsNullOrEmpty(moldImage) Then
                            Continue For
                        End If
                        ' A case-insensitive match with any recipe's mold image blocks the delete.
                        If moldImage.Equals(fileName, StringComparison.CurrentCultureIgnoreCase) Then
                            MessageBox.Show(String.Format(LanguageI18N.I18N_FileUsedInMoldMapCannotBeDeleted, fileFullPath), MessageBoxButtons.OKCancel)
                            Return
                        End If
                    Next
                End If
                If MessageBox.Show(String.Format(LanguageI18N.I18N_AreYouSureToDelete, fileFullPath), MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    Try
                        System.IO.File.Delete(fileFullPath)
                        Me.Log.Info(String.Format("Deleted mold map file {0}", fileFullPath))
                    Catch ex As Exception
                        MessageBox.Show(String.Format("{0} {1}", LanguageI18N.I18N_ErrorMessage, ex.Message))
                        Me.Log.ErrorException(String.Format("Failed deleting mold map file {0}!", fileFullPath), ex)
                    End Try
                End If
            End Sub

        ' A rename keeps the extension and asks for a new base name, proposing "<name>-<Copy
        ' text>". The loop repeats the keyboard prompt until the name is free or the user cancels.
        fsdgn.RenameAction =
            Sub(selectedFiles As IEnumerable(Of String))
                Dim fileFullPath = selectedFiles.First
                Dim fileNameNoExt = System.IO.Path.GetFileNameWithoutExtension(fileFullPath)
                Dim extension = System.IO.Path.GetExtension(fileFullPath)
                Dim fileName = System.IO.Path.GetFileName(fileFullPath)
                Dim dirName = System.IO.Path.GetDirectoryName(fileFullPath)
                Dim fullFileName = String.Empty
                Dim newFileName = String.Empty
                Do
                    Dim newName = String.Format("{0}-{1}", fileNameNoExt, LanguageI18N.I18N_Copy)
                    Dim dr = KeyBoardForm.ShowKeyBoard(newName, LanguageI18N.I18N_EnterTheNewName, Nothing, Integer.MaxValue, False, False, Nothing, Nothing, True, AddressOf FilePathValidator.ValidateFileName)
                    If dr <> DialogResult.OK Then
                        Exit Sub
                    End If
                    newFileName = KeyBoardForm.Value
                    ' For example, renaming "mold.jpg" to "mold2" gives fullFileName "mold2.jpg"
                    ' in the same folder.
                    fullFileName = String.Format("{0}{1}", newFileName, extension)
                    If IO.File.Exists(IO.Path.Combine(dirName, fullFileName)) Then
                        MessageBox.Show(LanguageI18N.I18N_RenameFailedAlreadyExists, MessageBoxButtons.OK)
                    Else
                        Exit Do
                    End If
                Loop

                Try
                    CK3FileSystem.Rename(fileFullPath, IO.Path.Combine(dirName, String.Format("{0}", fullFileName)))
                    Me.Log.Info(String.Format("Renamed mold map file from {0} to {1}", fileFullPath, fullFileName))
                Catch ex As Exception
                    MessageBox.Show(String.Format("{0}: {1}", LanguageI18N.I18N_ErrorDescription, ex.Message))
                    Me.Log.ErrorException(String.Format("Failed renaming mold map file {0}!", fileFullPath), ex)
                    Exit Sub
                End Try
                ' After a rename in the software setup folder, every recipe whose mold image was
                ' the old file name is pointed to the new name; a failing recipe is logged and the
                ' rest are still updated.
                If dirName = Globals.sSoftwareSetupPath Then
                    For Each item In Setup.GetSetupNames
                        Try
                            Dim moldImage = Setup.GetMoldImage(item)
                            If String.IsNullOrEmpty(moldImage) Then
                                Continue For
                            End If
                            If moldImage.Equals(fileName, StringComparison.CurrentCultureIgnoreCase) Then
                                Setup.SetMoldImage(item, fullFileName)
                                Me.Log.Info(String.Format("Updated setup {0} mold image from {1} to {2}", item, fileName, fullFileName))
                            End If
                        Catch ex As Exception
                            Me.Log.ErrorException(String.Format("Failed updating setup {0} mold image!", item), ex)
                        End Try
                    Next
                End If
            End Sub

        AddHandler fsdgn.CloseDialog,
            Sub(result As System.Windows.Forms.DialogResult)
                BaseWorkspaceForm.ClosePopup(result)
            End Sub

        ' On OK, the selected image is copied into the mold setup folder unless it is already
        ' there, and that local path becomes the pending mold image.
        BaseWorkspaceForm.ShowPopup(fsdgn,
              Sub(popup As System.Windows.Forms.Control, result As System.Windows.Forms.DialogResult, context As Object)
                  If result = Windows.Forms.DialogResult.OK Then
                      Dim selectedFile = fsdgn.SelectedFiles.FirstOrDefault
                      ' Only the file name is kept, so an image picked from another folder lands
                      ' in Globals.sMoldSetupPath under the same name.
                      Dim localFile = System.IO.Path.Combine(Globals.sMoldSetupPath, System.IO.Path.GetFileName(selectedFile))

                      If localFile <> selectedFile Then
                          If System.IO.File.Exists(localFile) Then
                              ' Declining leaves both the existing file and the recipe unchanged.
                              If MessageBox.Show(LanguageI18N.I18N_MoldImageAlreadyExists, MessageBoxButtons.YesNo, Me) <> DialogResult.Yes Then
                                  Return
                              End If
                              IO.File.Copy(selectedFile, localFile, True)
                              ' A different value is committed first, then localFile becomes
                              ' pending again and btSave_Click commits it and saves the recipe, so
                              ' this branch saves at once instead of waiting for the Save button.
                              Globals.gActiveSetup.MoldImage.PendingUserValue = "dummy"
                              CommittableVarBase.Commit()
                              Globals.gActiveSetup.MoldImage.PendingUserValue = localFile
                              Me.ucMoldMap.ImageFile = localFile
                              Me.btSave_Click(Nothing, Nothing)
                              Me._SaveSettings(selectedFile)
                              Return
                          Else
                              IO.File.Copy(selectedFile, localFile, True)
                          End If
                      End If
                      ' Here the image is only pending: the user still has to press Save, and
                      ' Revert discards it.
                      Globals.gActiveSetup.MoldImage.PendingUserValue = localFile
                      Me.ucMoldMap.ImageFile = localFile
                      UpdateUI()

                      Me.Log.Debug(String.Format("Added mold map image chosen from file system {0}", localFile))
                      ' Remembers the folder the image came from, not the copy's folder, as the
                      ' next starting directory.
                      Me._SaveSettings(selectedFile)
                      Me.SettingsSave()
                  End If
              End Sub)
    End Sub

    Private Sub _SaveSettings(ByVal selectedFile As String)
        Me.SettingsSet(_MOLD_MAPS_PATH_SETTING, System.IO.Path.GetDirectoryName(selectedFile))
        Me.SettingsSave()
    End Sub

    ''' <summary>
    ''' Calls ResetNozzleLocations with False, then refreshes Save and Revert from whatever pending
    ''' changes remain.
    ''' </summary>
    Private Sub btReset_Click(sender As Object, e As EventArgs) Handles btResetPins.Click
        ucMoldMap.ResetNozzleLocations(False)
        UpdateUI()
    End Sub

    ''' <summary>
    ''' Marks the active recipe as needing a save before committing all pending values; after the
    ''' commit nothing is pending, so Save and Revert are disabled directly.
    ''' </summary>
    Private Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click
        Globals.MustSaveActiveRecipe()
        CommittableVarBase.Commit()
        Me.Log.Debug(String.Format("Saved mold map image {0}", Globals.gActiveSetup.MoldImage.PendingUserValue))
        UpdateUI(False)
    End Sub

    ''' <summary>
    ''' Discards all pending values, rebuilds the table and reloads the markers, so dragged pins
    ''' return to their committed positions.
    ''' </summary>
    Private Sub btnRevert_Click(sender As Object, e As EventArgs) Handles btRevert.Click
        Me.PopulateData(True)
        ucMoldMap.ReloadChildren(False)

        UpdateUI()
    End Sub

    ''' <summary>
    ''' Keeps the map and the table on the same pin. The sender is skipped so a control isn't told
    ''' about the selection it raised itself, which would loop back through RowSelectedChanged.
    ''' </summary>
    Private Sub SelectPin(sender As Object, pin As Integer)
        If sender IsNot ucMoldMap Then
            For Each nozzle As EditorNozzle In ucMoldMap.Nozzles()
                ' Only the marker whose ID equals pin ends up selected; all others are cleared.
                nozzle.Selected = nozzle.ID = pin
            Next
        End If
        If sender IsNot ucPinTable Then
            ucPinTable.RowSelected = pin
        End If
    End Sub

    Private Sub ucPinTable_RowSelectedChanged(sender As Object, e As EventArgs) Handles ucPinTable.RowSelectedChanged
        SelectPin(sender, ucPinTable.RowSelected)
    End Sub

    Private Sub btnEditDescription_Click(sender As Object, e As EventArgs) Handles ucPinTable.RowDoubleClick, btEditDescription.Click
        ' Ignores clicks with no valid row, for example RowSelected -1 on an empty table.
        If ucPinTable.RowSelected < 0 OrElse ucPinTable.RowSelected > ucPinTable.Rows.Count - 1 Then
            Return
        End If
        ' The prompt shows the 1-based pin number, so row 0 is offered as pin 1.
        If KeyBoardForm.ShowKeyBoard(Globals.gActiveSetup.MoldSetup(ucPinTable.RowSelected).Description.PendingUserValue, String.Format(LanguageI18N.I18N_EditPinDescription, (ucPinTable.RowSelected + 1).ToString), Nothing, Integer.MaxValue, False, False, Nothing, Nothing, True, Nothing) = DialogResult.OK Then
            Globals.gActiveSetup.MoldSetup(ucPinTable.RowSelected).Description.PendingUserValue = KeyBoardForm.Value
            ' Description edits are committed right away instead of waiting for Save;
            ' PopulateData(False) then refreshes the table without dropping other pending edits.
            CommittableVarBase.Commit()
            PopulateData(False)
        End If

    End Sub

    ''' <summary>
    ''' The injection order button needs the pending inj_2_enabled value, and the pin type button
    ''' needs the live actuator type to be Motor; both stay hidden in wizard mode.
    ''' </summary>
    Private Sub UpdateUI()
        btInjOrder.Visible = (Globals.Controller.inj_2_enabled.PendingUserValue And Not _isWizard)
        btPinType.Visible = (Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Motor And Not _isWizard)
        UpdateUI(CommittableVarBase.HasUserChanges)

    End Sub

    ''' <summary>
    ''' Save and Revert are always enabled or disabled together.
    ''' </summary>
    Private Sub UpdateUI(ByVal enabled As Boolean)
        btSave.Enabled = enabled
        btRevert.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Rebuilds the table with one row per motor, indexes 0 to giNumMotorsMinusOne, and restores
    ''' the previous selection; with revert True, all pending values are reset first so the table
    ''' shows committed values.
    ''' </summary>
    Private Sub PopulateData(ByVal revert As Boolean)
        If revert Then
            CommittableVarBase.ResetPendingUserValues()
        End If

        Dim originalSelection = ucPinTable.RowSelected
        ucPinTable.Clear()
        With Globals.gActiveSetup
            For nozzle As Integer = 0 To Globals.giNumMotorsMinusOne
                With Globals.gActiveSetup.MoldSetup(nozzle)
                    ' Column 0 holds the 1-based pin number, so nozzle index 0 is shown as "1".
                    ucPinTable.CellValue(nozzle, 0) = String.Format("{0}", nozzle + 1)
                    ucPinTable.CellValue(nozzle, 1) = .Description.PendingUserValue
                End With
            Next
            .ChangeMoldMapNozzleCount()
        End With
        ' Restores the row the user had selected, which clearing the table would otherwise lose.
        ucPinTable.RowSelected = originalSelection
        UpdateUI()
    End Sub

    ''' <summary>
    ''' Disconnect handling is suppressed for the whole camera sequence and turned back on at each
    ''' exit: cancel, finish or error.
    ''' </summary>
    Private Sub btTakePicture_ClickLatest(sender As Object, e As EventArgs) Handles btTakePicture.Click
        Try
            Me.Log.Debug(vbCrLf & vbCrLf)
            _SuppressDisconnect(True, "1")
            ' Cancelling here turns disconnect handling back on before returning.
            If MessageBox.Show(LanguageI18N.I18N_msgTakePic, MessageBoxButtons.OKCancel) <> DialogResult.OK Then
                _SuppressDisconnect(False, "2")
                Return
            End If
            Using popup As New frmCamera
                Dim dr = popup.ShowDialog
                If dr = Windows.Forms.DialogResult.OK Then
                    ' The captured image is disposed after it has been saved.
                    Using resultImage = popup.CapturedImage
                        _SavePicture(resultImage)
                    End Using
                End If
            End Using

            ' If the connection dropped during capture, the reconnect popup runs before
            ' suppression is lifted.
            If Not ConnectionMgr.Current.IsConnected Then
                Dim reconnectPopup As New frmReconnectPopup
                reconnectPopup.ShowDialog(Me)
            End If
            'Must supress disconnect after that reconnect. Otherwise a disconnect event will be raised that shows the good C++ MessageBox after window close.
            _SuppressDisconnect(False, "3")

        Catch ex As Exception
            Me.Log.ErrorException("Setup Recipes Mold Map: error taking picture!", ex)
            MessageBox.Show(String.Format("{0} {1}", LanguageI18N.I18N_ErrorMessage, ex.Message))
            _SuppressDisconnect(False, "7")
        End Try
    End Sub

    ''' <summary>
    ''' The msg argument only tags the debug log entry, so each call site can be told apart.
    ''' </summary>
    Private Sub _SuppressDisconnect(ByVal suppressDisconnect As Boolean, ByVal msg As String)
        ConnectionMgr.Current.SuppressDisconnect = suppressDisconnect
        _LogDebug(String.Format("{0} suppress disconnect = {1}", msg, suppressDisconnect))
    End Sub


    ''' <summary>
    ''' Picks a free PNG name in the mold setup folder from the current image name, or from the
    ''' recipe name if there is none, then saves the picture, sets it as the mold image and saves
    ''' the recipe right away.
    ''' </summary>
    Private Sub _SavePicture(ByVal image As Image)
        _LogDebug("Saving picture from camera popup")
        Dim baseName = System.IO.Path.GetFileNameWithoutExtension(Globals.gActiveSetup.MoldImage.UserValue)
        If String.IsNullOrWhiteSpace(baseName) Then
            baseName = Globals.gActiveSetup.Name
        End If

        ' A trailing space and number counts as an attempt counter: "Mold 3" gives base "Mold" and
        ' starts at attempt 4, while "Mold" starts at 1, which maps to "Mold.png".
        Dim regex = New System.Text.RegularExpressions.Regex("(.+)(\s[0-9]+)$")
        Dim match = regex.Match(baseName)
        Dim attempt As Integer
        If match.Success AndAlso match.Groups(2).Success Then
            attempt = CInt(match.Groups(2).Value) + 1
            baseName = match.Groups(1).Value
        Else
            attempt = 1
        End If

        Dim imageName As String
        ' Counts up until the name is free: if "Mold.png" and "Mold 2.png" exist, attempts 1 and 2
        ' are skipped and "Mold 3.png" is used.
        Do
            imageName = ConstructImageName(baseName, attempt)
            attempt += 1
        Loop While System.IO.File.Exists(imageName)

        'write the image to a PNG file
        image.Save(imageName)
        _LogDebug(String.Format("Saved mold map image taken with camera {0}", imageName))

        ' The image is set with Initialize and then written by Save(False), not left as a pending
        ' value waiting for the Save button.
        Globals.gActiveSetup.MoldImage.Initialize(imageName)
        Globals.gActiveSetup.Save(False)
        ucMoldMap.ImageFile = imageName
        ucMoldMap.Invalidate()
        UpdateUI()
        _LogDebug(String.Format("Added mold map image taken with camera {0}", imageName))
    End Sub

    Private Sub _LogDebug(ByVal msg As String)
        Me.Log.Debug(String.Format("Setup Recipes Mold Map: {0}", msg))
    End Sub

    ''' <summary>
    ''' Attempt 1 gets no number suffix: ("Mold", 1) gives "Mold.png" and ("Mold", 2) gives "Mold
    ''' 2.png", both in Globals.sMoldSetupPath.
    ''' </summary>
    Private Function ConstructImageName(baseName As String, attempt As Integer) As String
        Dim imageName As String
        If attempt = 1 Then
            imageName = System.IO.Path.Combine(Globals.sMoldSetupPath, $"{baseName}.png")
        Else
            imageName = System.IO.Path.Combine(Globals.sMoldSetupPath, $"{baseName} {attempt}.png")
        End If
        Return imageName
    End Function

    ''' <summary>
    ''' Leaves without saving: pending edits are reset before the popup closes with OK.
    ''' </summary>
    Private Sub btExit_Click(sender As Object, e As EventArgs) Handles btExit.Click
        CommittableVarBase.ResetPendingUserValues()
        BaseWorkspaceForm.ClosePopup(System.Windows.Forms.DialogResult.OK)
    End Sub

    ''' <summary>
    ''' The pin count can't change during an active controller cycle; the button then does nothing.
    ''' </summary>
    Private Sub btnChangePinCount_Click(sender As Object, e As EventArgs) Handles btChangePinCount.Click
        If Globals.Controller.InActiveCycle Then
            Return
        End If
        BaseWorkspaceForm.ShowPopup(New ucChangePinCount, AddressOf ResumeAfterPinCount)
    End Sub

    ''' <summary>
    ''' A new recipe first asks for a name and passes the pin count on as the popup context;
    ''' otherwise the active recipe is changed in place.
    ''' </summary>
    Private Sub ResumeAfterPinCount(popup As System.Windows.Forms.Control, result As System.Windows.Forms.DialogResult, context As Object)
        If result <> Windows.Forms.DialogResult.OK Then
            Return
        End If

        'otherwise, get the value of the pin count and apply the set pin count logic
        Dim popUpPinCount As ucChangePinCount = DirectCast(popup, ucChangePinCount)

        If popUpPinCount.CreateNewRecipe Then
            BaseWorkspaceForm.ShowPopup(New RecipeNamePopUp, AddressOf ResumeAfterRecipeName, popUpPinCount.PinCount)
        Else
            ChangePinCount(Globals.gActiveSetup.Name, popUpPinCount.PinCount)
        End If

    End Sub

    Private Sub ResumeAfterRecipeName(popup As System.Windows.Forms.Control, result As System.Windows.Forms.DialogResult, context As Object)
        If result = Windows.Forms.DialogResult.OK Then
            ' The context holds the pin count handed to ShowPopup in ResumeAfterPinCount.
            ChangePinCount(DirectCast(popup, RecipeNamePopUp).RecipeName, CInt(context))
        End If

    End Sub

    ''' <summary>
    ''' A name that differs from the active recipe means a new recipe is being made. The steps run
    ''' in order: resize pins, default or re-read motor values, update monitoring counts, set and
    ''' commit the motor count, save under the new name if needed, then save and refresh after the
    ''' wait popup.
    ''' </summary>
    Private Sub ChangePinCount(recipeName As String, pinCount As Integer)
        Dim createNewRecipe As Boolean = recipeName <> Globals.gActiveSetup.Name
        ' A count equal to the current one takes the IncreasePins path.
        If pinCount < Globals.giNumMotors Then
            Global.obroRa.ChangePinCount.ReducePins(pinCount)
        Else
            Global.obroRa.ChangePinCount.IncreasePins(pinCount)
        End If

        If createNewRecipe Then
            ''we want to set up the new recipe properly.
            For index As Integer = 0 To pinCount - 1
                ' Each pin from 0 to pinCount - 1 gets the default sequence.
                Globals.Controller.SetToDefaultSequence(index)
            Next
        Else
            ''user has just changed the pin count of the existing recipe.  It should now be up-to-date, but the values we have for the extended pins
            ''will be defaults, not the values in the PC.
            Globals.Controller.ReadMotorParameters(Globals.giNumMotors, pinCount - 1)
        End If

        ''rather than ask the user to press a maintenance screen button to reset the motor counts,
        ''we'l do it here.
        Globals.gActiveSetup.ProcessMonitoring.ChangeMotorCount(Globals.giNumMotors, pinCount)

        ''update the controller
        Globals.Controller._num_motors.PendingUserValue = pinCount
        ''commit the vars.  As this is the only changed var, that will call SetFactoryCommand and actually configure the controller
        CommittableVarBase.Commit()

        ' Saving under the new name comes after the commit, so the stored recipe already has the
        ' new motor count.
        If createNewRecipe Then
            ''if creating a new recipe, we will save it now so we aren't asked for the user to enter a recipe name.
            Globals.gActiveSetup.SaveAs(recipeName)
        End If

        ' The remaining steps run when the wait popup closes, whatever its result, and both
        ' branches then reload the table and markers for the new pin count.
        BaseWorkspaceForm.ShowPopup(New PleaseWaitPopup,
        Sub(popup As System.Windows.Forms.UserControl, result As System.Windows.Forms.DialogResult, context As Object)
            If createNewRecipe Then
                ''if creating a new setup, save all the committed values to the new setup.
                CommittableVarBase.Commit()
                Me.Log.Debug(String.Format("gActiveSetup.Name = {0}", Globals.gActiveSetup.Name))
                ' Sends the active setup's name to the device server after the second commit.
                ConnectionMgr.Current.DeviceServer.WriteRecipeName(Globals.gActiveSetup.Name)
            Else
                ''simply saving changed to an existing setup.
                Globals.gActiveSetup.Save(False)
            End If
            PopulateData(False)
            ' Passes True here, where Revert passes False.
            ucMoldMap.ReloadChildren(True)
        End Sub)

    End Sub

    ''' <summary>
    ''' Refreshes the texts each time the control is placed in a parent.
    ''' </summary>
    Private Sub ucSetupRecipesMoldMap_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Me.Parent IsNot Nothing Then UpdateLanuage()
    End Sub

    ''' <summary>
    ''' Opens the pin type popup; no further action follows here, whatever its result.
    ''' </summary>
    Private Sub btPinType_Click(sender As Object, e As EventArgs) Handles btPinType.Click
        Dim popup = New ucSetPinType
        BaseWorkspaceForm.ShowPopup(popup,
                    Sub(popup2 As System.Windows.Forms.UserControl, result As System.Windows.Forms.DialogResult, context As Object)
                        If result <> System.Windows.Forms.DialogResult.OK Then
                            Return
                        End If

                    End Sub)
    End Sub

    ''' <summary>
    ''' Opens the pin assignment popup; no further action follows here, whatever its result.
    ''' </summary>
    Private Sub btInjOrder_Click(sender As Object, e As EventArgs) Handles btInjOrder.Click

        Dim popup = New ucSetPinAssignments
        BaseWorkspaceForm.ShowPopup(popup,
                    Sub(popup2 As System.Windows.Forms.UserControl, result As System.Windows.Forms.DialogResult, context As Object)
                        If result <> System.Windows.Forms.DialogResult.OK Then
                            Return
                        End If

                    End Sub)
    End Sub
End Class
