' A user control that lets the operator select zones, either on a mold map or in a list of
' per-zone rows, pick a type option, and raise Apply with the selected zone indices and the chosen
' option. Selection is mirrored between the ucMoldMap nozzles and the ucZonePinType rows in
' FlowLayoutPanel1, matched by index. Loading runs again whenever IsWizard or IsPinType is set.
' Each run refreshes captions, rebuilds the rows and binds the map to gActiveSetup. After Apply,
' the select-all button is clicked in code to clear the selection.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class ucSetZoneTypeAssignmentsHelper

#Region "Type Stuff"

    ''' <summary>
    ''' Raised only from btnApply_Click; handlers receive the chosen zone indices and option.
    ''' </summary>
    Public Event Apply(ByVal E As Object, ByVal Args As MyEventArgs)

    ''' <summary>
    ''' btnApply_Click produces Straight, Tapered or Thermal in pin mode and Injection1 or
    ''' Injection2 otherwise; it never produces DF.
    ''' </summary>
    Public Enum Selection
        Straight
        Tapered
        DF
        Thermal
        Injection1
        Injection2
    End Enum

    Public Class MyEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Zero-based zone indices, from 0 to giNumMotorsMinusOne, whose map nozzle was selected.
        ''' </summary>
        Public Items As List(Of Integer)
        Public selection As Selection

        Public Sub New(ByVal ItemsV As List(Of Integer), ByVal selectionV As Selection)
            Items = ItemsV
            selection = selectionV
        End Sub

    End Class

#End Region

