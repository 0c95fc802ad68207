' Specializes the shared recipe-management screen for setup recipes by overriding its hooks. Each
' path first writes the chosen name into gSelectedRecipe, and the save, copy, report and recall
' steps then work from that global. Saves go to sSoftwareSetupPath, and USB export copies the file
' from there to the removable folder. Recall wraps Setup.RecallAndCommit with calibration and
' mold-map backups. The mold-level hooks do nothing.
Imports System.IO
Imports obroRa.AiObject
Imports RALBETO.Framework.Core

Public Class ucSetupRecipesManagement2

    Inherits RecipesManagement

    Public Sub New()
        MyBase.New(False)
        Report.Visible = True
    End Sub


    Protected Overrides Sub CreateNewRecipe()
        UI.BaseWorkspaceForm.LoadTab(NameOf(ucSetupRecipesNew))
    End Sub

    Protected Overrides Sub ProcessReport(source As String, name As String)
        gMoldImageName = gActiveSetup.MoldImage.PendingUserValue
        gSelectedRecipe = name
        gSelectedRecipeIsExternal = source = RecipesManagementSource.RecipesOnUsb
        ' Falls back to the removable recipe root when no subfolder has been navigated.
        gSelectedRecipeExternalDirectory = If(String.IsNullOrEmpty(_currentDirectoryNavigated), _recipeSvc.RemovableRecipePath, _currentDirectoryNavigated)
        ' The close callback is empty, so nothing runs when the report popup closes.
        UI.BaseWorkspaceForm.ShowPopup(New ucSetupRecipesReports, Sub(popup, result, context)
                                                                  End Sub)
    End Sub


    Protected Overrides Sub SaveActiveRecipeToDisk(recipeName As String, recipesPath As String, ByRef overwrite As Boolean)
        gSelectedRecipe = recipeName
        ' A match is found by comparing file names without extensions, so "A.xml" and "A.temp.xml"
        ' give the names "A" and "A.temp".
        If Directory.GetFiles(sSoftwareSetupPath).Select(Function(f) Path.GetFileNameWithoutExtension(f)).Any(Function(f) f = gSelectedRecipe) Then
            Dim answer = UI.MessageBox.Show(String.Format(I18N_QDoYouWantToOverwrite, gSelectedRecipe), MessageBoxButtons.YesNo)
            If answer = DialogResult.No Then Return
            ' When confirmed, the existing file is copied to a .temp.xml sibling, kept while the
            ' active recipe is saved over the file and then deleted below.
            File.Copy(Path.Combine(sSoftwareSetupPath, $"{gSelectedRecipe}.xml"), Path.Combine(sSoftwareSetupPath, $"{gSelectedRecipe}.temp.xml"))
        End If
        gActiveSetup.Save()
        ' File.Delete does not throw for a missing file, so this also runs when no temp copy was
        ' made.
        File.Delete(Path.Combine(sSoftwareSetupPath, $"{gSelectedRecipe}.temp.xml"))
    End Sub

    Protected Overrides Sub SaveActiveRecipeToUsb(recipeName As String, recipesPath As String, ByRef overwrite As Boolean)
        ' With no removable path, the export is skipped without a message.
        If String.IsNullOrEmpty(_recipeSvc.RemovableRecipePath) Then Return
        If Not Directory.Exists(recipesPath) Then
            Directory.CreateDirectory(recipesPath)
        End If
        gSelectedRecipe = recipeName
        If Directory.GetFiles(recipesPath).Select(Function(f) Path.GetFileNameWithoutExtension(f)).Any(Function(f) f = gSelectedRecipe) Then
            Dim answer = UI.MessageBox.Show(String.Format(I18N_QDoYouWantToOverwrite, gSelectedRecipe), MessageBoxButtons.YesNo)
            If answer = DialogResult.No Then Return
            File.Delete(Path.Combine(recipesPath, $"{gSelectedRecipe}.xml"))
        End If
        ' The source must already exist in sSoftwareSetupPath, or File.Copy throws.
        File.Copy(Path.Combine(sSoftwareSetupPath, $"{gSelectedRecipe}.xml"), Path.Combine(recipesPath, $"{gSelectedRecipe}.xml"), True)
    End Sub

    ''' <summary>
    ''' Both mold save hooks and SetMoldRecipe have empty bodies, so mold recipes are left untouched
    ''' on this screen.
    ''' </summary>
    Protected Overrides Sub SaveMoldRecipeToDisk(moldIndex As Integer, recipesPath As String, ByRef overwrite As Boolean, bypassAll As Boolean)
        'Yes..Do nothing
    End Sub

    Protected Overrides Sub SaveMoldRecipeToUSB(moldIndex As Integer, recipesPath As String, ByRef overwrite As Boolean, bypassAll As Boolean)
        'Yes..Do nothing
    End Sub

    Protected Overrides Sub SetActiveRecipe(source As String, junctionBoxIndex As Integer, recipeName As String)
        ' A source that matches no case keeps the previous gSelectedRecipe, and the recall below
        ' still runs.
        Select Case source
            Case RecipesManagementSource.ActiveRecipe
                gSelectedRecipe = recipeName
            Case RecipesManagementSource.RecipesOnMold
                Return
            Case RecipesManagementSource.RecipesOnDisk, RecipesManagementSource.RecipesOnUsb
                gSelectedRecipe = recipeName
        End Select
        ' Calibration is captured before the recall so that CheckIfHWChange can compare it
        ' afterwards.
        Dim recover = GlobalAiObj.RecoverCalibration()
        BackUpMMImageAndPinLocation()
        If Setup.RecallAndCommit(gSelectedRecipe, False, False) Then
            Controller.ReadnuGateCalibration()
            If Not RecallDiffNum Then
                CheckIfHWChange(recover) 'OPT-598
            End If
            BackUpMMImageAndPinLocation()
        Else
            ' On a failed recall, uncommitted user edits are discarded and the mold map image is
            ' restored.
            CommittableVarBase.ResetPendingUserValues()
            RecallMoldMapImage()
        End If
    End Sub

    Protected Overrides Sub SetMoldRecipe(source As String, junctionBoxIndex As Integer, recipeName As String)
    End Sub

    Private Sub ucSetupRecipesManagement2_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Takes the first backup when the screen loads.
        BackUpMMImageAndPinLocation()
    End Sub

End Class
