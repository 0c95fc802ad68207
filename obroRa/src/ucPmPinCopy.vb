Imports System.ComponentModel
Imports RALBETO.Framework.Core.UI
Imports obroRa.Networking.Monitor.Localization
Imports RALBETO.Framework.Core
Public Class ucPmPinCopy
    Implements BaseWorkspaceForm.IAmSpecial

    Private Sub ucMoldMapSelector_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' don't run on the designer
        If Not DesignMode Then

            ' initialize the mold map
            MoldMap1.NozzleType = GetType(SelectorNozzle)
            MoldMap1.Source = gActiveSetup
            ' select the source
            If _sourcePin <> -1 Then
                ' Nozzles is indexed by the source pin value. The cast relies on NozzleType having
                ' been set to SelectorNozzle above.
                Dim n = DirectCast(MoldMap1.Nozzles(_sourcePin), SelectorNozzle)
                n.Source = True
            End If

            ' initialize UI stuff
            InitializeUI()

            ' finally update UI
            UpdateUI()
        End If

        ' Should take up all space available
        Dock = DockStyle.Fill
    End Sub

    Private Sub InitializeUI()

        ' initialize the selector buttons
        SelectAllPinsButton.Text = LanguageI18N.I18N_SelectAllPins
        SelectAllPinsButton.Visible = _allowMultipleSelection

        ' initialize the step descriptions
        Step1DescriptionLabel.Text = LanguageI18N.I18N_MoldSelectorCopyStep1
        Step2DescriptionLabel.Text = LanguageI18N.I18N_MoldSelectorCopyStep2
        Step3DescriptionLabel.Text = LanguageI18N.I18N_MoldSelectorCopyStep3

        ' initialize monitor checkboxes
        AllMonitorsCheckBox.Text = LanguageI18N.I18N_allMonitors
        CurrentMonitorCheckbox.Text = LanguageI18N.I18N_currentMonitor

        ' initialize action buttons
        ApplyButton.Text = LanguageI18N.I18N_Apply
        CancelButton.Text = LanguageI18N.I18N_Cancel

        For Each n As SelectorNozzle In MoldMap1.Nozzles
            ' The enabled state comes from the controller's user value. Select all only touches
            ' enabled pins.
            n.Enabled = Globals.Controller._enabled(n.ID).UserValue
            n.UpdateShape()
        Next
    End Sub
    Private Sub UpdateUI(Optional skipOptions As Boolean = False)

        ' see how many are selected
        Dim selectedCount As Integer = 0
        For Each n As SelectorNozzle In MoldMap1.Nozzles
            ' A selected source pin is skipped, so Apply stays disabled until at least one pin
            ' other than the source is picked.
            If n.Selected And n.ID = _sourcePin Then
                Continue For
            End If
            If n.Selected Then
                selectedCount += 1
            End If
        Next

        ' enable apply button if we have at least one selected
        ApplyButton.Enabled = (selectedCount > 0)


        ' update selector buttons if we allow multiple selection
        If _allowMultipleSelection Then

            ' update selector buttons
            If selectedCount = 0 Then
                ' if nothing selected, show the select all
                SelectAllPinsButton.Text = LanguageI18N.I18N_SelectAllPins

            Else
                ' don't include source in the count, the way we handle it the user
                ' doesn't think of it as selected.
                If _sourcePin <> -1 Then
                    ' The source pin is added back here so the count can be compared with every
                    ' nozzle on the map. For example, with 10 nozzles and 9 others selected, 9 + 1
                    ' = 10 switches the caption to deselect all.
                    selectedCount += 1
                End If

                ' if full, show deselect all
                If selectedCount = MoldMap1.Nozzles.Count Then
                    SelectAllPinsButton.Text = LanguageI18N.I18N_DeselectAllPins
                End If
            End If
        End If

    End Sub
    Public ReadOnly Property CurrentMonitor As Boolean
        Get
            Return CurrentMonitorCheckbox.Checked
        End Get
    End Property
    Public Function WantFill() As Boolean Implements BaseWorkspaceForm.IAmSpecial.WantFill
        Return True ' we want to fill area to the right of the PM stack
    End Function

    Private _allowMultipleSelection As Boolean = False
    <DefaultValue(False)>
    Public Property AllowMultipleSelection As Boolean
        Set(value As Boolean)
            _allowMultipleSelection = value

            ' we might need to show one more button
            SelectAllPinsButton.Visible = value
        End Set

        Get
            Return _allowMultipleSelection
        End Get
    End Property

    ''' <summary>
    ''' -1 means there is no source pin, so none is marked on the map and none is excluded from the
    ''' selection.
    ''' </summary>
    Private _sourcePin As Integer = -1
    Public Property SourcePin As Integer
        Set(value As Integer)
            _sourcePin = value
        End Set

        Get
            Return _sourcePin
        End Get
    End Property

    Private _DefaultPID As Boolean = True
    Public Property DefaultPID As Boolean
        Set(value As Boolean)
            _DefaultPID = value
            ' Setting this re-runs InitializeUI, which re-reads every nozzle's enabled state and
            ' redraws it.
            InitializeUI()
        End Set

        Get
            Return _DefaultPID
        End Get
    End Property

    Public Sub New()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' First selected pin
    ''' </summary>
    Public ReadOnly Property SelectedPin As Integer
        Get
            ' Unlike SelectedPins, this does not skip the source pin. It returns -1 when nothing
            ' is selected.
            For Each pin As SelectorNozzle In MoldMap1.Nozzles
                If pin.Selected Then
                    Return pin.ID
                End If
            Next
            Return -1
        End Get
    End Property

    ''' <summary>
    ''' Array of all selected pins
    ''' </summary>
    Public ReadOnly Property SelectedPins As Integer()
        Get
            Dim l As New List(Of Integer)

            For Each pin As SelectorNozzle In MoldMap1.Nozzles
                ' The source pin is never returned, even when it is selected.
                If pin.Selected And pin.ID <> _sourcePin Then
                    l.Add(pin.ID)
                End If
            Next

            Return l.ToArray
        End Get
    End Property


    Private Sub SelectAllPinsButton_Click(sender As Object, e As EventArgs) Handles SelectAllPinsButton.Click
        ' The button caption doubles as the toggle state, so select or deselect is chosen by
        ' comparing it with the localized select-all text.
        Dim newValue As Boolean = SelectAllPinsButton.Text = LanguageI18N.I18N_SelectAllPins

        ' select or deselect all enabled pins
        For Each nozzle As SelectorNozzle In (From n In MoldMap1.Nozzles Where n.Enabled)
            nozzle.Selected = newValue
        Next
        If newValue Then
            ' show deselect all
            SelectAllPinsButton.Text = LanguageI18N.I18N_DeselectAllPins
        Else
            SelectAllPinsButton.Text = LanguageI18N.I18N_SelectAllPins
        End If
        UpdateUI(True)
    End Sub
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        BaseWorkspaceForm.ClosePopup(DialogResult.Cancel)
    End Sub
    Private Sub ApplyButton_Click(sender As Object, e As EventArgs) Handles ApplyButton.Click
        BaseWorkspaceForm.ClosePopup(DialogResult.OK)
    End Sub
    Private Sub MoldMap1_NozzleClicked(sender As Object, e As MoldMap.NozzleClickedEventArgs) Handles MoldMap1.NozzleClicked
        Dim n = DirectCast(e.Nozzle, SelectorNozzle)
        If AllowMultipleSelection Then
            n.Selected = Not n.Selected
        Else
            With n
                .Selected = True
                For Each c As Control In MoldMap1.Controls
                    ' Single selection mode clears every other SelectorNozzle on the map. Other
                    ' child controls are left alone.
                    If c IsNot n And TypeOf (c) Is SelectorNozzle Then
                        DirectCast(c, SelectorNozzle).Selected = False
                    End If
                Next
            End With
        End If
        UpdateUI(True)
    End Sub

    Private Sub ClearSelectedSettingsButton_Click(sender As Object, e As EventArgs)
    End Sub


End Class
