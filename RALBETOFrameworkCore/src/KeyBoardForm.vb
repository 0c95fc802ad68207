Public Class KeyBoardForm
    Private Shared _keyBoardForm As KeyBoardForm = Nothing
    Private Shared ReadOnly Property _KeyboardInstance As KeyBoardForm
        Get
            ' One shared form serves every call and is rebuilt only after disposal, so each
            ' setting must be rewritten on every call or the previous caller's value stays.
            If _keyBoardForm Is Nothing OrElse _keyBoardForm.IsDisposed Then
                _keyBoardForm = New KeyBoardForm
                _keyBoardForm.TopMost = True
            End If
            Return _keyBoardForm
        End Get
    End Property



    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        ' Selecting all text means the first key typed replaces the initial value.
        ValueTextBox.Focus()
        ValueTextBox.Select(0, ValueTextBox.Text.Length)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub ValueTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles ValueTextBox.KeyDown
        ' Only the unshifted period key is blocked; Shift plus the same key still passes.
        If e.KeyCode = Keys.OemPeriod And e.Modifiers <> Keys.Shift And Not UcKeyBoard1.EnablePeriod Then
            'no ability to add extra decimals from keyboard
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub ValueTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles ValueTextBox.TextChanged
        ' When validation fails the text was already reverted, so width and OK state are left as
        ' they were.
        If _ValidateText() Then
            If ValueTextBox.Text.Contains(".") And Not UcKeyBoard1.EnablePeriod Then
                'single period possible but it's not allowed, so revert it back
                _ValueTextBoxUndo()
            End If

            If _IsMultiPart Then
                'we try to set the width of the textbox to the size of the text
                Static gr As Graphics = ValueTextBox.CreateGraphics
                ValueTextBox.Width = gr.MeasureString(ValueTextBox.Text, ValueTextBox.Font).Width
                ' The box never shrinks below 100 pixels, even when the text is empty.
                If ValueTextBox.Width < 100 Then
                    ValueTextBox.Width = 100
                End If
            End If
            ' OK is disabled while the value is empty.
            btnOK.Enabled = (ValueTextBox.Text.Length > 0)
        End If
    End Sub

    ''' <summary>
    ''' Validates the content of the TextBox. Must be called before saving the value if you want to enable validation.
    ''' </summary>
    ''' <returns>True if validation successful, false if it fails.</returns>
    Private Function _ValidateText() As Boolean
        ' A rejected value is undone to the previous text; if nothing can be undone, the rejected
        ' text stays.
        If _Validator IsNot Nothing AndAlso Not _Validator.Invoke(ValueTextBox.Text) Then
            _ValueTextBoxUndo()
            Return False
        End If
        Return True
    End Function
    Private Sub _ValueTextBoxUndo()
        If ValueTextBox.CanUndo Then
            ValueTextBox.Undo()
            ' A TextBox undo toggles between the last two states, so clearing the buffer stops a
            ' later undo from restoring the rejected text.
            ValueTextBox.ClearUndo()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the on-screen keyboard acts like OK, and setting DialogResult closes the modal
    ''' dialog.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, UcKeyBoard1.EnterPressed
        If btnOK.Enabled Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub _RemoveLockedParts()
        For Each OldBox As Control In ValueTextBoxFlowLayoutPanel.Controls.Cast(Of Control).ToList
            If OldBox IsNot ValueTextBox Then
                Dim OldFont As Font = OldBox.Font
                OldBox.Dispose()
                OldFont.Dispose()
            End If
        Next
    End Sub

    Private Sub _FitValueTextBoxToPanel(sender As Object, e As EventArgs)
        ' Width follows the panel minus its padding, e.g. 1374 - 3 - 3 = 1368
        ' pixels.
        ValueTextBox.Width =
                ValueTextBoxFlowLayoutPanel.Width -
                ValueTextBoxFlowLayoutPanel.Padding.Left -
                ValueTextBoxFlowLayoutPanel.Padding.Right
    End Sub

    ''' <summary>
    ''' <para>Shows a numeric Keyboard.</para>
    ''' </summary>
    ''' <param name="initialValue">Value initially shown in ValueTextBox. Must be always populated. If isMultipart = True, it consist of parts separated by char "-".</param>    
    ''' <param name="promptString">Text shown in PromptLabel.text</param>
    ''' <param name="parent">The window which is calling down the keyboard. if null, then active form will be used.</param>
    ''' <param name="maxLength">Maximum number of characters to be handled. No limit if zero or not given.</param>
    ''' <param name="isPassword">Used to hide / view typed characters. False if not given or value is false.</param>
    ''' <param name="allowSpecialCharacters">Used to allow or disallow special characters, including the space and dash characters. Default: False</param>
    ''' <param name="validator">A function reference that validates input into the ValueTextBox</param>    
    ''' <returns>DialogResult </returns>
    Public Shared Function ShowKeyBoard(initialValue As String, promptString As String, Optional parent As Control = Nothing,
                                        Optional maxLength As Integer = Int32.MaxValue, Optional isPassword As Boolean = False,
                                        Optional allowSpecialCharacters As Boolean = False, Optional disableParts As Boolean() = Nothing,
                                        Optional partsSeparator As String = Nothing, Optional enablePeriod As Boolean = True,
                                        Optional validator As Func(Of String, Boolean) = Nothing) As System.Windows.Forms.DialogResult


        With _KeyboardInstance
            ._Validator = validator

            .PromptLabel.Text = promptString
            .UcKeyBoard1.IsPassword = isPassword
            .UcKeyBoard1.AllowSpecialCharacters = allowSpecialCharacters
            .UcKeyBoard1.EnablePeriod = enablePeriod

            ._DisableParts = disableParts
            ._PartsSeparator = partsSeparator

            ' Multi-part mode needs disableParts with at least two entries; null or a single entry
            ' gives one plain box.
            If ._IsMultiPart Then
                RemoveHandler .ValueTextBoxFlowLayoutPanel.SizeChanged, AddressOf ._FitValueTextBoxToPanel
                ._RemoveLockedParts()
                ' This also removes the designer ValueTextBox; the loop adds it back for the
                ' editable part.
                .ValueTextBoxFlowLayoutPanel.Controls.Clear()
                ' Empty pieces are dropped, so "10--30" with "-" yields two parts, and later parts
                ' shift against disableParts.
                ._ValueParts = initialValue.Split({._PartsSeparator}, StringSplitOptions.RemoveEmptyEntries).ToList
                Dim EnumDisablePart As IEnumerator(Of Boolean) = ._DisableParts.AsEnumerable.GetEnumerator
                Dim EnumValuePart As IEnumerator(Of String) = ._ValueParts.GetEnumerator
                Dim TBC As TextBox

                ' The loop stops at the shorter of the two sequences, so surplus parts or flags
                ' are ignored.
                While EnumDisablePart.MoveNext And EnumValuePart.MoveNext
                    If Not EnumDisablePart.Current Then
                        ' The Value getter writes back only the first False position, so exactly
                        ' one part is meant to be editable.
                        .ValueTextBox.Text = EnumValuePart.Current
                        TBC = .ValueTextBox
                    Else
                        '.ValueTextbox is a design component and belongs to a container itself so it must not be copied
                        TBC = _GetNewValueTextBox(EnumValuePart.Current)
                        TBC.Enabled = False
                    End If

                    .ValueTextBoxFlowLayoutPanel.Controls.Add(TBC)
                End While
            Else
                ._RemoveLockedParts()
                If Not .ValueTextBoxFlowLayoutPanel.Controls.Contains(.ValueTextBox) Then
                    .ValueTextBoxFlowLayoutPanel.Controls.Add(.ValueTextBox)
                End If
                ' MaxLength is applied only in single-part mode.
                Value = initialValue
                .ValueTextBox.MaxLength = maxLength
                RemoveHandler .ValueTextBoxFlowLayoutPanel.SizeChanged, AddressOf ._FitValueTextBoxToPanel
                AddHandler .ValueTextBoxFlowLayoutPanel.SizeChanged, AddressOf ._FitValueTextBoxToPanel
            End If

            Dim PositionProvider As New FormPositionProvider(_KeyboardInstance, Form.ActiveForm, parent)
            ' ShowDialog throws on a form that is already visible.
            .Visible = False
            Return .ShowDialog
        End With
    End Function


