' A user control for editing six PID gains, a start and an end value each for proportional,
' integral and derivative. OnLoad copies Input into Output, fills the fields and subscribes to the
' shared KeyPadForm value-changed event. Each keypad edit is routed to SetOutput, which writes the
' parsed value into Output and re-evaluates whether OK is enabled. A checkbox can mirror the start
' gains onto the end gains. KillMe must be used to tear the control down so that the shared event
' subscription is removed.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Public Class ucSetupPidEditor
    Public Input As SensitivityData
    Public Output As SensitivityData
    Public AlwaysAllowOK As Boolean = False
    Public [ReadOnly] As Boolean
    Dim startControls As UI.ucSTDNumericInput() = Nothing
    Dim endControls As UI.ucSTDNumericInput() = Nothing
    Public Sub New()
        InitializeComponent()
        If Not DesignMode Then
            btnCancel.Text = LanguageI18N.I18N_Cancel
            btnOK.Text = LanguageI18N.I18N_OK
            cboxCopyStartToEnd.Text = LanguageI18N.I18N_SameStartEndGains

            lblEndD.Text = LanguageI18N.I18N_Derivative
            lblEndI.Text = LanguageI18N.I18N_Integral
            lblEndP.Text = LanguageI18N.I18N_Proportional
            lblEndSection.Text = LanguageI18N.I18N_GainsAtEnd
            lblStartD.Text = LanguageI18N.I18N_Derivative
            lblStartI.Text = LanguageI18N.I18N_Integral
            lblStartP.Text = LanguageI18N.I18N_Proportional
            lblStartSection.Text = LanguageI18N.I18N_GainsAtStart
            lblTitle.Text = LanguageI18N.I18N_EnterPidGains
        End If
    End Sub

    ''' <summary>
    ''' Removes the handler before disposing, because the KeyPadForm event would otherwise keep a
    ''' reference to this disposed control.
    ''' </summary>
    Public Sub KillMe()
        RemoveHandler KeyPadForm.KeyPadValueChanged, AddressOf Me.KeyPadValueChanged
        Me.Dispose()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        startControls = {ucStartP, ucStartI, ucStartD}
        endControls = {ucEndP, ucEndI, ucEndD}
        ' Output is built here rather than in New because Input is assigned after construction,
        ' and this lets unedited gains carry over.
        Output = New SensitivityData(Input)
        Dim lAreDifferent = False
        For i = 0 To 2
            ' Start and end are compared as "0.###" strings, so values that are equal to three
            ' decimals count as the same. For example, 2 and 2.0001 both give "2", and the
            ' checkbox then starts checked.
            startControls(i).sValue = Input(i).ToString("0.###")
            startControls(i).DecimalPlaces = 3
            endControls(i).sValue = Input(i + 3).ToString("0.###")
            endControls(i).DecimalPlaces = 3
            If startControls(i).sValue <> endControls(i).sValue Then lAreDifferent = True
        Next
        cboxCopyStartToEnd.Checked = Not lAreDifferent
        btnOK.Enabled = AlwaysAllowOK

        If [ReadOnly] Then
            ucStartP.Enabled = False
            ucStartI.Enabled = False
            ucStartD.Enabled = False
            cboxCopyStartToEnd.Enabled = False

            ucEndP.Enabled = False
            ucEndI.Enabled = False
            ucEndD.Enabled = False
        End If
        _SetupValidation()

        ' This subscription is added last, after both control arrays exist, because
        ' KeyPadValueChanged looks controls up in them.
        AddHandler KeyPadForm.KeyPadValueChanged, AddressOf Me.KeyPadValueChanged
    End Sub

    Private Sub _SetupValidation()
        ucStartP.Tag = "_ss_P_Start"
        ucStartI.Tag = "_ss_I_Start"
        ucStartD.Tag = "_ss_D_Start"
        ucEndP.Tag = "_ss_P_End"
        ucEndI.Tag = "_ss_I_End"
        ucEndD.Tag = "_ss_D_End"

        ' The Tags are assigned first so they are already set when SetupNumericLimits runs over
        ' the child controls.
        ControlsHelpers.GetChildren(Me).SetupNumericLimits()
    End Sub

    Private Sub cboxCopyStartToEnd_CheckedChanged(sender As Object, e As EventArgs) Handles cboxCopyStartToEnd.CheckedChanged
        ' This guards against the event firing before OnLoad has built the arrays.
        If endControls Is Nothing Then Return
        If cboxCopyStartToEnd.Checked Then
            For i = 0 To 2
                endControls(i).Enabled = False
                endControls(i).sValue = startControls(i).sValue
                ' Checking the box overwrites Output slots 3 to 5 with the start values.
                ' Unchecking only re-enables the end fields and does not restore their earlier
                ' values.
                SetOutput(endControls(i), i + 3)
            Next
        Else
            For i = 0 To 2
                endControls(i).Enabled = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Maps the changed control to an Output index. A start control at position i maps to i, and an
    ''' end control maps to i + 3. For example, ucEndI is at position 1 and maps to 4. A control
    ''' that is in neither array is logged and ignored.
    ''' </summary>
    Private Sub KeyPadValueChanged(ByRef ucSource As INumericInput)
        Dim editField As UI.ucSTDNumericInput
        Dim indexDestination As Integer
        Dim indexSource = Array.IndexOf(startControls, ucSource)
        If indexSource >= 0 Then
            editField = startControls(indexSource)
            indexDestination = indexSource
        Else
            indexSource = Array.IndexOf(endControls, ucSource)
            If indexSource < 0 Then
                Globals.DebugItNow($"{Helper.WhereAmI(0)} unexpected type {ucSource.GetType()}")
                Return
            End If
            editField = endControls(indexSource)
            indexDestination = indexSource + 3
        End If
        SetOutput(editField, indexDestination)
        If cboxCopyStartToEnd.Checked Then
            ' While mirroring is on the end fields are disabled, so only start edits need to be
            ' copied forward.
            If indexDestination < 3 Then
                endControls(indexSource).sValue = startControls(indexSource).sValue
                SetOutput(endControls(indexSource), indexSource + 3)
            End If
        End If
    End Sub
    Private Sub SetOutput(ByVal editField As UI.ucSTDNumericInput, ByVal index As Integer)
        Output(index) = Single.Parse(editField.sValue)
        ' OK is re-evaluated after every edit, so typing back the original value disables it again
        ' unless AlwaysAllowOK is set.
        btnOK.Enabled = AlwaysAllowOK OrElse Input <> Output
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel leaves Output holding whatever edits were already applied.
        BaseWorkspaceForm.ClosePopup(DialogResult.Cancel)
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        BaseWorkspaceForm.ClosePopup(DialogResult.OK)
    End Sub

End Class
