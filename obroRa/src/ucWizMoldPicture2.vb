' Wizard page where the user supplies the mold picture for a new recipe. Depending on
' frmMainWizard.PicSource, it shows a camera panel, a file chooser or a blank-picture notice.
' Attaching the page to a parent localizes its text and lays out the panel for the chosen source.
' For the file source, it also keeps Next disabled until FileOpen1 reports an image. On Next,
' PerformAction copies the chosen file into sMoldSetupPath, asking before it overwrites, and
' commits its path to gActiveSetup.MoldImage; Cancel rolls back through frmMainWizard.
Imports System.Windows.Forms
Imports RALBETO.Framework.Core

Public Class ucWizMoldPicture2

    Public Overrides ReadOnly Property Title() As String
        Get
            ' The title follows the picture source, so the camera source reads as taking a picture
            ' and every other source reads as selecting one.
            If frmMainWizard.PicSource = frmMainWizard.PicSourceType.Camera Then
                Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_TitleTakePicture
            Else
                Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_TitleSelectPicture
            End If
        End Get
    End Property

    Private Sub UpdateLanguage()
        WizMoldPictureInstructions.Text = LanguageI18N.I18N_msgTakePic
        WizMoldPicture2BlankPicture.Text = LanguageI18N.I18N_WizMoldPicture2BlankPicture
    End Sub

    Private Sub ScrollableTable1_RowSelectedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Passing None leaves no wizard button disabled, so Next becomes usable once a row is
        ' selected.
        CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.None)
    End Sub

    Public Overrides Sub PerformAction(ByVal e As WizardForm.CompletedEventArgs)

        If e.Action = WizardForm.Action.Cancel Then
            frmMainWizard.RollbackChanges(Me)
        ElseIf e.Action = WizardForm.Action.NextStep Then

            ' Only the file source copies anything; the camera and blank sources go straight on to
            ' the base action.
            If (frmMainWizard.PicSource = frmMainWizard.PicSourceType.FromFile) And (Not FileOpen1.SelectedFiles Is Nothing) Then
                If FileOpen1.SelectedFiles.Count > 0 Then
                    ' Only the first selected file is used, even when several are selected.
                    Dim srcFile = FileOpen1.SelectedFiles.FirstOrDefault
                    Dim dstFile = IO.Path.Combine(sMoldSetupPath, IO.Path.GetFileName(srcFile))
                    ' When the file already sits in sMoldSetupPath, source and target are the same
                    ' path, so nothing is copied and the path is simply committed below.
                    If dstFile <> srcFile Then
                        If IO.File.Exists(dstFile) Then
                            ' Yes overwrites the existing file of the same name; No leaves it
                            ' untouched and stops the step.
                            If UI.MessageBox.Show(LanguageI18N.I18N_MoldImageAlreadyExists, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                                IO.File.Copy(srcFile, dstFile, True)
                                ' Setting any user value to trigger change so the preview image will be updated
                                ' on other pages
                                gActiveSetup.MoldImage.PendingUserValue = "dummy"
                                CommittableVarBase.Commit()
                            Else
                                ' Abort the Next button click
                                CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton)
                                Return
                            End If
                        Else
                            ' Copy and import the image
                            IO.File.Copy(srcFile, dstFile, True)
                        End If
                    End If
                    ' Every path that reaches here commits the target, e.g. a source
                    ' ...\photos\mold.png is stored as sMoldSetupPath\mold.png.
                    gActiveSetup.MoldImage.PendingUserValue = dstFile
                    CommittableVarBase.Commit()
                End If
            End If
        End If
        ' Runs for every action except the declined overwrite, letting the base class finish the
        ' step.
        MyBase.PerformAction(e)
    End Sub

    Private Sub updateUI()
        Select Case frmMainWizard.PicSource
            Case frmMainWizard.PicSourceType.Camera
                WizMoldPicture2BlankPicture.Visible = False
                pnlFromFile.Visible = False
                pnlCamera.Visible = True

                ' Center pnl camera
                UI.Helper.CenterInParent(pnlCamera)
                UI.Helper.CenterInParent(WizMoldPictureInstructions)

            Case frmMainWizard.PicSourceType.FromFile
                pnlCamera.Visible = False
                WizMoldPicture2BlankPicture.Visible = False
                pnlFromFile.Visible = True
                ' Filling the parent before centering lets the file chooser use the whole page.
                pnlFromFile.Dock = DockStyle.Fill
                UI.Helper.CenterInParent(pnlFromFile)

            Case frmMainWizard.PicSourceType.Blank
                pnlCamera.Visible = False
                WizMoldPicture2BlankPicture.Visible = True
                pnlFromFile.Visible = False
                UI.Helper.CenterInParent(WizMoldPicture2BlankPicture)
        End Select
    End Sub

    Private Sub imageSelected()
        ' Raised through FileOpen1.ImageSelected; once at least one file is selected, no button
        ' stays disabled, so Next becomes available.
        If FileOpen1.SelectedFiles.Count > 0 Then
            CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.None)
        End If
    End Sub

    Private Sub ucWizMoldPicture2_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent IsNot Nothing Then
            UpdateLanguage()
            ' Make sure the next button is disabled if we use it from a file
            If (frmMainWizard.PicSource = frmMainWizard.PicSourceType.FromFile) Then
                ' Next stays off until an image is chosen, so an empty selection cannot be
                ' submitted.
                CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton)
                ' The handler is added on each attach and removed on detach, so repeated visits to
                ' the page do not stack handlers.
                AddHandler FileOpen1.ImageSelected, AddressOf imageSelected

            End If
            updateUI()
        Else
            ' Make sure to remove this handler as this object is only
            ' disposed when the app terminates
            RemoveHandler FileOpen1.ImageSelected, AddressOf imageSelected
        End If
    End Sub

    Private Sub FileOpen1_DirectorySelected() Handles FileOpen1.DirectorySelected
        ' Picking a directory instead of an image disables Next again, so a folder cannot stand in
        ' for the picture.
        CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton)
    End Sub
End Class
