''' <summary>
''' A popup for choosing one or several nozzles ("pins") on a mold map. OnLoad binds the map to
''' gActiveSetup with SelectorNozzle nozzles and marks the source pin, then builds and refreshes the
''' buttons, so SourcePin and AllowMultipleSelection must be set before the control loads. Every
''' nozzle click or select-all changes Selected flags and then calls UpdateUI. UpdateUI reloads each
''' nozzle's enabled state, enables OK once something is selected and keeps the select-all caption
''' in step. OK and Cancel close the popup with a DialogResult; the caller then reads SelectedPin or
''' SelectedPins.
''' </summary>
Public Class ucPinSelector
    Implements RALBETO.Framework.Core.UI.BaseWorkspaceForm.IAmSpecial

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stored only; nothing in this class reads it.
    ''' </summary>
    Private _autoClose As Boolean = False
    Public Property AutoClose() As Boolean
        Get
            Return _autoClose
        End Get
        Set(value As Boolean)
            _autoClose = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Me.lblTitle.Text
        End Get
        Set(value As String)
            Me.lblTitle.Text = value
        End Set
    End Property

    Private _allowMultipleSelection As Boolean = False
    <System.ComponentModel.DefaultValue(False)>
    Public Property AllowMultipleSelection() As Boolean
        Get
            Return Me._allowMultipleSelection
        End Get
        Set(value As Boolean)
            Me._allowMultipleSelection = value
            ' InitializeUI applies the same visibility again at load.
            Me.btnSelectAll.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' -1 means no source pin. A set value is marked on the map at load and left out of
    ''' SelectedPins.
    ''' </summary>
    Private _sourcePin As Integer = -1
    Public Property SourcePin() As Integer
        Get
            Return Me._sourcePin
        End Get
        Set(value As Integer)
            Me._sourcePin = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the first selected ID in map order, or -1 when none is selected. Unlike
    ''' SelectedPins, this does not leave out the source pin.
    ''' </summary>
    Public ReadOnly Property SelectedPin() As Integer
        Get
            'Cycle through the Nozzles
            For Each n As SelectorNozzle In ucMoldMap.Nozzles
                If n.Selected Then
                    Return n.ID
                End If
            Next
            Return -1
        End Get
    End Property

    Public ReadOnly Property SelectedPins() As Integer()
        Get
            Dim SelectedNozzles As New List(Of Integer)
            'Cycle through the Nozzles
            For Each n As SelectorNozzle In ucMoldMap.Nozzles
                ' For example, selected IDs 0, 1 and 2 with source pin 1 give {0, 2}.
                If n.Selected And n.ID <> _sourcePin Then
                    SelectedNozzles.Add(n.ID)
                End If
            Next
            Return SelectedNozzles.ToArray
        End Get
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If Not Me.DesignMode Then
            Me.ucMoldMap.NozzleType = GetType(SelectorNozzle)
            Me.ucMoldMap.Source = gActiveSetup

            ' The map's nozzle collection is indexed by the pin number. This runs after NozzleType
            ' and Source are assigned.
            If Not Me._sourcePin = -1 Then
                DirectCast(Me.ucMoldMap.Nozzles(Me._sourcePin), SelectorNozzle).Source = True
            End If

            InitializeUI()
            UpdateUI()
        End If
    End Sub

    Private Sub InitializeUI()
        Me.btnSelectAll.Text = I18N_SelectAll
        Me.btnSelectAll.Visible = Me._allowMultipleSelection
    End Sub

    Private Sub UpdateUI()
        'Enable Disable
        For Each n As SelectorNozzle In Me.ucMoldMap.Nozzles
            ' Enabled state is read again on every refresh, then UpdateShape redraws the nozzle.
            n.Enabled = Controller._enabled(n.ID).UserValue
            n.UpdateShape()
        Next
        Dim SelectedNozzles As Integer = 0
        For Each n As SelectorNozzle In ucMoldMap.Nozzles
            If n.Selected Then
                SelectedNozzles += 1
            End If
        Next
        ' OK needs at least one selection.
        Me.btnOK.Enabled = SelectedNozzles > 0
        If Me._allowMultipleSelection Then
            If SelectedNozzles = 0 Then
                Me.btnSelectAll.Text = I18N_SelectAll
            Else
                ' The source pin is counted toward a full map. For example, with 4 nozzles, a
                ' source pin and 3 others selected, 3 + 1 = 4 gives the unselect caption. A
                ' partial selection leaves the caption as it was.
                If Me._sourcePin <> -1 Then SelectedNozzles += 1
                If SelectedNozzles = Me.ucMoldMap.Nozzles.Count Then
                    Me.btnSelectAll.Text = I18N_UnselectAll
                End If
            End If
        End If
    End Sub

    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        ' The caption doubles as the toggle state: if it reads select-all, this click selects;
        ' otherwise it clears every nozzle.
        Dim select_state As Boolean = Me.btnSelectAll.Text = I18N_SelectAll
        ' A disabled nozzle cannot be clicked, so select-all leaves it out too.
        For Each n As SelectorNozzle In ucMoldMap.Nozzles
            n.Selected = select_state AndAlso n.Enabled
        Next
        ' UpdateUI may still change this caption. For example, if no nozzle is enabled, nothing
        ' gets selected and the caption returns to select-all.
        If select_state Then Me.btnSelectAll.Text = I18N_UnselectAll Else Me.btnSelectAll.Text = I18N_SelectAll
        UpdateUI()
    End Sub

    Private Sub ucMoldMap_NozzleClicked(sender As Object, e As RALBETO.Framework.Core.UI.MoldMap.NozzleClickedEventArgs) Handles ucMoldMap.NozzleClicked
        Dim sn As SelectorNozzle = e.Nozzle
        If AllowMultipleSelection Then
            ' In multiple mode, each click toggles only the clicked nozzle.
            sn.Selected = Not sn.Selected
        Else
            ' In single mode, the clicked nozzle becomes the only one selected, and clicking it
            ' again keeps it selected. The loop goes through the map's child controls and skips
            ' any that are not SelectorNozzle.
            sn.Selected = True
            For Each n As Control In Me.ucMoldMap.Controls
                If n IsNot sn And TypeOf n Is SelectorNozzle Then
                    DirectCast(n, SelectorNozzle).Selected = False
                End If
            Next
        End If
        UpdateUI()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The popup closes through the shared ClosePopup; the selection properties stay readable
        ' afterward.
        RALBETO.Framework.Core.UI.BaseWorkspaceForm.ClosePopup(DialogResult.OK)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RALBETO.Framework.Core.UI.BaseWorkspaceForm.ClosePopup(DialogResult.Cancel)
    End Sub

    ''' <summary>
    ''' Always True for this popup.
    ''' </summary>
    Public Function WantFill() As Boolean Implements RALBETO.Framework.Core.UI.BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function

End Class
