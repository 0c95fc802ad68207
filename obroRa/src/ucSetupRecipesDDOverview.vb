' Builds the overview tile for one motor zone: a title label, a data plot, a row of sequence-step
' controls and, when a default PID is present, a sensitivity icon. Instances come only from
' Create, which sets the motor number and the initial selection; Populate then fills the tile
' once. Each edit to a step item is pushed to pending parameter values and the whole zone is
' validated. The edit is then either committed or rolled back to a per-item snapshot of the last
' accepted text.
Imports RALBETO.Framework.Core.UI

Public Class ucSetupRecipesDDOverview

    ' Events
    Public Event Selected As EventHandler

    ' Properties
    Public Property IsSelected As Boolean
        Get
            Return _isSelected
        End Get
        Set(value As Boolean)
            ' Only a real change recolors the title and raises Selected. Setting True twice raises
            ' the event once, and deselecting never raises it.
            If _isSelected <> value Then
                _isSelected = value
                SetZoneColorScheme()

                If value Then
                    RaiseEvent Selected(Me, New EventArgs)
                End If
            End If
        End Set
    End Property
    Public Property MotorNumber As Integer

    ' Control
    Public Property Populated As Boolean 'Can call populate only once
        Get
            Return _populated
        End Get
        Private Set(value As Boolean)
            _populated = value
        End Set
    End Property

    Public Shared Function Create(ByVal iMotor As Integer) As ucSetupRecipesDDOverview
        Dim c As New ucSetupRecipesDDOverview
        c.MotorNumber = iMotor
        ' The tile starts selected when its motor matches the editor's current zone; Selected
        ' fires here before any caller can attach a handler.
        c.IsSelected = (iMotor = ucSetupRecipesDDEditor.CurrentZone)
        Return c
    End Function
    ''' <summary>
    ''' The constructor is private so that instances are made only through Create.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
        If Not Me.DesignMode Then
            Me.lblZoneDescription.Text = String.Empty
        End If
    End Sub

    'Control Tracking
    Private _defaultPID As SensitivityData
    Public Function Populate() As Boolean
        If Populated Then 'One Shot only
            Return False
        End If

        'Begin Populate
        Populated = True
        ' Populated is set before any work, so a second call returns False even if this call fails
        ' partway.
        Me.lblZoneDescription.Text = gZoneLabel(MotorNumber, False, -1)

        Me.SetZoneColorScheme()

        'Initialize plot
        CwPlot = New cwDataPlotDisplay(MotorNumber)
        CwPlot.Dock = DockStyle.Fill
        CwPlot.ShowCycleCounts = True

        Me.pnlPlot.Controls.Add(CwPlot)

        AddSequenceSteps()

        Return True
    End Function

    Private Sub SetZoneColorScheme()
        If IsSelected Then
            Me.lblZoneDescription.ForeColor = Color.White
            Me.lblZoneDescription.BackColor = UiStyles.ButtonSelectedColor
        Else
            Me.lblZoneDescription.ForeColor = Color.Black
            Me.lblZoneDescription.BackColor = Color.White
        End If
    End Sub

    Private Sub AddSequenceSteps()
        Dim iNumSteps As Integer = Controller._ss_num_steps(MotorNumber).PendingUserValue
        Me.flpSequenceSteps.SuspendLayout()
        Dim ss = ucSetupRecipesDDSequenceStep.CreateSequenceSteps(Of ucSetupRecipesDDSequenceStep)(MotorNumber, _defaultPID)

        ' Each item's current values are recorded so that a rejected edit in OnValueChanged can
        ' restore the displayed text.
        For Each seqStep As ucSetupRecipesDDSequenceStep In ss
            For Each item In seqStep.Items
                _originalValues.Add(item, item.Values)
            Next
        Next

        If _defaultPID IsNot Nothing Then
            Dim sensitivityItem As SSE.Item
            ' These are identity comparisons against the three shared presets, so any other PID
            ' object counts as custom sensitivity.
            If _defaultPID Is SensitivityData.Low Then

                sensitivityItem = SSE.Item.LowSensitivity
            ElseIf _defaultPID Is SensitivityData.Medium Then
                sensitivityItem = SSE.Item.MediumSensitivity
            ElseIf _defaultPID Is SensitivityData.High Then
                sensitivityItem = SSE.Item.HighSensitivity
            Else
                sensitivityItem = SSE.Item.CustomSensitivity
            End If

            Me.flpPID.Controls.Add(New SequenceStepIcon(sensitivityItem))
            ' The icon is the only control added to flpPID, so index 0 is that icon. With a preset
            ' sensitivity the PID editor opens read-only; only custom sensitivity can be edited.
            AddHandler Me.flpPID.Controls.Item(0).Click, Sub(s, ec) Me._sequencePidPopup(sensitivityItem <> SSE.Item.CustomSensitivity)
            Me.flpPID.Visible = True
        End If

        For Each seqStep In ss
            AddHandler seqStep.Click, AddressOf zone_Click
            For Each item In seqStep.Items
                AddHandler item.ValueChanged, AddressOf OnValueChanged
            Next
        Next

        Me.flpSequenceSteps.Controls.AddRange(ss)

        Me.flpSequenceSteps.ResumeLayout()

        ' The steps stay editable only when validation of the zone returns Nothing, meaning no
        ' errors.
        Me.flpSequenceSteps.Enabled = Controller.ValidateSequenceSteps(MotorNumber) Is Nothing
    End Sub

    Private _originalValues As New Dictionary(Of SequenceStepItem, String())

    Private Sub OnValueChanged(sender As Object, e As EventArgs)
        Dim item = DirectCast(sender, SequenceStepItem)

        ' Custom-sensitivity items skip this copy. Every other item pushes each displayed value
        ' into the parameter at the same index as a pending user value.
        If item.Icon.Item <> SSE.Item.CustomSensitivity Then
            For n As Integer = 0 To item.Values.Count() - 1
                item.Parameters(n).SetUserValue(item.Values(n))
            Next
        End If

        Dim errs = Controller.ValidateSequenceSteps(MotorNumber)

        ' On failure, every error, grouped by item and then by error class, goes to the status
        ' bar. All pending values are then discarded and the fields are rewritten.
        If errs IsNot Nothing Then
            For Each itemErrs In errs
                For Each errClass In itemErrs.Value
                    For Each err As MotorParameters.SSErrorWithParameters In errClass.Value
                        ucStatusBar.PostMessage(Controller.EncodeError(itemErrs.Key, errClass.Key, err, -1))
                    Next
                Next
            Next
            ' Reset pending changes
            CommittableVarBase.ResetPendingUserValues()

            ' Reset the UI values and errors so that invalid values don't show up
            For n As Integer = 0 To item.Values.Count() - 1
                ' Fields are rewritten from the snapshot taken in AddSequenceSteps and refreshed
                ' after each successful commit.
                item.InputFields(n).Text = _originalValues(item)(n)
            Next
        Else
            CommittableVarBase.Commit()
            ' A cloned copy keeps the snapshot apart from later changes to the item's Values
            ' array.
            _originalValues(item) = CType(item.Values.Clone(), String())
        End If
    End Sub

    Private Sub _sequencePidPopup(isReadOnly As Boolean)
        ' Returns without a popup when the production user may not adjust values.
        If Not ProductionUserAdjustValues() Then
            Return
        End If

        Dim dlg As New ucSetupPidEditor

        dlg.Input = _defaultPID
        dlg.ReadOnly = isReadOnly

        ' The dialog result arrives later, in sequencePID_ResumeClick.
        BaseWorkspaceForm.ShowPopup(dlg, AddressOf sequencePID_ResumeClick)
    End Sub

    Private Sub sequencePID_ResumeClick(popup As UserControl, result As DialogResult, context As Object)
        ' Cancel or any other result leaves the PID and the steps unchanged.
        If result <> DialogResult.OK Then
            Return
        End If

        Me._defaultPID = DirectCast(popup, ucSetupPidEditor).Output

        'Set PID for each sequence step
        For Each c As Control In Me.flpSequenceSteps.Controls
            ' The cast holds because AddSequenceSteps adds only sequence-step controls to this
            ' panel.
            Dim s As ucSetupRecipesDDSequenceStep = CType(c, ucSetupRecipesDDSequenceStep)
            s.PidData = Me._defaultPID
            s.SavePid()
        Next

        ' A single commit runs after every step has saved its PID.
        CommittableVarBase.Commit()
    End Sub

    ''' <summary>
    ''' Also receives Click from each sequence step, wired in AddSequenceSteps; any of these clicks
    ''' selects the tile.
    ''' </summary>
    Private Sub zone_Click(sender As Object, e As EventArgs) Handles lblZoneDescription.Click, pnlPlot.Click
        Me.IsSelected = True
        ' A click on the zone's title opens the step editor on the zone.
        If sender Is lblZoneDescription Then BaseWorkspaceForm.ShowPopup(New ucSetupRecipesDDEditor, Nothing)
    End Sub

    'Control Tracking
    Public Property CwPlot As cwDataPlotDisplay
        Get
            Return _cwPlot
        End Get
        Private Set(value As cwDataPlotDisplay)
            _cwPlot = value
        End Set
    End Property
    Private _populated As Boolean = False
    Private _isSelected As Boolean = False
    Private _cwPlot As cwDataPlotDisplay

End Class
