' Hosts the mold manager settings page: it loads the synmoldmgr.ini file from the CK3 file system
' and falls back to default General and Logix5000 values when the read fails. The loaded file is
' kept as the original, and a separate modified copy collects the tag and host edits. KillMe
' writes that copy back, then commits the mold ID editor. The right-hand recipe file list can also
' start drags that show a cursor labelled with the item name.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports Splat

Public Class ucMoldMgr
    Implements IEnableLogger

    Private WithEvents _idEditor As ucMoldIdMap

    Private _iniOrig As IniFile
    Private _iniModified As IniFile
    Private _ipAddress As IPAddress

    protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If Me.DesignMode Then
            Return
        End If
        RightSideFileList.FileSystem = New CK3RecipeFileSystem
        _idEditor = New ucMoldIdMap
        _idEditor.Dock = DockStyle.Fill
        _idEditor.Margin = New Padding(0)
        pnlLeftSide.Controls.Add(_idEditor)

        Const strFilePath As String = "synmoldmgr/synmoldmgr.ini"
        Try
            _iniOrig = CK3FileSystem.ReadIniFile(strFilePath)
        Catch ex As Exception
            Me.Log.Debug($"Failed to read {strFilePath} from CK3")
            _iniOrig = New IniFile
            _iniOrig.SetValue("General", "Host", String.Empty)
            _iniOrig.SetValue("General", "Mode", "1")
            _iniOrig.SetValue("Logix5000", "Tag", String.Empty)
        End Try

        ' Edits go only to this second object, so _iniOrig keeps the values as they were loaded
        ' until a commit succeeds.
        _iniModified = New IniFile(_iniOrig)
        tboxIdTag.Text = _iniOrig.GetValue("Logix5000", "Tag")

        Dim tboxIPAddresses As ucSTDNumericInput() = {tboxIPAddress1, tboxIPAddress2, tboxIPAddress3, tboxIPAddress4}
        _ipAddress = New IPAddress(_iniOrig.GetValue("General", "Host"), tboxIPAddresses)

        tboxIPAddresses.SetupNumericLimits()
        ' The handler is attached by type name, so KillMe must remove it; otherwise the control
        ' stays subscribed after it is gone.
        AddHandler KeyPadForm.KeyPadClosed, AddressOf _KeyPadClosed

        _UpdateLanguage()
    End Sub

    protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        If Not Me.Parent Is Nothing Then Me.Size = Me.Parent.Size
    End Sub

    ''' <summary>
    ''' The handler is detached before saving, so no late keypad close can change the host during or
    ''' after the write.
    ''' </summary>
    Public Sub KillMe()
        RemoveHandler KeyPadForm.KeyPadClosed, AddressOf _KeyPadClosed
        _CommitIniChanges()
        _idEditor.Commit()
    End Sub

    Private Sub btnIdMap_Click(sender As Object, e As EventArgs)

        'Find the idEditor
        If _idEditor.Parent Is Nothing Then
            ' The panel is cleared before the editor is added again, so the editor ends up as its
            ' only child.
            pnlLeftSide.Controls.Clear()
            pnlLeftSide.Controls.Add(_idEditor)
        End If

    End Sub' btnIdMap_Click

    Private Sub tboxIdTag_Click(sender As Object, e As EventArgs) Handles tboxIdTag.Click
        If KeyBoardForm.ShowKeyBoard(tboxIdTag.Text, LanguageI18N.I18N_EnterNewMoldMgrTag, Nothing, Integer.MaxValue, False, False, Nothing, Nothing, True, Nothing) = DialogResult.OK Then
            tboxIdTag.Text = KeyBoardForm.Value
            ' The tag is stored only when the keyboard returns OK; a cancel leaves both the text
            ' box and the ini unchanged.
            _iniModified.SetValue("Logix5000", "Tag", tboxIdTag.Text)
        End If
    End Sub

    Private Sub _UpdateLanguage()
        lblMoldServer.Text = LanguageI18N.I18N_MoldMgrServer
        lblMoldTag.Text = LanguageI18N.I18N_MoldMgrTag
    End Sub

    Private Sub _CommitIniChanges()
        ' IsNot compares object identity, not contents.
        If _iniOrig IsNot _iniModified Then
            Const strFilePath As String = "synmoldmgr/synmoldmgr.ini"
            Try
                CK3FileSystem.WriteIniFile(strFilePath, _iniModified)
                ' The original is replaced only after the write succeeds, so a failed write leaves
                ' it unchanged.
                _iniOrig = New IniFile(_iniModified)
                Me.Log().Info($"Updated {strFilePath}")
            Catch ex As Exception
                Me.Log().[Error]($"Failed to update {strFilePath}")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' ucSource is ignored, so any keypad closing rewrites Host from the current values of the four
    ''' address boxes.
    ''' </summary>
    Private Sub _KeyPadClosed(ByRef ucSource As INumericInput)
        _iniModified.SetValue("General", "Host", _ipAddress.ToString)
    End Sub

    Private _dragAndDropCursor As CustomDragCursor

    Private Sub RightSideFileList_ItemGiveFeedback(sender As Object, e As ScrollableTableV2.ItemGiveFeedbackEventArgs) Handles RightSideFileList.ItemGiveFeedback
        _dragAndDropCursor.GiveFeedback(e.GiveFeedbackEventArgs, False)
    End Sub

    Private Sub RightSideFileList_ItemStartDrag(sender As Object, e As ScrollableTableV2.ItemEventArgs) Handles RightSideFileList.ItemStartDrag
        Dim item As IRecipeFileListItem = e.Item

        ' Draw the mouse pointer with the item base name on it
        _dragAndDropCursor = New CustomDragCursor(item.Name)

        ' Start the drag and drop
        Me.RightSideFileList.DoDragDrop(New RecipeManagementFileList.DragData(Me.RightSideFileList, item), DragDropEffects.All)

        ' The cursor is cleared once DoDragDrop returns; feedback events use it only while the
        ' drag is running.
        _dragAndDropCursor = Nothing
    End Sub

End Class