#Region " obroRa Workspace "
    Private _TabletView As Boolean = True
    Private _IsPinType As Boolean = True
    Private _IsWizard As Boolean = False
    Private _LanguageHooked As Boolean = False
    ''' <summary>
    ''' When False, a map click selects only the clicked nozzle and clears every other one.
    ''' </summary>
    Public Property MultipleSelection As Boolean = True

    ''' <summary>
    ''' The setter reruns the load routine, so the exit button's visibility changes at once and the
    ''' zone rows are rebuilt.
    ''' </summary>
    Public Property IsWizard() As Boolean
        Get
            Return _IsWizard
        End Get
        Set(value As Boolean)
            _IsWizard = value
            ucSetPinType_Load(Me, EventArgs.Empty)
        End Set
    End Property
    ''' <summary>
    ''' The setter reruns the load routine, so captions and the rows switch between pin and
    ''' injection modes.
    ''' </summary>
    Public Property IsPinType() As Boolean
        Get
            Return _IsPinType
        End Get
        Set(value As Boolean)
            _IsPinType = value
            ucSetPinType_Load(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Also runs on LanguageChanged and after the view toggle, which is why it applies _TabletView
    ''' as well as captions. The toggle button's caption names the view it switches to.
    ''' </summary>
    Private Sub UpdateLanguage()
        btnApply.Text = LanguageI18N.I18N_Apply
        btnExit.Text = LanguageI18N.I18N_Exit
        btnSelectAllPins.Text = LanguageI18N.I18N_SelectAllPins

        If _IsPinType Then
            opt1.Text = LanguageI18N.I18N_StraightPin
            opt2.Text = LanguageI18N.I18N_TaperedPin
            opThermal.Text = LanguageI18N.I18N_ThermalPin
            opThermal.Visible = UseThermal
        Else
            opt1.Text = LanguageI18N.I18N_Injection & " 1"
            opt2.Text = LanguageI18N.I18N_Injection & " 2"
            opThermal.Visible = False
        End If

        pnlTableView.Visible = _TabletView
        If _TabletView Then
            btnViewMap_Table.Text = LanguageI18N.I18N_ViewMap
        Else
            btnViewMap_Table.Text = LanguageI18N.I18N_ViewTable
        End If

        TouchPinsLabel.Text = LanguageI18N.I18N_lblSelectPin
        SelectDefect.Text = LanguageI18N.I18N_lblSelectType
        ApplyEnabled.Text = LanguageI18N.I18N_lblApplyMsg
    End Sub

    Private Sub ucSetPinType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' Load can run several times through the property setters; the flag keeps
            ' LanguageChanged from getting duplicate handlers.
            If Not _LanguageHooked Then
                AddHandler Language.LanguageChanged, AddressOf UpdateLanguage
                _LanguageHooked = True
            End If
            UpdateLanguage()

            ' Nozzles are cast to EditorNozzle throughout this control, so the map must create
            ' that type.
            ucMoldMap.NozzleType = GetType(EditorNozzle)
            LoadController()

            _SetupChanged(Me, EventArgs.Empty)

            btnExit.Visible = Not _IsWizard
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Old rows are copied to an array before clearing, so they are disposed outside the live
    ''' collection. One row is created per zone, 0 to giNumMotorsMinusOne, so a row's position
    ''' equals its zone ID. The map click handler depends on that through Controls.Item(.ID).
    ''' </summary>
    Private Sub LoadController()
        RemoveHandeler()
        Dim oldRows(FlowLayoutPanel1.Controls.Count - 1) As Control
        FlowLayoutPanel1.Controls.CopyTo(oldRows, 0)
        FlowLayoutPanel1.Controls.Clear()
        For Each oldRow As Control In oldRows
            oldRow.Dispose()
        Next
        For i As Integer = 0 To giNumMotorsMinusOne
            Dim zonePinType As New ucZonePinType(i)
            zonePinType.IsPinType = IsPinType
            AddHandler zonePinType.NozzleClicked, AddressOf ucZonePinType_NozzleClicked
            FlowLayoutPanel1.Controls.Add(zonePinType)
        Next
    End Sub

    ''' <summary>
    ''' Marshals to the UI thread with BeginInvoke when it is called from another thread.
    ''' </summary>
    Private Sub _SetupChanged(ByVal sender As Object, ByVal e As EventArgs)
        If InvokeRequired Then
            BeginInvoke(Sub() _SetupChanged(sender, e))
        Else
            ucMoldMap.Source = gActiveSetup
        End If
    End Sub

    ''' <summary>
    ''' When the control is placed into a parent, hidden nozzles become unclickable and Apply starts
    ''' disabled. This is skipped on removal (no parent) and in the designer.
    ''' </summary>
    Private Sub ucSetPinType_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If Me.Parent Is Nothing Then
            Exit Sub
        End If
        Try
            If Not Me.DesignMode Then
                For Each Nozzle As EditorNozzle In ucMoldMap.Nozzles
                    If Nozzle.Shape = EditorNozzle.NozzleShape.Hidden Then
                        Nozzle.Enabled = False
                    End If
                Next
                btnApply.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The zone list is read from the map nozzles only, not from the rows. For example, with
    ''' nozzles 0 and 2 selected and opt2 checked in pin mode, Items is {0, 2} and the option is
    ''' Tapered.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim PinList As New List(Of Integer)
        Dim i As Integer
        For i = 0 To giNumMotorsMinusOne
            If CType(ucMoldMap.Nozzles(i), EditorNozzle).Selected = True Then
                PinList.Add(i)
            End If
        Next

        ' If no option is checked, S keeps its default of 0, which is Straight.
        Dim S As Selection
        If _IsPinType Then
            If opt1.Checked Then
                S = Selection.Straight
            End If

            If opt2.Checked Then
                S = Selection.Tapered
            End If

            If opThermal.Checked Then
                S = Selection.Thermal
            End If
        Else 'Injection
            If opt1.Checked Then
                S = Selection.Injection1
            End If

            If opt2.Checked Then
                S = Selection.Injection2
            End If
        End If

        RaiseEvent Apply(Me, New MyEventArgs(PinList, S))

        ' Apply is enabled only after checkIfSelected has set Tag to True, so this click takes the
        ' clearing branch and deselects everything.
        btnSelectAllPins.PerformClick()
        For Each pin As ucZonePinType In FlowLayoutPanel1.Controls
            pin.UpdateUI()
        Next

    End Sub

    ''' <summary>
    ''' The toggled nozzle's state is copied to the row at the same index, then Apply is enabled
    ''' only if something is still selected.
    ''' </summary>
    Private Sub ucMoldMap_NozzleClicked(ByVal sender As Object, ByVal e As RALBETO.Framework.Core.UI.MoldMap.NozzleClickedEventArgs) Handles ucMoldMap.NozzleClicked
        If MultipleSelection Then
            With DirectCast(e.Nozzle, EditorNozzle)
                .Selected = Not .Selected
                DirectCast(FlowLayoutPanel1.Controls.Item(.ID), ucZonePinType).Selected = .Selected
            End With
        Else
            For Each N As EditorNozzle In Me.ucMoldMap.Nozzles
                N.Selected = (N Is e.Nozzle)
                DirectCast(FlowLayoutPanel1.Controls.Item(N.ID), ucZonePinType).Selected = N.Selected
            Next N
        End If

        btnApply.Enabled = checkIfSelected()
    End Sub

    ''' <summary>
    ''' Only the map nozzle is toggled here; this method does not set the row's Selected.
    ''' </summary>
    Private Sub ucZonePinType_NozzleClicked(ZoneID As Integer)
        Dim nozz As EditorNozzle = CType(Me.ucMoldMap.Nozzles(ZoneID), EditorNozzle)
        nozz.Selected = Not nozz.Selected
        btnApply.Enabled = checkIfSelected()
    End Sub

    Private Sub btnSelectAllPins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllPins.Click
        ' Tag works as a toggle. A Tag of Nothing converts to False, so the first click selects.
        If Not CBool(btnSelectAllPins.Tag) Then
            For Each n As EditorNozzle In ucMoldMap.Nozzles
                ' When selecting, hidden nozzles are skipped but every row is selected; when
                ' clearing, every nozzle is cleared.
                If Not n.Shape = EditorNozzle.NozzleShape.Hidden Then
                    n.Selected = True
                End If
            Next n

            For Each p As ucZonePinType In FlowLayoutPanel1.Controls
                p.Selected = True
            Next

            btnSelectAllPins.Tag = True
            btnSelectAllPins.Text = LanguageI18N.I18N_ClearSelectedPins
        Else
            For Each n As EditorNozzle In ucMoldMap.Nozzles
                n.Selected = False
            Next n

            For Each p As ucZonePinType In FlowLayoutPanel1.Controls
                p.Selected = False
            Next

            btnSelectAllPins.Tag = False
            btnSelectAllPins.Text = LanguageI18N.I18N_SelectAllPins
        End If

        btnApply.Enabled = checkIfSelected()
    End Sub

    ''' <summary>
    ''' Returns True if any non-hidden nozzle or any row is selected. It also keeps the select-all
    ''' button's Tag and caption in step, so that button's next click clears a selection that
    ''' already exists.
    ''' </summary>
    Private Function checkIfSelected() As Boolean
        Dim selected As Boolean = False
        For Each n As EditorNozzle In ucMoldMap.Nozzles
            If n.Selected Then
                If Not n.Shape = EditorNozzle.NozzleShape.Hidden Then
                    selected = True
                    Exit For
                End If
            End If
        Next n

        For Each p As ucZonePinType In FlowLayoutPanel1.Controls
            If p.Selected Then
                selected = True
                Exit For
            End If
        Next

        If selected Then
            btnSelectAllPins.Tag = True
            btnSelectAllPins.Text = LanguageI18N.I18N_ClearSelectedPins
        Else
            btnSelectAllPins.Tag = False
            btnSelectAllPins.Text = LanguageI18N.I18N_SelectAllPins
        End If

        If selected = True Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Pending user values are discarded before the popup closes with Cancel.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        CommittableVarBase.ResetPendingUserValues()
        BaseWorkspaceForm.ClosePopup(DialogResult.Cancel)
    End Sub

    Private Sub btnViewMap_Table_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewMap_Table.Click
        ' Only the flag changes here; UpdateLanguage applies the panel visibility and the new
        ' button caption.
        _TabletView = Not (_TabletView)
        UpdateLanguage()
    End Sub

    ''' <summary>
    ''' Runs before the old rows are disposed, so those rows no longer hold a reference to this
    ''' control's handler.
    ''' </summary>
    Private Sub RemoveHandeler()
        For Each p As ucZonePinType In FlowLayoutPanel1.Controls
            RemoveHandler p.NozzleClicked, AddressOf ucZonePinType_NozzleClicked
        Next
    End Sub

#End Region

End Class
