' Shows and edits a table that maps mold identifiers to recipes, plus a default recipe and the
' current mold identifier read from storage. OnLoad reads both files and wires the drag managers.
' Edits happen only through drag and drop: the current id, the default recipe, table rows and
' entries from a recipe file list can be dropped on the table, its rows, the default label and the
' add or remove buttons. Each target has a _CanDrop… check that drives both the hover effect and
' the drop. Commit writes the whole map back as XML, but only when something changed since
' loading.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports RALBETO.Framework.Core.UI.ScrollableTableV2

Public Class ucMoldIdMap
    ''' <summary>
    ''' Storage paths are passed as they are to CK3FileSystem Read and Write; the first holds the
    ''' current mold id, the second the XML map.
    ''' </summary>
    Private Const _pathLastMoldId As String = "vdata/lastMoldId.txt"
    Private Const _pathIdMap As String = "data/synmoldmgr/idmap.xml"
    Private Const _attrDefault As String = "default"
    Private Const _attrId As String = "id"
    Private Const _attrSetup As String = "setup"
    Private Const _elemRoot As String = "idmap"
    Private Const _elemMap As String = "map"
    ''' <summary>
    ''' Default recipe as it was at load time; Commit compares it with the label to detect a changed
    ''' default.
    ''' </summary>
    Private _originalDefaultRecipe As String
    Private WithEvents _currentIdDragManager As RALBETO.Framework.Core.UI.DragManager
    Private WithEvents _defaultRecipeDragManager As RALBETO.Framework.Core.UI.DragManager
    Private _dragAndDropCursor As RALBETO.Framework.Core.CustomDragCursor
    ''' <summary>
    ''' Set when the current id changes while its drag may be running; QueryContinueDrag then
    ''' cancels that drag so the dragged value cannot go stale.
    ''' </summary>
    Private _cancelCurrentIdDrag As Boolean

    ''' <summary>
    ''' Removing rows leaves no dirty item behind, so this flag makes Commit save anyway; nothing
    ''' here sets it back to False.
    ''' </summary>
    Private _haveRemoval As Boolean = False
    Private Const I18N_EnterMoldId As String = "*Enter mold identifier"

    ''' <summary>
    ''' The label text is the only store for the current id; a different value also flags any
    ''' running current-id drag for cancelling.
    ''' </summary>
    Private Property _currentId As String
        Get
            Return lblCurrentIdValue.Text
        End Get
        Set(value As String)
            If lblCurrentIdValue.Text <> value Then
                _cancelCurrentIdDrag = True
                lblCurrentIdValue.Text = value
            End If
        End Set
    End Property

    Private Property _defaultRecipe As String
        Get
            Return lblDefaultRecipeValue.Text
        End Get
        Set(value As String)
            lblDefaultRecipeValue.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Saves only when a row was removed, the default recipe differs from its loaded value, or at
    ''' least one row is dirty. For example, after loading default "A" and changing nothing, the
    ''' loop finds no dirty item and the method returns without writing.
    ''' </summary>
    Public Sub Commit()
        If Not _haveRemoval AndAlso _originalDefaultRecipe = _defaultRecipe Then
            Dim isDirty As Boolean = False
            For Each mapItem As IdMapItem In stIdMap.Items
                If mapItem.IsDirty Then
                    isDirty = True
                    Exit For
                End If
            Next

            If Not isDirty Then
                ' No changes.  Don't save.
                Return
            End If

        End If

        ' Rebuilds the whole document from the table, giving <idmap default="..."><map id="..."
        ' setup="..."/>...</idmap>; no XML declaration is added.
        Dim xdoc As New XmlDocument()
        xdoc.AppendChild(xdoc.CreateElement(_elemRoot))
        Dim xAttrib As XmlAttribute
        ' An empty default recipe is written by leaving the attribute out, which _GetIdMap reads
        ' back as an empty default.
        If _defaultRecipe.Length > 0 Then
            xAttrib = xdoc.CreateAttribute(_attrDefault)
            xAttrib.Value = _defaultRecipe
            xdoc.DocumentElement.Attributes.Append(xAttrib)
        End If
        For Each mapItem As IdMapItem In stIdMap.Items
            Dim xelem = xdoc.CreateElement(_elemMap)
            xAttrib = xdoc.CreateAttribute(_attrId)
            xAttrib.Value = mapItem.Id
            xelem.Attributes.Append(xAttrib)
            xAttrib = xdoc.CreateAttribute(_attrSetup)
            xAttrib.Value = mapItem.Recipe
            xelem.Attributes.Append(xAttrib)
            xdoc.DocumentElement.AppendChild(xelem)
        Next

        ' OuterXml is encoded as UTF-8 bytes and overwrites the map file.
        CK3FileSystem.Write(_pathIdMap, Encoding.UTF8.GetBytes(xdoc.OuterXml))
    End Sub

    ''' <summary>
    ''' In the designer it returns before any file access or drag manager setup.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If DesignMode Then Return

        ' The comparer is set before any rows are loaded, so the table has it for all later
        ' sorting.
        stIdMap.TableItemComparer = AddressOf _IdMapComparer
        _UpdateLanguage()
        _GetCurrentId()
        _GetIdMap()
        _currentIdDragManager = New RALBETO.Framework.Core.UI.DragManager(lblCurrentIdValue, False, Nothing)
        _defaultRecipeDragManager = New RALBETO.Framework.Core.UI.DragManager(lblDefaultRecipeValue, False, Nothing)
    End Sub

    Private Sub _UpdateLanguage()
        lblCurrentId.Text = LanguageI18N.I18N_CurrentMoldId
        lblDefaultRecipe.Text = LanguageI18N.I18N_DefaultRecipe
        btnAdd.Text = LanguageI18N.I18N_AddIdentifier
        btnRemove.Text = LanguageI18N.I18N_RemoveIdentifier

        stIdMap.ColumnDefinitions = New IColumnDefinition() {
            New IdMapColumnDefinition(270, LanguageI18N.I18N_Identifier, ContentAlignment.MiddleLeft, SortOrder.Ascending),
            New IdMapColumnDefinition(500, LanguageI18N.I18N_AssginedRecipe, ContentAlignment.MiddleLeft)
        }

    End Sub

    ''' <summary>
    ''' Takes the first line of the mold id file; a missing file, failed read or any other exception
    ''' leaves the current id empty.
    ''' </summary>
    Private Sub _GetCurrentId()
        Try
            Dim stream As MemoryStream = Nothing
            Dim modifiedDate As DateTime
            CK3FileSystem.Read(_pathLastMoldId, stream, modifiedDate)
            _currentId = New StreamReader(stream).ReadLine()
        Catch ex As Exception
            _currentId = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the map from XML. The root's default attribute becomes the default recipe. Child
    ''' elements of any name become rows only when they carry both id and setup attributes; other
    ''' nodes are skipped. Any failure clears both the table and the default.
    ''' </summary>
    Private Sub _GetIdMap()
        Try
            Dim stream As MemoryStream = Nothing
            Dim modifiedDate As DateTime
            CK3FileSystem.Read(_pathIdMap, stream, modifiedDate)
            Dim xdoc As New XmlDocument()
            xdoc.Load(stream)

            stIdMap.Clear()

            If xdoc.DocumentElement Is Nothing Then
                lblDefaultRecipeValue.Text = String.Empty
            Else
                If xdoc.DocumentElement.HasAttribute(_attrDefault) Then
                    lblDefaultRecipeValue.Text = xdoc.DocumentElement.GetAttribute(_attrDefault)
                Else
                    lblDefaultRecipeValue.Text = String.Empty
                End If

                Dim idMapItems As New List(Of IdMapItem)
                For Each xnode As XmlNode In xdoc.DocumentElement.ChildNodes
                    If xnode.NodeType <> XmlNodeType.Element Then
                        Continue For
                    End If
                    Dim xelem As XmlElement = DirectCast(xnode, XmlElement)
                    If xelem.HasAttribute(_attrId) AndAlso
                        xelem.HasAttribute(_attrSetup) Then
                        idMapItems.Add(New IdMapItem(xelem))
                    End If
                Next
                stIdMap.LoadTable(idMapItems)
            End If
        Catch ex As Exception
            lblDefaultRecipeValue.Text = String.Empty
            stIdMap.Clear()
        End Try

        ' Runs after both the success and the failure paths, so Commit always compares against
        ' what was actually shown after loading.
        _originalDefaultRecipe = lblDefaultRecipeValue.Text
    End Sub

    ''' <summary>
    ''' Marker types with no data: a drop target recognises the drag source only by which type is
    ''' present. For current-id drags the handlers read _currentId at drop time.
    ''' </summary>
    Private Class CurrentIdDragData

    End Class

    Private Class DefaultRecipeDragData

    End Class

    ''' <summary>
    ''' Carries the dragged row itself, so a drop on the remove button can remove that exact item.
    ''' </summary>
    Private Class MapItemDragData

        Public ReadOnly Item As IdMapItem

        Public Sub New(item As IdMapItem)
            Me.Item = item
        End Sub
    End Class

    Private Class IdMapColumnDefinition
        Implements IColumnDefinition

        ''' <summary>
        ''' The setter ignores its value; the header stays as given to the constructor.
        ''' </summary>
        Public Property HeaderValue As String Implements IColumnDefinition.HeaderValue
            Get
                Return _header
            End Get
            Set(value As String)

            End Set
        End Property
        Public Property TextAlign As ContentAlignment Implements IColumnDefinition.TextAlign
        Public Property Width As Integer Implements IColumnDefinition.Width
        Public Property Sorting As SortOrder Implements IColumnDefinition.Sorting
        Public Property BackColor As Color Implements IColumnDefinition.BackColor

        Private ReadOnly _header As String

        ''' <summary>
        ''' Leaving out sortOrder passes Nothing, which is the enum's zero value; only the
        ''' identifier column is built with Ascending.
        ''' </summary>
        Public Sub New(width As Integer, header As String, textAlign As ContentAlignment, Optional sortOrder As SortOrder = Nothing)
            Me.Width = width
            _header = header
            Me.TextAlign = textAlign
            Me.BackColor = Color.White
            Me.Sorting = sortOrder
        End Sub
    End Class

    ''' <summary>
    ''' One table row. Encode gives the two cell texts in column order, id then recipe; Color and
    ''' Style return Nothing.
    ''' </summary>
    Private Class IdMapItem
        Implements ITableItem

        Public ReadOnly Id As String
        Private ReadOnly _originalRecipe As String
        Public Recipe As String

        Public ReadOnly Property Color As Nullable(Of System.Drawing.Color) Implements ITableItem.Color
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Style As Nullable(Of System.Drawing.FontStyle) Implements ITableItem.Style
            Get
                Return Nothing
            End Get
        End Property

        Public Function Encode() As String() Implements ITableItem.Encode
            Return {
                Id,
                Recipe
            }
        End Function

        ''' <summary>
        ''' True when the recipe differs from the value it was created with. Rows read from XML
        ''' start equal to it; rows created in the editor start from an empty original, so any
        ''' non-empty recipe counts as a change.
        ''' </summary>
        Public ReadOnly Property IsDirty As Boolean
            Get
                Return _originalRecipe <> Recipe
            End Get
        End Property

        ''' <summary>
        ''' Passes the setup attribute twice, as both the current and the original recipe, so loaded
        ''' rows start clean.
        ''' </summary>
        Public Sub New(elem As XmlElement)
            Me.New(elem.GetAttribute(_attrId), elem.GetAttribute(_attrSetup), elem.GetAttribute(_attrSetup))
        End Sub

        ''' <summary>
        ''' Used when the current id is dropped: the new row gets the name of the active setup as
        ''' its recipe.
        ''' </summary>
        Public Sub New(id As String)
            Me.New(id, gActiveSetup.Name)
        End Sub

        Public Sub New(id As String, recipe As String)
            Me.New(id, recipe, String.Empty)
        End Sub

        Private Sub New(id As String, recipe As String, originalRecipe As String)
            Me.Id = id
            Me.Recipe = recipe
            _originalRecipe = originalRecipe
        End Sub
    End Class

#Region "Mold Id Map"
    ''' <summary>
    ''' Applies the sort criteria in order and returns the first non-zero result, ignoring case;
    ''' Descending negates it. For example, ids "ab" and "AB" compare as 0, so the recipe column
    ''' decides if it is among the criteria; otherwise 0 is returned.
    ''' </summary>
    Private Function _IdMapComparer(a As ITableItem, b As ITableItem, criteria As ColumnSort()) As Integer
        Dim left As IdMapItem = DirectCast(a, IdMapItem)
        Dim right As IdMapItem = DirectCast(b, IdMapItem)

        For Each sort In criteria
            If sort.Order = SortOrder.None Then
                Continue For
            End If
            Dim result As Integer = 0
            Select Case sort.Column
                Case 0
                    result = String.Compare(left.Id, right.Id, ignoreCase:=True)
                Case 1
                    result = String.Compare(left.Recipe, right.Recipe, ignoreCase:=True)
            End Select
            If result <> 0 Then
                Return If(sort.Order = SortOrder.Descending, -result, result)
            End If
        Next

        Return 0
    End Function

    Private Sub _AddNewItem(item As IdMapItem)
        stIdMap.AddItem(item)
    End Sub

    Private Sub _AddCurrentIdItem()
        stIdMap.AddItem(New IdMapItem(_currentId))
    End Sub

    ''' <summary>
    ''' Opens the on-screen keyboard with _IsIdNotMapped passed as a check on the entered id; it
    ''' returns the typed value on OK and Nothing on any other result.
    ''' </summary>
    Private Function _PromptForId(recipe As String) As String
        ' The current id is offered as the default only while no row uses it yet.
        Dim defaultId As String = If(_IsIdMapped(_currentId), String.Empty, _currentId)
        Dim result = RALBETO.Framework.Core.KeyBoardForm.ShowKeyBoard(defaultId, I18N_EnterMoldId, Nothing, Integer.MaxValue, False, False, Nothing, Nothing, True,
                                                                  AddressOf _IsIdNotMapped)
        Return If(result = DialogResult.OK, RALBETO.Framework.Core.KeyBoardForm.Value, Nothing)
    End Function

    ''' <summary>
    ''' Linear scan comparing ids with the = operator.
    ''' </summary>
    Private Function _IsIdMapped(id As String) As Boolean
        For Each mapItem As IdMapItem In stIdMap.Items
            If mapItem.Id = id Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Function _IsIdNotMapped(id As String) As Boolean
        Return Not _IsIdMapped(id)
    End Function

    ''' <summary>
    ''' Nothing and empty recipes never count as mapped, so dropping an empty recipe on the remove
    ''' button is refused.
    ''' </summary>
    Private Function _IsRecipeMapped(recipe As String) As Boolean
        If recipe Is Nothing OrElse recipe.Length = 0 Then
            Return False
        End If
        For Each mapItem As IdMapItem In stIdMap.Items
            If mapItem.Recipe = recipe Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Resolves the recipe from whichever source is in the drag: a table row, the default recipe
    ''' label, or an entry from the recipe file list. Returns Nothing for anything else, including a
    ''' current-id drag.
    ''' </summary>
    Private Function _GetDraggedRecipe(e As DragEventArgs) As String
        If RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of MapItemDragData)(e) Then
            Return RALBETO.Framework.Core.DragDropHelpers.GetData(Of MapItemDragData)(e).Item.Recipe
        ElseIf RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of DefaultRecipeDragData)(e) Then
            Return _defaultRecipe
        Else
            Dim recpData = RALBETO.Framework.Core.DragDropHelpers.GetData(Of RALBETO.Framework.Core.RecipeManagementFileList.DragData)(e)
            If recpData IsNot Nothing Then
                Return recpData.Name
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' An empty current id starts no drag. DoDragDrop blocks until the drag ends, so the custom
    ''' cursor is cleared only after the drop or the cancel.
    ''' </summary>
    Private Sub _currentIdDragManager_StartDrag(sender As Object, e As EventArgs) Handles _currentIdDragManager.StartDrag
        If _currentId.Length = 0 Then
            Return
        End If
        _dragAndDropCursor = New RALBETO.Framework.Core.CustomDragCursor(_currentId)
        ' Resets the flag for the new drag; only a later change to the current id sets it again.
        _cancelCurrentIdDrag = False
        lblCurrentIdValue.DoDragDrop(New CurrentIdDragData(), DragDropEffects.Copy)
        _dragAndDropCursor = Nothing
    End Sub

    Private Sub lblCurrentIdValue_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles lblCurrentIdValue.GiveFeedback
        _dragAndDropCursor.GiveFeedback(e, False)
    End Sub

    Private Sub lblCurrentIdValue_QueryContinueDrag(sender As Object, e As QueryContinueDragEventArgs) Handles lblCurrentIdValue.QueryContinueDrag
        If _cancelCurrentIdDrag Then
            e.Action = DragAction.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the current-id drag: no drag when the default is empty, and the cursor
    ''' exists only while DoDragDrop runs.
    ''' </summary>
    Private Sub _defaultRecipeDragManager_StartDrag(sender As Object, e As EventArgs) Handles _defaultRecipeDragManager.StartDrag
        If _defaultRecipe.Length > 0 Then
            _dragAndDropCursor = New RALBETO.Framework.Core.CustomDragCursor(_defaultRecipe)
            lblDefaultRecipeValue.DoDragDrop(New DefaultRecipeDragData(), DragDropEffects.Copy)
            _dragAndDropCursor = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The drop repeats the hover check because it is the only guard before the default is
    ''' replaced.
    ''' </summary>
    Private Sub lblDefaultRecipeValue_DragDrop(sender As Object, e As DragEventArgs) Handles lblDefaultRecipeValue.DragDrop
        If Not _CanDropOnDefaultRecipe(e) Then
            Return
        End If
        _defaultRecipe = _GetDraggedRecipe(e)
    End Sub

    Private Sub lblDefaultRecipeValue_DragEnter(sender As Object, e As DragEventArgs) Handles lblDefaultRecipeValue.DragOver, lblDefaultRecipeValue.DragEnter
        RALBETO.Framework.Core.DragDropHelpers.SetEffect(e, _CanDropOnDefaultRecipe(e), DragDropEffects.All)
    End Sub

    Private Sub lblDefaultRecipeValue_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles lblDefaultRecipeValue.GiveFeedback
        _dragAndDropCursor.GiveFeedback(e, False)
    End Sub

    ''' <summary>
    ''' Accepts only table rows and recipe file entries, so the current id and the default label
    ''' itself cannot be dropped here. A recipe equal to the present default is also refused, e.g.
    ''' default "R1" and dragged "R1" gives False.
    ''' </summary>
    Private Function _CanDropOnDefaultRecipe(e As DragEventArgs) As Boolean
        If Not RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of MapItemDragData)(e) AndAlso
            Not RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of RALBETO.Framework.Core.RecipeManagementFileList.DragData)(e) Then
            Return False
        End If
        Dim recp As String = _GetDraggedRecipe(e)
        Return _defaultRecipe <> recp
    End Function

    Private Sub stIdMap_DragDrop(sender As Object, e As DragEventArgs) Handles stIdMap.DragDrop
        If Not _CanDropOnMap(e) Then
            Return
        End If

        _DropOnMap(e)
    End Sub

    ''' <summary>
    ''' Shared by the table and the add button. The current id becomes a row at once; any other
    ''' source yields a recipe, and the row is added only if the user enters an id and confirms.
    ''' </summary>
    Private Sub _DropOnMap(e As DragEventArgs)
        If RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of CurrentIdDragData)(e) Then
            _AddCurrentIdItem()
        Else
            Dim recipe As String = _GetDraggedRecipe(e)
            Dim id As String = _PromptForId(recipe)
            If id IsNot Nothing Then
                _AddNewItem(New IdMapItem(id, recipe))
            End If
        End If
    End Sub

    Private Sub stIdMap_TableDragVaild(sender As Object, e As DragEventArgs) Handles stIdMap.TableDragValid
        RALBETO.Framework.Core.DragDropHelpers.SetEffect(e, _CanDropOnMap(e), DragDropEffects.All)
    End Sub

    Private Sub stIdMap_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles stIdMap.GiveFeedback
        _dragAndDropCursor.GiveFeedback(e, False)
    End Sub

    ''' <summary>
    ''' Every row accepts drops; the real check happens in ItemDragValid and ItemDragDrop.
    ''' </summary>
    Private Sub stIdMap_ItemAllowDrop(sender As Object, e As ItemAllowDropEventArgs) Handles stIdMap.ItemAllowDrop
        e.AllowDrop = True
    End Sub

    ''' <summary>
    ''' Dropping on a row replaces that row's recipe and repaints it, which later makes IsDirty
    ''' compare it with the loaded value.
    ''' </summary>
    Private Sub stIdMap_ItemDragDrop(sender As Object, e As ItemDragEventArgs) Handles stIdMap.ItemDragDrop
        Dim mapItem As IdMapItem = DirectCast(e.Item, IdMapItem)
        If Not _CanDropOnMapItem(mapItem, e.DragEventArgs) Then
            Return
        End If

        ' A current-id drag on a row adds a new row rather than changing the row it was dropped
        ' on.
        If RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of CurrentIdDragData)(e.DragEventArgs) Then
            _AddCurrentIdItem()
        Else
            mapItem.Recipe = _GetDraggedRecipe(e.DragEventArgs)
            stIdMap.RepaintItem(mapItem)
        End If
    End Sub

    Private Sub stIdMap_ItemDragValid(sender As Object, e As ItemDragEventArgs) Handles stIdMap.ItemDragValid
        RALBETO.Framework.Core.DragDropHelpers.SetEffect(e.DragEventArgs, _CanDropOnMapItem(DirectCast(e.Item, IdMapItem),
                                                                                        e.DragEventArgs), DragDropEffects.All)
    End Sub

    Private Sub stIdMap_ItemGiveFeedback(sender As Object, e As ItemGiveFeedbackEventArgs) Handles stIdMap.ItemGiveFeedback
        _dragAndDropCursor.GiveFeedback(e.GiveFeedbackEventArgs, False)
    End Sub

    ''' <summary>
    ''' Row drags carry the row itself and use its recipe as the cursor text.
    ''' </summary>
    Private Sub stIdMap_ItemStartDrag(sender As Object, e As ItemEventArgs) Handles stIdMap.ItemStartDrag
        Dim mapItem As IdMapItem = DirectCast(e.Item, IdMapItem)
        _dragAndDropCursor = New RALBETO.Framework.Core.CustomDragCursor(mapItem.Recipe)
        stIdMap.DoDragDrop(New MapItemDragData(mapItem), DragDropEffects.All)
        _dragAndDropCursor = Nothing
    End Sub

    ''' <summary>
    ''' The current id can be added only while no row has that id; any other drag is accepted once a
    ''' recipe can be resolved from it.
    ''' </summary>
    Private Function _CanDropOnMap(e As DragEventArgs) As Boolean
        If RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of CurrentIdDragData)(e) Then
            Return Not _IsIdMapped(_currentId)
        Else
            Return _GetDraggedRecipe(e) IsNot Nothing
        End If
    End Function

    ''' <summary>
    ''' A recipe drop on a row is refused when it would not change the row, e.g. row recipe "R1" and
    ''' dragged "R1" gives False.
    ''' </summary>
    Private Function _CanDropOnMapItem(item As IdMapItem, e As DragEventArgs) As Boolean
        If RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of CurrentIdDragData)(e) Then
            Return _CanDropOnMap(e)
        Else
            Dim recp As String = _GetDraggedRecipe(e)
            Return recp IsNot Nothing AndAlso item.Recipe <> recp
        End If
    End Function

    Private Sub btnAdd_DragDrop(sender As Object, e As DragEventArgs) Handles btnAdd.DragDrop
        If Not _CanDropOnAdd(e) Then
            Return
        End If
        _DropOnMap(e)
    End Sub

    Private Sub btnAdd_DragEnter(sender As Object, e As DragEventArgs) Handles btnAdd.DragEnter, btnAdd.DragOver
        RALBETO.Framework.Core.DragDropHelpers.SetEffect(e, _CanDropOnAdd(e), DragDropEffects.All)
    End Sub

    ''' <summary>
    ''' Unlike the default label, the add button also accepts the default recipe, which then goes
    ''' through the id prompt in _DropOnMap.
    ''' </summary>
    Private Function _CanDropOnAdd(e As DragEventArgs) As Boolean
        If RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of CurrentIdDragData)(e) Then
            Return Not _IsIdMapped(_currentId)
        End If
        Return RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of MapItemDragData)(e) OrElse
               RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of RALBETO.Framework.Core.RecipeManagementFileList.DragData)(e) OrElse
               RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of DefaultRecipeDragData)(e)
    End Function

    ''' <summary>
    ''' What is removed depends on the source. The default recipe drag clears the default. A row
    ''' drag removes that row. A current-id drag removes the first row with that id. A recipe from
    ''' the file list removes every row using that recipe.
    ''' </summary>
    Private Sub btnRemove_DragDrop(sender As Object, e As DragEventArgs) Handles btnRemove.DragDrop
        If Not _CanDropOnRemove(e) Then
            Return
        End If
        If RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of DefaultRecipeDragData)(e) Then
            _defaultRecipe = String.Empty
        Else
            Dim itemList As New List(Of ITableItem)
            If RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of MapItemDragData)(e) Then
                itemList.Add(RALBETO.Framework.Core.DragDropHelpers.GetData(Of MapItemDragData)(e).Item)
            ElseIf RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of CurrentIdDragData)(e) Then
                For Each mapItem As IdMapItem In stIdMap.Items
                    If mapItem.Id = _currentId Then
                        itemList.Add(mapItem)
                        Exit For
                    End If
                Next
            Else
                Dim recpData = RALBETO.Framework.Core.DragDropHelpers.GetData(Of RALBETO.Framework.Core.RecipeManagementFileList.DragData)(e)
                ' Every match is collected, so one recipe mapped to several ids removes all of
                ' those rows at once.
                For Each mapItem As IdMapItem In stIdMap.Items
                    If mapItem.Recipe = recpData.Name Then
                        itemList.Add(mapItem)
                    End If
                Next
            End If

            stIdMap.RemoveItems(itemList)
            ' Commit needs this flag because the remaining rows may all be clean.
            _haveRemoval = True
        End If
    End Sub

    Private Sub btnRemove_DragEnter(sender As Object, e As DragEventArgs) Handles btnRemove.DragEnter, btnRemove.DragOver
        RALBETO.Framework.Core.DragDropHelpers.SetEffect(e, _CanDropOnRemove(e), DragDropEffects.All)
    End Sub

    ''' <summary>
    ''' Rows and the default recipe can always be dropped for removal; the current id only if it is
    ''' mapped; a recipe only if some row uses it.
    ''' </summary>
    Private Function _CanDropOnRemove(e As DragEventArgs) As Boolean
        If RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of CurrentIdDragData)(e) Then
            Return _IsIdMapped(_currentId)
        ElseIf RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of MapItemDragData)(e) OrElse
            RALBETO.Framework.Core.DragDropHelpers.IsDataPresent(Of DefaultRecipeDragData)(e) Then
            Return True
        Else
            Return _IsRecipeMapped(_GetDraggedRecipe(e))
        End If
    End Function

#End Region

End Class
