Imports RALBETO.Framework.Core.UI

''' <summary>
''' Table of the extra analog inputs: description, type, span and offset of each, edited as pending
''' values of Globals.GlobalAiObj. ApplyEnable tells the host whether the values may be applied.
''' </summary>
Public Class ucAISetup
    Inherits UserControl
    Implements BaseWorkspaceForm.IAmSpecial

    Public Event ApplyEnable(enable As Boolean)
    Public Event CalibrationDone()

    Private WithEvents dgvInputs As New DataGridView
    Private WithEvents btnApply As New ActionButton With {.Dock = DockStyle.Bottom, .Height = 60, .Enabled = False}
    Private _loading As Boolean
    ' The type texts in AiType order; the type column holds the text (Mono's combo cell maps no value member back).
    Private _typeTexts As List(Of String)

    Private Const ColId = 0
    Private Const ColDescription = 1
    Private Const ColType = 2
    Private Const ColSpan = 3
    Private Const ColOffset = 4

    Public Sub New()
        dgvInputs.Dock = DockStyle.Fill
        dgvInputs.AllowUserToAddRows = False
        dgvInputs.AllowUserToDeleteRows = False
        dgvInputs.RowHeadersVisible = False
        dgvInputs.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvInputs.Font = New Font("Source Sans Pro", 14)
        dgvInputs.Columns.Add(New DataGridViewTextBoxColumn With {.ReadOnly = True})
        dgvInputs.Columns.Add(New DataGridViewTextBoxColumn)
        dgvInputs.Columns.Add(New DataGridViewComboBoxColumn)
        dgvInputs.Columns.Add(New DataGridViewTextBoxColumn With {.ValueType = GetType(Single)})
        dgvInputs.Columns.Add(New DataGridViewTextBoxColumn With {.ValueType = GetType(Single)})
        Controls.Add(dgvInputs)
        Controls.Add(btnApply)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' As a workspace tab (recipes menu) nothing else fills the table; the wizard step does through UpdateLanguage too.
        UpdateLanguage()
    End Sub

    ''' <summary>As a workspace tab the table fills the workspace.</summary>
    Public Function WantFill() As Boolean Implements BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function

    Private ReadOnly Property Ai As AiObject
        Get
            Return Globals.GlobalAiObj
        End Get
    End Property

    Public Sub UpdateLanguage()
        btnApply.Text = LanguageI18N.I18N_Apply
        dgvInputs.Columns(ColId).HeaderText = LanguageI18N.I18N_Pin
        dgvInputs.Columns(ColDescription).HeaderText = LanguageI18N.I18N_SignalName
        dgvInputs.Columns(ColType).HeaderText = LanguageI18N.I18N_Status
        dgvInputs.Columns(ColSpan).HeaderText = LanguageI18N.I18N_Maximum
        dgvInputs.Columns(ColOffset).HeaderText = LanguageI18N.I18N_zoffset
        Dim typeColumn = DirectCast(dgvInputs.Columns(ColType), DataGridViewComboBoxColumn)
        _typeTexts = [Enum].GetValues(GetType(AiObject.AiType)).Cast(Of AiObject.AiType).Select(Function(t) AiObject.GetTypeText(t)).ToList()
        typeColumn.DataSource = _typeTexts
        _LoadRows()
    End Sub

    Private Sub _LoadRows()
        _loading = True
        dgvInputs.Rows.Clear()
        For iAi = 0 To Controller.Capabilities.aiCount(ValueSelector.PendingValue) - 1
            dgvInputs.Rows.Add(Ai.AiID(iAi), Ai.Description(iAi), _typeTexts(CInt(Ai._type(iAi).PendingUserValue)),
                               Ai._span(iAi).PendingUserValue, Ai._offset(iAi).PendingUserValue)
        Next
        _loading = False
    End Sub

    Private Sub dgvInputs_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvInputs.CellValueChanged
        If _loading OrElse e.RowIndex < 0 Then Return
        Dim value = dgvInputs.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        Select Case e.ColumnIndex
            Case ColDescription : Ai.Description(e.RowIndex) = CStr(value)
            Case ColType : Ai._type(e.RowIndex).PendingUserValue = _typeTexts.IndexOf(CStr(value))
            Case ColSpan : Ai._span(e.RowIndex).PendingUserValue = CSng(value)
            Case ColOffset : Ai._offset(e.RowIndex).PendingUserValue = CSng(value)
        End Select
        btnApply.Enabled = ValidateValues(False) Is Nothing AndAlso ParametersChanged()
        RaiseEvent ApplyEnable(btnApply.Enabled)
    End Sub

    ''' <summary>
    ''' Sends the pending values to the controller, then the calibration wizard measures the zero
    ''' offset of each input in use (its sample averages, in input order).
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        If ValidateValues(True) IsNot Nothing Then Return
        CommittableVarBase.Commit()
        btnApply.Enabled = False
        Using calibration As New frmWizAICalibration
            If calibration.ShowDialog() = DialogResult.OK Then
                Dim activeIndices = Ai.GetActiveIndices(ValueSelector.LiveValue).ToList
                For i = 0 To Math.Min(calibration.SampleAverages.Length, activeIndices.Count) - 1
                    Ai._offset(activeIndices(i)).PendingUserValue = calibration.SampleAverages(i)
                Next
                CommittableVarBase.Commit()
                _LoadRows()
            End If
        End Using
        RaiseEvent CalibrationDone()
    End Sub

    Private Sub dgvInputs_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvInputs.CurrentCellDirtyStateChanged
        ' The type combo takes effect at once, not only when the cell is left.
        If dgvInputs.IsCurrentCellDirty AndAlso TypeOf dgvInputs.CurrentCell Is DataGridViewComboBoxCell Then
            dgvInputs.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Nothing when every used input has a span above 0, else the message naming the first that
    ''' has not (shown too when showMessage).
    ''' </summary>
    Public Function ValidateValues(showMessage As Boolean) As String
        For iAi = 0 To Controller.Capabilities.aiCount(ValueSelector.PendingValue) - 1
            If Ai._type(iAi).PendingUserValue <> AiObject.AiType.NotUsed AndAlso Ai._span(iAi).PendingUserValue <= 0 Then
                Dim message = $"{LanguageI18N.I18N_dlgIMMInvalidRange}: {Ai.AiID(iAi)}"
                If showMessage Then MessageBox.Show(message)
                Return message
            End If
        Next
        Return Nothing
    End Function

    Public Function AllnotUsed() As Boolean
        For iAi = 0 To Controller.Capabilities.aiCount(ValueSelector.PendingValue) - 1
            If Ai._type(iAi).PendingUserValue <> AiObject.AiType.NotUsed Then Return False
        Next
        Return True
    End Function

    Public Function ParametersChanged() As Boolean
        For iAi = 0 To Controller.Capabilities.aiCount(ValueSelector.PendingValue) - 1
            If Ai._type(iAi).PendingUserValue <> Ai._type(iAi).UserValue OrElse
               Ai._span(iAi).PendingUserValue <> Ai._span(iAi).UserValue OrElse
               Ai._offset(iAi).PendingUserValue <> Ai._offset(iAi).UserValue Then Return True
        Next
        Return False
    End Function

    Public Sub KillMe()
        dgvInputs.Rows.Clear()
    End Sub
End Class
