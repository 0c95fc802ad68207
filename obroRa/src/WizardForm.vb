' Runs a multi-step dialog: a subclass returns the first step of a network of steps, each naming a
' user control type created on first display and linking onward through NextStep/NextSteps and
' optional SkipStep/SkipSteps. On load the first step is pushed on a stack, the network is walked
' to reject self-links, cycles and doubly-defined links, and each step is numbered by its longest
' path from the first. Buttons do not navigate directly: they ask the current control to raise
' Completed, and the handler pops the stack for Back, pushes the chosen target for Next or Skip,
' or closes the form. After each move the panel, labels and buttons are rebuilt for the new top
' step.
Imports System.Collections.Generic
Imports System.Drawing
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Imports ButtonFlags = obroRa.WizardForm.ButtonFlags
Imports WizardStepControl = obroRa.WizardForm.WizardStepControl
Imports CompletedEventArgs = obroRa.WizardForm.CompletedEventArgs
Imports Action = obroRa.WizardForm.Action

Partial Public MustInherit Class WizardForm

#Region "Wizard Members"

    ''' <summary>
    ''' Localized Next caption with a trailing " &gt;", set by _LocalizeControls and shown by
    ''' UpdateUI on steps that have a next target.
    ''' </summary>
    Private _btnNextText As String
    ''' <summary>
    ''' Caption UpdateUI gives the Next button on a step with neither NextStep nor NextSteps.
    ''' </summary>
    Private _btnNextFinish As String
    ''' <summary>
    ''' Composite format string for lblStep: {0} receives the current StepNumber and {1} receives
    ''' _depth.
    ''' </summary>
    Private _stepOf As String

    ''' <summary>
    ''' Outcome a step control reports through Completed; wizardControl_Completed maps each value to
    ''' a stack change or a dialog result.
    ''' </summary>
    Public Enum Action
        Back
        Cancel
        Finish
        NextStep
        Skip
    End Enum

    ''' <summary>
    ''' Bit flags combined with Or; RelabelButton and DisableButtons test each bit on its own, and
    ''' neither reads FinishButton.
    ''' </summary>
    <Flags()>
    Public Enum ButtonFlags
        None = 0
        NextButton = 1 << 0
        SkipButton = 1 << 1
        BackButton = 1 << 2
        CancelButton = 1 << 3
        FinishButton = 1 << 4
    End Enum

    ''' <summary>
    ''' Carries the chosen Action from PerformAction through the Completed event to the form's
    ''' handler.
    ''' </summary>
    Public Class CompletedEventArgs
        Public ReadOnly Action As Action

        Public Sub New(ByVal action As Action)
            Me.Action = action
        End Sub
    End Class

    ''' <summary>
    ''' A node of the step network. It holds only the control's type, so the network can be built
    ''' before any control exists.
    ''' </summary>
    Public Class WizardStep
        Public WizardForm As WizardForm
        Public StepNumber As Integer = 0
        Private _wizardStep As WizardStepControl = Nothing
        Private ReadOnly _wizardStepType As Type

        ''' <summary>
        ''' Creates the control with Activator.CreateInstance on first access and caches it, so
        ''' returning to a step with Back shows the same instance again.
        ''' </summary>
        Public ReadOnly Property StepControl() As WizardStepControl
            Get
                If _wizardStep Is Nothing Then
                    _wizardStep = Activator.CreateInstance(_wizardStepType)
                End If
                Return _wizardStep
            End Get
        End Property

        ''' <summary>
        ''' Casts the control to WizardSPStepControl on every get and set, so it throws
        ''' InvalidCastException for steps whose control type does not derive from it.
        ''' </summary>
        Public Property SPID As Int32
            Get
                Return CType(StepControl, WizardSPStepControl).SPID
            End Get
            Set(ByVal value As Int32)
                CType(StepControl, WizardSPStepControl).SPID = value
            End Set
        End Property

        Public Sub New(ByVal wizardStepType As Type)
            _wizardStepType = wizardStepType
        End Sub

        ''' <summary>
        ''' Falls back to the name of the step object's own type when the control has no title.
        ''' Either branch creates the control if it does not exist yet.
        ''' </summary>
        Public Overrides Function ToString() As String
            If String.IsNullOrEmpty(StepControl.Title) Then
                Return Me.GetType.Name
            Else
                Return StepControl.Title
            End If
        End Function

        ''' <summary>
        ''' NextStep and NextSteps are mutually exclusive (AddNextStep throws if both are set); with
        ''' neither, the step is the last and its Next button finishes the wizard.
        ''' </summary>
        Public NextStep As WizardStep = Nothing
        Public NextSteps As WizardStep() = Nothing
        ''' <summary>
        ''' Returns an index into NextSteps, or -1 to close the wizard with OK; when unset, the
        ''' control's own GetNextStep method is called late-bound instead.
        ''' </summary>
        Public GetNextStepFunction As Func(Of Int32) = Nothing
        Public SkipStep As WizardStep = Nothing
        Public SkipSteps As WizardStep() = Nothing
        ''' <summary>
        ''' Returns an index into SkipSteps, or -1 to fall back to SkipStep; when unset, Skip always
        ''' uses SkipStep.
        ''' </summary>
        Public GetSkipStepFunction As Func(Of Int32) = Nothing
    End Class

    ''' <summary>
    ''' Lets a step be declared by its control type; T needs a public parameterless constructor for
    ''' Activator.CreateInstance.
    ''' </summary>
    Public Class WizardStep(Of T)
        Inherits WizardStep

        Public Sub New()
            MyBase.New(GetType(T))
        End Sub
    End Class

    ''' <summary>
    ''' Base for the page controls. The form listens to Completed only while the control is the
    ''' current step.
    ''' </summary>
    Public Class WizardStepControl
        Inherits UserControl

        Public Event Completed(ByVal sender As Object, ByVal e As CompletedEventArgs)

        ''' <summary>
        ''' An empty title leaves lblTitle blank and makes WizardStep.ToString fall back to a type
        ''' name.
        ''' </summary>
        Public Overridable ReadOnly Property Title As String
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Buttons appended to the button bar after the three kept standard controls while this
        ''' step is shown; Nothing adds none.
        ''' </summary>
        Public Overridable ReadOnly Property ExtraButtons() As ActionButton()
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Called by UpdateUI every time the step is shown, including on return via Back, after the
        ''' control is sized and placed in the panel.
        ''' </summary>
        Public Overridable Sub Initialize()
        End Sub

        Public Overridable Sub OnCancel()
        End Sub

        ''' <summary>
        ''' Called by FinishWizard for each following step. The value arrives as Finish, and an
        ''' override must change it to NextStep, or the walk throws.
        ''' </summary>
        Public Overridable Sub ProvideDefault(ByRef action As Action)
        End Sub


        ''' <summary>
        ''' An override can check input and raise Completed only when it is acceptable; if nothing
        ''' is raised, the form stays on the step.
        ''' </summary>
        Public Overridable Sub PerformAction(ByVal e As CompletedEventArgs)
            RaiseEvent Completed(Me, e)
        End Sub

    End Class

    Public Class WizardSPStepControl
        Inherits WizardStepControl

        Public Property SPID As Int32
    End Class

    ''' <summary>
    ''' Largest StepNumber in the network, shown as the total in lblStep. It stays 0 until
    ''' ValidateNetwork finishes its walk, and OnLoad uses that to skip building the UI.
    ''' </summary>
    Protected _depth As Integer

    ''' <summary>
    ''' Stack.Peek throws InvalidOperationException if no step was pushed, for example when
    ''' GetWizardSteps failed.
    ''' </summary>
    Protected ReadOnly Property CurrentStep As WizardStep
        Get
            Return _stepStack.Peek()
        End Get
    End Property

    ''' <summary>
    ''' Path of visited steps, with the first step at the bottom. Back pops it, and Next and Skip
    ''' push onto it.
    ''' </summary>
    Private _stepStack As New Stack(Of WizardStep)

    Private WithEvents _helper As StandardFormHelper = Nothing

    ''' <summary>
    ''' The first step of the wizard's network; each wizard builds its own.
    ''' </summary>
    Protected MustOverride Function GetWizardSteps() As WizardStep

