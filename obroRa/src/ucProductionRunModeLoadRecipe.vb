' Lists saved recipes with their creation dates and keeps gSelectedRecipe in step with the
' selected row. A Load click or a row double-click loads that recipe. Selection changes, scrolling
' and the report popup's return all call UpdateUI. Loading backs up the mold map image before the
' recall and again after a successful one; a failed recall discards pending user values and
' restores the mold map image.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class ucProductionRunModeLoadRecipe

#Region " Members"

    Private removableMediaCount As Integer = 0
#End Region

#Region " Custom Methods"
    Private _fsApp As ApplicationRecipeFileSystem

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub KillMe()
        MyBase.Dispose()
    End Sub

#End Region

#Region " Event Handlers"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)

        ' Skips file-system access and global changes while the control is in the designer.
        If Not UI.Helper.DesignMode Then
            _fsApp = New obroRaRecipeFileSystem
            ' Cleared so that no earlier choice is loaded before a row here is picked.
            gSelectedRecipe = Nothing

            Dim items = _fsApp.GetItems

            ucRecipeList.Clear()

            ' Row i shows item i. Column 0 holds the name, which selection reads back as the
            ' recipe key; column 1 holds the creation date looked up by that name.
            For i = 0 To items.Count - 1
                ucRecipeList.CellValue(i, 0) = items(i).Name
                ucRecipeList.CellValue(i, 1) = Setup.GetCreationTime(items(i).Name).ToShortDateString()
            Next

            UpdateUI()

            'do an in memory backup for mold map image
            Globals.BackUpMMImageAndPinLocation()
        End If
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        MyBase.OnHandleDestroyed(e)
    End Sub

    Private Sub LoadRecipe()
        ' Calibration is taken before the recall, so CheckIfHWChange receives the values from
        ' before the load.
        Dim ai As AiObject.AiBackup = GlobalAiObj.RecoverCalibration()

        'do an in memory backup for mold map image
        Globals.BackUpMMImageAndPinLocation()

        If Setup.RecallAndCommit(gSelectedRecipe) Then
            If Not RecallDiffNum Then
                ' Only check for HW change if we are loading from a different SW
                CheckIfHWChange(ai)
            End If

            'after recipe load do an in memory backup for mold map image
            Globals.BackUpMMImageAndPinLocation()
        Else
            ' Discards pending values so that nothing half-recalled stays waiting to be committed.
            CommittableVarBase.ResetPendingUserValues()
            'Recall failed, reset mold map image
            RecallMoldMapImage()
        End If

    End Sub

    Private Sub UpdateUI()
        ' If the selected row is scrolled out of view, both buttons are disabled; this is why the
        ' Scrolled handler calls this method.
        Dim enabled = ucRecipeList.IsSelectedRowVisible()

        btnLoad.Enabled = enabled
        btnReport.Enabled = enabled

        lblStaticLoadSavedRecipe.Text = I18N_SelectSavedRecipe
        btnLoad.Text = I18N_Load
        btnReport.Text = I18N_Report
        ucRecipeList.ColumnDefinitions(0).HeaderValue = I18N_RecipeName
        ucRecipeList.ColumnDefinitions(1).HeaderValue = I18N_DateCreated
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        LoadRecipe()
    End Sub

    Private Sub btReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click
        ' Takes the pending mold image value, not the committed one, before the report opens.
        gMoldImageName = gActiveSetup.MoldImage.PendingUserValue
        'Throw up the report dialog
        Dim ucRecipeReport As New ucSetupRecipesReports

        BaseWorkspaceForm.ShowPopup(ucRecipeReport, AddressOf ResumeFromPopup)
    End Sub

    Private Sub ucRecipeList_RowSelectedChanged(sender As Object, e As EventArgs) Handles ucRecipeList.RowSelectedChanged
        ' A RowSelected value of -1 means no row is selected.
        If ucRecipeList.RowSelected = -1 Then
            gSelectedRecipe = Nothing
        Else
            gSelectedRecipe = ucRecipeList.CellValue(ucRecipeList.RowSelected, 0)
        End If

        UpdateUI()
    End Sub

    Private Sub ucRecipeList_RowDoubleClick(sender As Object, e As EventArgs) Handles ucRecipeList.RowDoubleClick
        LoadRecipe()

        'Update Mold map image points
        For i = 0 To gActiveSetup.GetCount - 1
            ' Point i is rebuilt from setup entry i's X and Y user values. This runs even when the
            ' recall failed.
            gMoldMapPoint(i) = New Point(gActiveSetup.MoldSetup(i).X.UserValue, gActiveSetup.MoldSetup(i).Y.UserValue)
        Next
    End Sub

    Private Sub ucRecipeList_Scrolled(sender As Object, e As EventArgs) Handles ucRecipeList.Scrolled
        UpdateUI()
    End Sub

    Private Sub ResumeFromPopup(popup As UserControl, result As DialogResult, context As Object)
        ' Re-syncs the selection after the popup closes, whatever its result.
        If ucRecipeList.RowSelected = -1 Then
            gSelectedRecipe = Nothing
        Else
            gSelectedRecipe = ucRecipeList.CellValue(ucRecipeList.RowSelected, 0)
        End If

        UpdateUI()
    End Sub

#End Region

End Class