#Region "MultiPart TextBox Controllers"
    Public Shared Property Value As String
        Get
            'only editable element must go to ValueTextBox.Text, priors array elements having TextBox control have to be set at initialization point.
            If _keyBoardForm._IsMultiPart Then
                ' Parts "10", "20", "30" with "-" and the middle one edited to "25" give
                ' "10-25-30".
                Dim Index = _KeyboardInstance._DisableParts.ToList.IndexOf(False)
                _KeyboardInstance._ValueParts(Index) = _KeyboardInstance.ValueTextBox.Text
                Return _KeyboardInstance._ValueParts.Aggregate(
                    Function(c, n) c + _KeyboardInstance._PartsSeparator + n)
            Else
                Return _KeyboardInstance.ValueTextBox.Text
            End If

        End Get
        Set(value As String)
            _KeyboardInstance.ValueTextBox.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Create a new textbox for inclusion in multipart textbox control.
    ''' </summary>
    ''' <param name="content">The caption of the new textbox</param>
    Private Shared Function _GetNewValueTextBox(content As String) As TextBox
        Dim ValueTextBox As New TextBox() With {
            .Anchor = System.Windows.Forms.AnchorStyles.Left,
            .BackColor = System.Drawing.Color.White,
            .BorderStyle = System.Windows.Forms.BorderStyle.None,
            .Font = New System.Drawing.Font("Source Sans Pro", 27.0!, System.Drawing.FontStyle.Bold),
            .Location = New System.Drawing.Point(3, 3),
            .Margin = New System.Windows.Forms.Padding(0),
            .Name = "ValueTextBox",
            .Size = New System.Drawing.Size(168, 46),
            .TabIndex = 0,
            .Text = content
        }
        Using gr As Graphics = ValueTextBox.CreateGraphics
            ' Locked parts are sized to their text with no 100-pixel floor.
            ValueTextBox.Width = gr.MeasureString(ValueTextBox.Text, ValueTextBox.Font).Width
        End Using
        Return ValueTextBox
    End Function

    Public Shared Property Prompt As String
        Get
            Return _KeyboardInstance.PromptLabel.Text
        End Get
        Set(value As String)
            _KeyboardInstance.PromptLabel.Text = value
        End Set
    End Property

    Private Property _ValueParts As List(Of String)

    Private ReadOnly Property _IsMultiPart As Boolean
        Get
            Return _DisableParts IsNot Nothing AndAlso _DisableParts.Count > 1
        End Get
    End Property

    Private _Validator As Func(Of String, Boolean) = Nothing
#End Region

#Region "MultiPart TextBox"
    Private Property _DisableParts As Boolean()
    Private Property _PartsSeparator As String
#End Region
End Class