#End Region 'Wizard Members

#Region "Wizard Initialization"

    ''' <summary>
    ''' Skipped in design mode so the designer does not need resources, styles or the language
    ''' system. _LanguageChanged sets the initial captions.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not Helper.DesignMode Then
            Me.Icon = My.Resources.eGate
            _helper = New StandardFormHelper(Me, True)

            Me.tlpHeader.BackColor = UiStyles.LightBackgroundColor
            Me.lblTitle.BackColor = UiStyles.LightBackgroundColor
            Me.lblStep.BackColor = UiStyles.LightBackgroundColor
            Me.lblTitle.ForeColor = UiStyles.LightTextColor
            Me.lblStep.ForeColor = UiStyles.LightTextColor

            _LanguageChanged()
        End If
    End Sub

    ''' <summary>
    ''' Only Back, Cancel and Skip can be renamed. The change lasts until the next UpdateUI, which
    ''' reapplies the localized captions.
    ''' </summary>
    Public Sub RelabelButton(ByVal buttons As ButtonFlags, ByVal text As String)
        If buttons And ButtonFlags.BackButton Then
            btnBack.Text = text
        End If
        If buttons And ButtonFlags.CancelButton Then
            btnCancel.Text = text
        End If
        If buttons And ButtonFlags.SkipButton Then
            btnSkip.Text = text
        End If
    End Sub

    ''' <summary>
    ''' Each set flag disables its button and each clear flag enables it, so None enables all four;
    ''' for example BackButton Or SkipButton leaves only Next and Cancel enabled.
    ''' </summary>
    Public Overridable Sub DisableButtons(ByVal buttons As ButtonFlags)
        btnBack.Enabled = (buttons And ButtonFlags.BackButton) = 0
        btnNext.Enabled = (buttons And ButtonFlags.NextButton) = 0
        btnSkip.Enabled = (buttons And ButtonFlags.SkipButton) = 0
        btnCancel.Enabled = (buttons And ButtonFlags.CancelButton) = 0
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        If Not Me.DesignMode Then
            AddHandler Language.LanguageChanged, AddressOf _LanguageChanged
            LoadNetwork()

            ' LoadNetwork failures leave _depth at 0 and close the dialog, so the first step is
            ' shown only after a successful validation.
            If _depth > 0 Then UpdateUI()
        End If
    End Sub

    Private Sub _LanguageChanged()
        _LocalizeControls()
        LocalizeControls()
    End Sub

    ''' <summary>
    ''' Stores the Next and Finish captions for UpdateUI to choose from, and sets the other three
    ''' buttons' captions directly.
    ''' </summary>
    Private Sub _LocalizeControls()
        _btnNextText = LanguageI18N.I18N_frmWizNext & " >"
        _btnNextFinish = LanguageI18N.I18N_frmWizFinish
        _stepOf = LanguageI18N.I18N_StepOf

        btnBack.Text = "< " & LanguageI18N.I18N_frmWizBack
        btnCancel.Text = LanguageI18N.I18N_Cancel
        btnSkip.Text = LanguageI18N.I18N_Skip
    End Sub

    Protected Overridable Sub LocalizeControls()
    End Sub

#End Region 'Wizard Initialization

#Region "Wizard Methods"

    Private Sub _LogDebug(msg As String)
    End Sub

    ''' <summary>
    ''' Any exception from GetWizardSteps or ValidateNetwork is logged, its stack trace is shown,
    ''' and the dialog closes with Cancel.
    ''' </summary>
    Protected Sub LoadNetwork()

        Try
            ' Push first node on the stack
            _stepStack.Push(GetWizardSteps())

            ValidateNetwork()
        Catch ex As Exception
            Globals.DebugItNow(ex)
            MessageBox.Show(("You did not properly set the wizard steps" & Environment.NewLine & ex.StackTrace.ToString()))
            SetDialogResult(DialogResult.Cancel)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the result and closes the form in one step; every exit path of the wizard goes through
    ''' here.
    ''' </summary>
    Protected Overridable Sub SetDialogResult(result As DialogResult)
        Me.DialogResult = result
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds a map from each reachable step to its collected predecessors, then gives each step a
    ''' StepNumber one more than its deepest predecessor.
    ''' </summary>
    Private Sub ValidateNetwork()

        Dim predecessors As New Dictionary(Of WizardStep, List(Of WizardStep))
        Dim processingNeeded = New List(Of WizardStep)
        Dim thisStep As WizardStep = Me.CurrentStep
        If thisStep Is Nothing Then
            Throw New ArgumentNullException()
        End If

        ' The first step anchors the numbering at 1; every other step is raised from its
        ' predecessors.
        thisStep.StepNumber = 1

        ' initialize this first node
        predecessors.Add(thisStep, New List(Of WizardStep))
        processingNeeded.Add(thisStep)

        _LogDebug($"ValidateNetwork, current step = {thisStep}, depth = {_depth}, {WizardFormHelpers.DebugProcessingList(processingNeeded)}, {WizardFormHelpers.DebugPredecessors(predecessors)}")

        AddNextStep(processingNeeded, predecessors, thisStep)

        _LogDebug($"ValidateNetwork, current step = {thisStep}, depth = {_depth}, {WizardFormHelpers.DebugProcessingList(processingNeeded)}, {WizardFormHelpers.DebugPredecessors(predecessors)}")

        While processingNeeded.Count > 0
            thisStep = processingNeeded(0)
            processingNeeded.RemoveAt(0)
        End While

        _depth = 1
        Dim noChanges = False
        ' Repeats until a full pass changes nothing. Each step's list always holds its direct
        ' predecessors, so a raised number flows along chains even when a step's list misses
        ' distant predecessors. For example, in A→B→C with A=1, B becomes 2 and C becomes 3,
        ' leaving _depth at 3.
        While Not noChanges
            noChanges = True
            For Each kvp In predecessors
                Dim maxDepth = -1
                For Each [step] In kvp.Value
                    Dim depth = [step].StepNumber + 1
                    If depth > maxDepth Then maxDepth = depth
                Next
                ' Numbers only rise, so a step reached by paths of lengths 2 and 4 ends at the
                ' longer one.
                If maxDepth > kvp.Key.StepNumber Then
                    kvp.Key.StepNumber = maxDepth
                    If maxDepth > _depth Then _depth = maxDepth
                    noChanges = False
                End If
            Next
        End While

        _DebugStepsTree(CurrentStep)

        _LogDebug($"ValidateNetwork, END, depth = {_depth}")
    End Sub

    ''' <summary>
    ''' Follows only next links, not skip links, so steps reachable only through Skip are not
    ''' printed.
    ''' </summary>
    Private Sub _DebugStepsTree(wizStep As WizardStep)
        If wizStep Is Nothing Then Exit Sub
        _LogDebug($"Step {wizStep}")

        If wizStep.NextStep IsNot Nothing Then
            _DebugStepsTree(wizStep.NextStep)
        ElseIf wizStep.NextSteps IsNot Nothing Then
            For Each nextStep In wizStep.NextSteps
                _DebugStepsTree(nextStep)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Merges the prior step's predecessors and the prior step itself into nextStep's list. A step
    ''' whose list grew is queued, and on the first visit its own successors are walked depth-first.
    ''' </summary>
    Private Sub LinkSteps(ByVal processingNeeded As List(Of WizardStep), ByVal predecessors As Dictionary(Of WizardStep, List(Of WizardStep)), ByVal priorStep As WizardStep, ByVal nextStep As WizardStep)
        ' we store the number of predecessors for later comparison
        Dim predecessorsCount As Int32

        If Not predecessors.ContainsKey(nextStep) Then
            ' first time processing this nextStep, so initialize it
            predecessorsCount = 0
            predecessors.Add(nextStep, New List(Of WizardStep))
        Else
            predecessorsCount = predecessors(nextStep).Count
        End If

        ' copy any predecessors from priorStep to nextStep
        AddUniqueRange(predecessors(nextStep), predecessors(priorStep))

        ' add the priorStep to the predecessors list
        AddUnique(predecessors(nextStep), priorStep)

        ' if this changes anything, reprocess
        If (Not predecessorsCount = predecessors(nextStep).Count) Then
            AddUnique(processingNeeded, nextStep)
        End If

        ' if we haven't done this already, add the next nextStep
        If (predecessorsCount = 0) Then
            ' A count of 0 means nextStep was unseen, so its outgoing links are walked only once;
            ' a later path only extends its list.
            AddNextStep(processingNeeded, predecessors, nextStep)
        End If

    End Sub

    ''' <summary>
    ''' Walks next links, then skip links, from one step. Every target goes through TestNextStep, so
    ''' both kinds of link take part in cycle detection and numbering.
    ''' </summary>
    Private Sub AddNextStep(ByVal processingNeeded As List(Of WizardStep), ByVal predecessors As Dictionary(Of WizardStep, List(Of WizardStep)), ByVal currentStep As WizardStep)

        ' Next steps are required, so always validate
        If currentStep.NextStep IsNot Nothing AndAlso currentStep.NextSteps IsNot Nothing Then
            Throw New Exception("Step " & currentStep.StepControl.Title & " cannot define both NextStep and NextSteps")
        End If
        Dim nextStep = currentStep.NextStep
        If nextStep IsNot Nothing Then
            TestNextStep(processingNeeded, predecessors, currentStep, nextStep)
        ElseIf currentStep.NextSteps IsNot Nothing Then
            For Each nextStep In currentStep.NextSteps
                TestNextStep(processingNeeded, predecessors, currentStep, nextStep)
            Next
        End If

        ' Skip steps are optional 
        If currentStep.SkipStep IsNot Nothing AndAlso currentStep.SkipSteps IsNot Nothing Then
            Throw New Exception("Step " & currentStep.StepControl.Title & " cannot define both SkipStep and SkipSteps")
        End If
        nextStep = currentStep.SkipStep
        If nextStep IsNot Nothing Then
            TestNextStep(processingNeeded, predecessors, currentStep, nextStep)
        ElseIf currentStep.SkipSteps IsNot Nothing Then
            For Each nextStep In currentStep.SkipSteps
                TestNextStep(processingNeeded, predecessors, currentStep, nextStep)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rejects links to self and links back to any step already recorded as a predecessor of the
    ''' current step, then records the link.
    ''' </summary>
    Private Sub TestNextStep(ByVal processingNeeded As List(Of WizardStep), ByVal predecessors As Dictionary(Of WizardStep, List(Of WizardStep)), ByVal currentStep As WizardStep, ByVal nextStep As WizardStep)
        ' A step list may hold Nothing for a step this controller does not have; its selector
        ' function never picks that index.
        If nextStep Is Nothing Then Return
        ' check if one of the steps refer to themselves
        If currentStep Is nextStep Then
            Throw New Exception("Step " & currentStep.StepControl.Title & " refers to self")
        End If
        ' check for circular reference
        If predecessors(currentStep).Contains(nextStep) Then
            Throw New Exception("Circular next step at " & currentStep.StepControl.Title)
        End If
        LinkSteps(processingNeeded, predecessors, currentStep, nextStep)
    End Sub

    ''' <summary>
    ''' Appends the items not already in list, keeping the order they come in.
    ''' </summary>
    Private Sub AddUniqueRange(Of T)(ByVal list As List(Of T), ByVal items As List(Of T))

        For Each item As T In items
            AddUnique(list, item)
        Next
    End Sub

    ''' <summary>
    ''' List.Contains checks every element, so the cost grows with the list's length.
    ''' </summary>
    Public Sub AddUnique(Of T)(ByVal list As List(Of T), ByVal item As T)

        If Not list.Contains(item) Then
            list.Add(item)
        End If
    End Sub

#End Region 'Wizard Methods

#Region "Button Handlers"

    ''' <summary>
    ''' Rebuilds the screen for the top of the stack; it is called after load and after each Back,
    ''' Next or Skip that does not close the form.
    ''' </summary>
    Private Sub UpdateUI()
        ' Re-enables all buttons and restores the captions, undoing any DisableButtons or
        ' RelabelButton call made by the previous step.
        Me.DisableButtons(ButtonFlags.None)
        _LanguageChanged()
        ' make sure we don't remove the standard buttons
        While flpButtonBar.Controls.Count > 3
            ' Removes the previous step's extra buttons, keeping the first three controls of the
            ' bar.
            Me.flpButtonBar.Controls.RemoveAt(3)
        End While
        Dim stepObj As WizardStep = Me.CurrentStep
        Dim wizardControl As WizardStepControl = stepObj.StepControl

        Me.pnlMain.Controls.Clear()
        wizardControl.Size = Me.pnlMain.Size
        Me.pnlMain.Controls.Add(wizardControl)
        wizardControl.Initialize()
        wizardControl.PerformLayout()
        UI.Helper.CenterInParent(wizardControl)

        Me.lblStep.Text = String.Format(Me._stepOf, stepObj.StepNumber.ToString(), Me._depth.ToString())
        Me.lblTitle.Text = wizardControl.Title

        ' Back is hidden on the first step, since popping it would empty the stack.
        Me.btnBack.Visible = _stepStack.Count > 1
        Me.btnSkip.Visible = stepObj.SkipStep IsNot Nothing Or stepObj.SkipSteps IsNot Nothing

        If stepObj.NextStep Is Nothing AndAlso stepObj.NextSteps Is Nothing Then
            btnNext.Text = _btnNextFinish
        Else
            btnNext.Text = _btnNextText
        End If

        ' special handling for extra buttons
        If Not (stepObj.StepControl.ExtraButtons Is Nothing) Then
            Me.flpButtonBar.Controls.AddRange(wizardControl.ExtraButtons)
        End If

        ' Paired with the RemoveHandler in wizardControl_Completed, so a control shown again via
        ' Back is never subscribed twice.
        AddHandler wizardControl.Completed, AddressOf wizardControl_Completed
    End Sub

    ''' <summary>
    ''' Copies btnBack's look onto a new button that has no handler, so steps can return matching
    ''' ExtraButtons.
    ''' </summary>
    Public Function CreateButton(ByVal text As String) As ActionButton

        ' create our new button 
        Dim button As New ActionButton
        button.AutoSize = Me.btnBack.AutoSize
        button.BackColor = Me.btnBack.BackColor
        button.FlatStyle = Me.btnBack.FlatStyle
        button.Font = Me.btnBack.Font
        button.ForeColor = Me.btnBack.ForeColor
        button.Margin = Me.btnBack.Margin
        button.MinimumSize = Me.btnBack.MinimumSize
        button.Size = Me.btnBack.Size
        button.Text = text
        button.UseVisualStyleBackColor = Me.btnBack.UseVisualStyleBackColor

        Return button
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        PerformAction(Action.Cancel)
        ' If the step's handler has already cancelled, DialogResult is Cancel and this block is
        ' skipped, which keeps OnCancel from running twice; otherwise the form cancels directly.
        If Me.DialogResult <> DialogResult.Cancel Then
            CurrentStep.StepControl.OnCancel()
            SetDialogResult(DialogResult.Cancel)
        End If
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        PerformAction(Action.NextStep)
    End Sub

    Private Sub btnSkip_Click(sender As Object, e As EventArgs) Handles btnSkip.Click
        PerformAction(Action.Skip)
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        PerformAction(Action.Back)
    End Sub

    ''' <summary>
    ''' Routes a button through the step control, so an override of its PerformAction decides
    ''' whether the move happens.
    ''' </summary>
    Protected Sub PerformAction(ByVal action As Action)
        Me.CurrentStep.StepControl.PerformAction(New CompletedEventArgs(action))
    End Sub

    ''' <summary>
    ''' Unsubscribes first, so this control fires at most once until UpdateUI subscribes the next
    ''' top step.
    ''' </summary>
    Private Sub wizardControl_Completed(ByVal sender As Object, ByVal e As CompletedEventArgs)
        Dim step_ As WizardStep = Me.CurrentStep
        RemoveHandler step_.StepControl.Completed, AddressOf wizardControl_Completed
        If (Not (step_.StepControl Is sender)) Then
            Throw New Exception()
        End If
        Dim updateui_ As Boolean = True
        Select Case True
            Case e.Action = Action.Back
                ' Back is normally only visible with two or more steps on the stack; this guards
                ' calls that arrive through PerformAction.
                If (_stepStack.Count = 0) Then Throw New InvalidOperationException()
                _stepStack.Pop()
            Case e.Action = Action.Cancel
                step_.StepControl.OnCancel()
                updateui_ = False
                SetDialogResult(DialogResult.Cancel)
            Case e.Action = Action.Finish
                FinishWizard()
                updateui_ = False
                SetDialogResult(DialogResult.OK)
            Case e.Action = Action.NextStep
                If (Not (step_.NextStep Is Nothing)) Then
                    GoToStep(step_.NextStep)
                Else
                    ' Paths that close the form return early so UpdateUI does not resubscribe a
                    ' control on a closing form.
                    If (step_.NextSteps Is Nothing) Then
                        GoToStep(Nothing)
                        Return
                    Else
                        Dim stepIndex As Int32
                        If step_.GetNextStepFunction IsNot Nothing Then
                            stepIndex = step_.GetNextStepFunction.Invoke()
                        Else
                            ' Late-bound call: the control's concrete type must define GetNextStep
                            ' returning an index, or a missing-member exception is thrown at
                            ' runtime.
                            stepIndex = CObj(step_.StepControl).GetNextStep()
                        End If
                        If (stepIndex = -1) Then
                            GoToStep(Nothing)
                            Return
                        Else
                            GoToStep(step_.NextSteps(stepIndex))
                        End If
                    End If
                End If
            Case e.Action = Action.Skip
                ' Without a selector function the index stays -1, so Skip goes to SkipStep; a
                ' SkipStep of Nothing closes the wizard with OK.
                Dim stepIndex = -1
                If step_.GetSkipStepFunction IsNot Nothing Then
                    stepIndex = step_.GetSkipStepFunction.Invoke()
                End If
                If (stepIndex = -1) Then
                    GoToStep(step_.SkipStep)
                    If step_.SkipStep Is Nothing Then Return
                Else
                    GoToStep(step_.SkipSteps(stepIndex))
                End If
            Case Else
                Throw New ArgumentException()
        End Select
        If updateui_ Then UpdateUI()
    End Sub

    ''' <summary>
    ''' Nothing means there is no further step, so the wizard ends with OK; otherwise the target
    ''' becomes the current step.
    ''' </summary>
    Private Sub GoToStep(nextStep As WizardStep)
        If nextStep Is Nothing Then
            SetDialogResult(DialogResult.OK)
        Else
            _stepStack.Push(nextStep)
        End If
    End Sub

    ''' <summary>
    ''' Walks the NextStep chain after the current step, letting each control fill in defaults.
    ''' NextSteps branches are not followed. Because stepAction carries over, only the first control
    ''' must switch Finish to NextStep; in chain B→C, B setting NextStep lets C's default keep it
    ''' and the loop ends after C.
    ''' </summary>
    Private Sub FinishWizard()
        Dim current As WizardStep = Me.CurrentStep.NextStep
        Dim stepAction As Action = Action.Finish
        While (Not (current Is Nothing))
            current.StepControl.ProvideDefault(stepAction)
            Select Case stepAction
                Case Action.Back
                    Throw New InvalidOperationException()
                Case Action.Cancel
                    Throw New InvalidOperationException()
                Case Action.Finish
                    Throw New InvalidOperationException()
                Case Action.NextStep
                    current = current.NextStep
                Case Else
                    Throw New ArgumentException()
            End Select
        End While
    End Sub

    ''' <summary>
    ''' A resume after disconnect is handled exactly like pressing Cancel.
    ''' </summary>
    Private Sub _helper_ResumeFromDisconnect(sender As Object, e As EventArgs) Handles _helper.ResumeFromDisconnect
        btnCancel_Click(btnCancel, EventArgs.Empty)
    End Sub

#End Region 'Button Handlers

End Class
