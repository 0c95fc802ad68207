' Recipe management screen that fills in a base class's hooks: which recipe file systems to list,
' and how to load, rename and report on recipes. GetFileSystems creates the file systems on first
' use, and the load, rename and active-document code relies on the fields it sets. Loading copies
' an external recipe into the application file system and then recalls it by name. On success the
' active recipe name is refreshed. On failure pending edits are dropped and the mold map image is
' restored.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Core.XmlExtensions
Imports System.IO
Imports Splat

Public Class ucSetupRecipeManagement
	Inherits RecipeManagementV2

	''' <summary>
	''' Set in OnLoad from the service locator outside design mode; WithEvents then wires
	''' RecipeLoaded.
	''' </summary>
	Dim WithEvents _recipeSvc As IRecipeSvc2
	Dim _fsApp As ApplicationRecipeFileSystem
	Dim _fsUsb As UsbRecipeFileSystem
	Dim _fsCk3 As CK3RecipeFileSystem

	Protected Overrides Sub OnLoad(e As EventArgs)
		If Not DesignMode Then
			' Set before MyBase.OnLoad so base load code can already use the service.
			_recipeSvc = Locator.Current.GetService(Of IRecipeSvc2)()
		End If
		MyBase.OnLoad(e)
	End Sub

	Private Sub _recipeSvc_RecipeLoaded(recipeName As String) _
		Handles _recipeSvc.RecipeLoaded

		' The event may arrive off the UI thread, so the handler re-posts itself with BeginInvoke
		' and notifies only on the UI thread.
		If Me.InvokeRequired Then
			Me.BeginInvoke(Sub() _recipeSvc_RecipeLoaded(recipeName))

		Else
			OnActiveRecipeNameChanged()

		End If
	End Sub

	Protected Overrides Function GetActiveRecipeDocument() As IRecipeContent
		Dim recipeName = _recipeSvc.GetActiveRecipeName()
		' Searches only files in the application file system for an exact name match; if none
		' matches, a plain Exception is thrown.
		For Each item In _fsApp.GetItems()
			If item.IsFile AndAlso item.Name = recipeName Then
				Return _fsApp.GetDocument(item.Name)
			End If
		Next

		Throw New Exception()
	End Function

	Protected Overrides Function GetActiveRecipeName() As String
		Return gCurrentRecipe
	End Function

	Protected Overrides Function GetFileSystems() As IRecipeFileSystem()
		' Created on first call and reused afterwards.
		If _fsApp Is Nothing Then
			_fsApp = New obroRaRecipeFileSystem
		End If

		If _fsUsb Is Nothing Then
			_fsUsb = New UsbRecipeFileSystem()
		End If
		' Without the mold manager feature the CK3 field is cleared, so RenameActiveRecipe skips
		' it and only two file systems are listed.
		If _pmac.MoldMgrState <> FeatureState.Enabled Then
			_fsCk3 = Nothing
			Return {_fsApp, _fsUsb}
		End If
		If _fsCk3 Is Nothing Then
			_fsCk3 = New CK3RecipeFileSystem()
		End If

		Return {_fsApp, _fsUsb, _fsCk3}
	End Function

	Protected Overrides Function GetMaximumRecipeNameLength() As Integer
		Return _recipeSvc.RecipeNameMaximumLength
	End Function

	Protected Overrides Function GetReportSupport() As Boolean
		Return True
	End Function

	Protected Overrides Sub CreateNewRecipe()
		BaseWorkspaceForm.LoadTab("ucSetupRecipesNew")

	End Sub

	Protected Overrides Sub LoadRecipe(srcFileSystem As IRecipeFileSystem, name As String)

		' A recipe picked from USB or CK3 is first saved into the application file system under
		' the same name, since the recall below is given only the name.
		If Not ReferenceEquals(srcFileSystem, _fsApp) Then
			_fsApp.Save(name, srcFileSystem.GetDocument(name))
		End If

		' Calibration backup taken before the recall and passed to CheckIfHWChange afterwards.
		Dim bk As AiObject.AiBackup = GlobalAiObj.RecoverCalibration

		' Make previous mold mapping available at end to allow for 
		' "blending" the previous mold mapping in.
		Globals.BackUpMMImageAndPinLocation()

		gSelectedRecipe = name
		If Setup.RecallAndCommit(gSelectedRecipe, False, False) Then
			Controller.ReadnuGateCalibration()
			If Not RecallDiffNum Then
				Globals.CheckIfHWChange(bk)
			End If
			OnActiveRecipeNameChanged()

			'Make previous mold mapping available at end to allow for 
			'"blending" the previous mold mapping in.
			Globals.BackUpMMImageAndPinLocation()

		Else
			CommittableVarBase.ResetPendingUserValues()

			' Load last commited M-map image. 
			' Reseting Pending values doesn't really "undo" any M-Map change (since M-map does not commit to config file) 
			' and this happens when there are pending param change causing recipe recall to get cancelled by user.
			' => So resets M-Map image to avoid confusion
			RecallMoldMapImage()
		End If
	End Sub

	Protected Overrides Sub ProcessReport()
		gSelectedRecipe = gActiveSetup.Name
		gSelectedRecipeIsExternal = False
		gSelectedRecipeExternalDirectory = String.Empty
		Dim rp As New ucSetupRecipesReports
		BaseWorkspaceForm.ShowPopup(rp, Sub(popup As UserControl, result As DialogResult, context As Object)
										End Sub)
	End Sub

	Protected Overrides Sub ProcessReport(fileSystem As IRecipeFileSystem, item As IRecipeFileListItem)
		gSelectedRecipe = item.Name
		' The chosen document's bytes are buffered in memory and left in a global for the report
		' popup.
		gSelectedRecipeContent = New MemoryStream(fileSystem.GetDocument(item.Name).Document.GetBytes())
		Dim rp As New ucSetupRecipesReports
		BaseWorkspaceForm.ShowPopup(rp, Sub(popup As UserControl, result As DialogResult, context As Object)
										End Sub)
	End Sub

	Protected Overrides Sub RenameActiveRecipe(name As String)
		' A name missing from a file system is silently skipped by Rename, yet the setup itself is
		' still renamed.
		Rename(_fsApp, gActiveSetup.Name, name)
		If _fsCk3 IsNot Nothing Then
			Rename(_fsCk3, gActiveSetup.Name, name)
		End If
		gActiveSetup.Rename(name)
	End Sub

	Private Sub Rename(fs As IRecipeFileSystem, fromName As String, _
		   toName As String)
		' Only the first exact name match is renamed.
		For Each item In fs.GetItems()
			If item.Name = fromName Then
				fs.Rename(item, toName)
				Return
			End If
		Next
	End Sub


End Class
