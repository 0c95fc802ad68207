' Shows one sequence step as a panel holding an icon followed by one numeric input per value
' prompt, each pre-filled from the supplied values. Clicks on the icon or on any input are
' forwarded to the panel's OnClick, which only proceeds when production users may adjust values.
' Sensitivity items then open a PID editor popup, PreProfile opens a profile editor, and any other
' item walks through its inputs with a keypad one field at a time. Keypad entries go through
' ValidateInput and, for unitless fields, a sensor-ID check; a rejected entry restores the old
' text and reopens the keypad. ValueChanged is raised when a popup returns OK, or once after the
' keypad pass if any field was accepted with new text.
Imports System.Runtime.InteropServices
Imports obroRa.SSE
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

<System.ComponentModel.ToolboxItem(False)> _
Public Class SequenceStepItem
    Inherits FlowLayoutPanel

    Public Const Border As Integer = 2

    ''' <summary>
    ''' Fields are kept in prompt order, so index i here matches prompts(i), Values(i) and the index
    ''' handed to Validation.
    ''' </summary>
    Public ReadOnly InputFields As New List(Of ucDDNumericInput)
    Public ReadOnly Icon As SequenceStepIcon
    Public ReadOnly Parameters() As CommittableVarBase

    Event ValueChanged As EventHandler
    Public Delegate Function ValidationDelegate(ByVal index As Integer) As String
    ''' <summary>
    ''' The delegate gets a field index and returns an error message; an empty or Nothing result
    ''' means the entry is accepted.
    ''' </summary>
    Public Property Validation As ValidationDelegate = Nothing
    Public HostileTo() As ItemClass = {}

    Public ReadOnly Property ItemClass As ItemClass
        Get
            Return Icon.ItemClass
        End Get
    End Property

    ''' <summary>
    ''' Gives the raw text of each input in field order, not parsed numbers.
    ''' </summary>
    Public ReadOnly Property Values As String()
        Get
            Dim thelist As New List(Of String)
            For Each field In InputFields
                thelist.Add(field.Text)
            Next
            Return thelist.ToArray
        End Get
    End Property

    Public ReadOnly Property SequenceStep As ucSetupRecipesDDSequenceStep
        Get
            ' Returns Nothing while the item is not yet parented; otherwise the parent is
            ' converted to the step control that Edit uses for PID data.
            If Parent Is Nothing Then Return Nothing
            Return Parent
        End Get
    End Property

    Sub New(ByVal item As Item, Optional values As Object() = Nothing, Optional parameters() As CommittableVarBase = Nothing)
        Me.Parameters = parameters
        BackColor = Color.White
        BorderStyle = BorderStyle.None
        FlowDirection = FlowDirection.LeftToRight
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink

        Icon = New SequenceStepIcon(item)
        Icon.Margin = New Padding(Border)
        Icon.Size = New Size(60, 60)
        Controls.Add(Icon)
        AddHandler Icon.Click, AddressOf ChildClickHandler

        ' With no values, maxvalid is -1, so every field starts blank.
        Dim maxvalid As Integer = If(values Is Nothing, -1, values.Count - 1)
        Dim prompts() As String = SequenceStepItemData.Lookup(item).ValuePrompts
        ' The prompts decide how many inputs are built; a Nothing prompt array gives maxindex -1
        ' and only the icon is shown.
        Dim maxindex As Integer = If(prompts Is Nothing, -1, prompts.Count - 1)
        Dim startvalues(maxindex) As String
        Dim empty As Boolean = False

        Dim shownValue As Object
        For i = 0 To maxindex
            If i <= maxvalid Then
                ' For IoVar values the pending user value is shown rather than any committed one.
                If GetType(IoVar(Of Double)).IsAssignableFrom(values(i).GetType) Then
                    shownValue = DirectCast(values(i), IoVar(Of Double)).PendingUserValue
                ElseIf GetType(IoVar(Of Single)).IsAssignableFrom(values(i).GetType) Then
                    shownValue = DirectCast(values(i), IoVar(Of Single)).PendingUserValue
                Else
                    shownValue = values(i)
                End If
                ' Only a runtime Double gets fixed-point formatting, e.g. 1.5 with 2 decimal
                ' places becomes "1.50"; every other type uses ToString.
                If GetType(Double).IsAssignableFrom(shownValue.GetType) Then
                    startvalues(i) = CDbl(shownValue).ToString(String.Format("F{0}", GetDecimalPlaces(item, i)))
                Else
                    startvalues(i) = shownValue.ToString
                End If
            Else
                startvalues(i) = ""
                empty = True
            End If
        Next
        For i = 0 To maxindex

            Dim newinput As New ucDDNumericInput
            newinput.Anchor = AnchorStyles.Left
            newinput.BackColor = Color.Transparent
            newinput.Margin = New Padding(Border)

            newinput.SetValues(startvalues(i), SequenceStepItemData.Lookup(item).ValueUnits(i), GetDecimalPlaces(item, i))
            Dim temp_prompt As String = prompts(i)
            ' Pressure prompts hold a format placeholder that is filled with the current pressure
            ' unit text.
            If newinput.Units = CoreEnum.StdUnitsEnum.PressureUnits Then temp_prompt = String.Format(temp_prompt, Globals.GetPressureUnits)
            newinput.Prompt = temp_prompt
            AddHandler newinput.Click, AddressOf ChildClickHandler
            InputFields.Add(newinput)
            Controls.Add(newinput)
        Next

    End Sub

    Private Function GetDecimalPlaces(ByVal item As Item, ByVal index As Integer) As Integer
        ' A missing or short DecimalPlaces array falls back to 0 places, e.g. an array of length 1
        ' gives 0 for index 1.
        Dim theplaces() As Integer = SequenceStepItemData.Lookup(item).DecimalPlaces
        If theplaces Is Nothing Then Return 0
        If index >= theplaces.Length Then Return 0
        Return theplaces(index)
    End Function

    Private Sub ChildClickHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Routing child clicks here lets a click anywhere on the item start editing.
        OnClick(e)
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        ' When adjustment is not allowed, the click is swallowed entirely, so the base Click event
        ' is not raised either.
        If Not Globals.ProductionUserAdjustValues() Then Return
        MyBase.OnClick(e)
        Edit()
    End Sub

    Protected Overridable Sub Edit()
        ' The PID editor is read-only unless the item is CustomSensitivity; on OK the step's
        ' PidData is replaced and saved before ValueChanged is raised.
        If Icon.Item = Item.CustomSensitivity OrElse Icon.Item = Item.HighSensitivity OrElse Icon.Item = Item.LowSensitivity OrElse Icon.Item = Item.MediumSensitivity Then
            Dim theStep As ucSetupRecipesDDSequenceStep = SequenceStep
            Dim theEditor As New ucSetupPidEditor
            theEditor.Input = theStep.PidData
            theEditor.ReadOnly = Icon.Item <> Item.CustomSensitivity
            BaseWorkspaceForm.ShowPopup(theEditor, Sub(popup As UserControl, result As DialogResult, context As Object)
                                                       If result = DialogResult.OK Then
                                                           With theStep
                                                               .PidData = DirectCast(popup, ucSetupPidEditor).Output
                                                               .SavePid()
                                                           End With
                                                           RaiseEvent ValueChanged(Me, New EventArgs)
                                                       End If
                                                   End Sub)
            Return
        ElseIf Icon.Item = Item.PreProfile Then
            ' Only the dialog result is used here; nothing from the profile editor is copied back
            ' into this item.
            BaseWorkspaceForm.ShowPopup(New ucSetupProfileEditor, Sub(popup As UserControl, result As DialogResult, context As Object)
                                                                      If result = DialogResult.OK Then
                                                                          RaiseEvent ValueChanged(Me, New EventArgs)
                                                                      End If
                                                                  End Sub)
            Return
        End If


        If InputFields.Count = 0 Then Return
        Dim oldcolor = BackColor
        ' The panel stays highlighted for the whole keypad pass and gets its old color back
        ' afterwards.
        BackColor = UiStyles.ButtonSelectedColor
        Dim validchange = False
        For i = 0 To InputFields.Count - 1
            Dim old_input As String = InputFields(i).Text

            Dim resubmit As Boolean = True

            ' The keypad is shown again for the same field until an entry is accepted or the
            ' keypad is not closed with OK, which moves on to the next field.
            While resubmit = True
                resubmit = False
                If KeyPadForm.ShowKeypad(InputFields(i), Me) = DialogResult.OK Then
                    Dim errormsg As String = ValidateInput(i)

                    If Not String.IsNullOrEmpty(errormsg) Then
                        RALBETO.Framework.Core.UI.MessageBox.Show(errormsg)
                        InputFields(i).Text = old_input
                        resubmit = True
                    ElseIf old_input <> InputFields(i).Text Then
                        If InputFields(i).Units = CoreEnum.StdUnitsEnum.NoUnits Then

                            ' Unitless fields are read as sensor IDs, so their text must convert
                            ' to an integer.
                            Dim sensorid As Integer = CInt(InputFields(i).Text)
                            Dim validvalues = Globals.GlobalAiObj.GetActiveIDs(ValueSelector.PendingValue)
                            ' E.g. with active IDs 1, 2 and 5, entering 3 is rejected and the
                            ' message quotes 5, the last active ID.
                            If Not validvalues.Contains(sensorid) Then
                                RALBETO.Framework.Core.UI.MessageBox.Show(String.Format(LanguageI18N.I18N_SensorIDValidRange, validvalues.Last))
                                resubmit = True
                                InputFields(i).Text = old_input
                            Else
                                validchange = True
                            End If

                        Else
                            validchange = True
                        End If
                    End If
                End If
            End While
        Next
        BackColor = oldcolor
        ' Raised at most once, however many fields changed.
        If validchange Then RaiseEvent ValueChanged(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Overridable so a subclass can replace the check; the base version defers to Validation and
    ''' accepts every entry when no delegate is set.
    ''' </summary>
    Public Overridable Function ValidateInput(ByVal index As Integer) As String
        If Validation Is Nothing Then Return String.Empty
        Return Validation.Invoke(index)
    End Function
End Class
