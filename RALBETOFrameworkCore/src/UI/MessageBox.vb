Imports System.Windows.Forms
Imports RALBETO.Framework.Core.UI


Namespace UI
''' <summary>
''' Modal dialog with a styled message label and a row of large buttons, returning the DialogResult
''' of the button the user clicks; the shared Show functions are its entry points.
''' </summary>
Public Class MessageBox

#Region "Fields"
    ''' <summary>
    ''' One font instance shared by every button of a dialog; Show disposes it only after the form
    ''' itself has been disposed.
    ''' </summary>
    Private _buttonFont As Font

    ''' <summary>
    ''' Minimum button size of 250 by 60; because CreateButton turns AutoSize off and uses GrowOnly,
    ''' buttons never shrink below this.
    ''' </summary>
    Private _buttonMinSize As Size
#End Region

    ''' <summary>
    ''' Base constructor that every other constructor chains to, so the colours and both button
    ''' fields are set before any button is created.
    ''' </summary>
    Private Sub New()

        InitializeComponent()

        Me.BackColor = UiStyles.PaleBackgroundColor
        tlpMain.BackColor = UiStyles.PaleBackgroundColor
        lblMsg.BackColor = UiStyles.PaleBackgroundColor
        flpButtons.BackColor = UiStyles.PaleBackgroundColor

        _buttonMinSize = New Size(250, 60)
        ' The size is in pixels because of GraphicsUnit.Pixel, not in points.
        _buttonFont = New Font("Source Sans Pro", 27.75F, FontStyle.Regular, GraphicsUnit.Pixel, Byte.MinValue)
    End Sub

    Private Sub New(ByVal msg As String, ByVal buttons As MessageBoxButtons, Optional ByVal emphasizeMsg As Boolean = False)

        ' Must run first, because CreateButtons reads _buttonFont and _buttonMinSize, which would
        ' otherwise still be Nothing.
        MyClass.New()

        lblMsg.Text = msg

        If (emphasizeMsg) Then
            lblMsg.ForeColor = Color.Red
            ' Scales the current label font by one and a half, so a 10 point font becomes 15 point
            ' bold; Show disposes this font afterwards.
            Dim f = New Font(lblMsg.Font.FontFamily, (lblMsg.Font.SizeInPoints * 1.5F), FontStyle.Bold)
            lblMsg.Font = f
        End If

        'add the buttons
        Dim b = CreateButtons(buttons)

        'search the default button
        If (b.Count > 0) Then Me.AcceptButton = b(0)
        'search the escape (cancel) button
        For Each x In b
            ' Enter goes to the first created button, which for OKCancel, RetryCancel and
            ' YesNoCancel is the Cancel button. Escape goes to the first button returning Cancel;
            ' OK and YesNo have none, so CancelButton stays unset.
            If (x.DialogResult = DialogResult.Cancel) Then
                Me.CancelButton = x
                Exit For
            End If
        Next

        ' The flow panel shows the buttons in the order CreateButtons returned them.
        flpButtons.Controls.AddRange(b.ToArray)
    End Sub

    Public Sub New(ByVal msg As String, ByVal customButtons As IEnumerable(Of Button))
        MyClass.New()

        lblMsg.Text = msg

        ' The given buttons serve only as templates: their Text and DialogResult are copied into
        ' freshly styled buttons, and no Accept or Cancel button is assigned.
        flpButtons.Controls.AddRange(customButtons.Select(Function(b) As Button
                                                              Dim x = CreateButton(b.Text, b.DialogResult)
                                                              x.AutoSize = True
                                                              Return x
                                                          End Function).ToArray)
    End Sub

    ''' <summary>
    ''' Lists the negative or cancel choice first and the affirmative one last. Values without a
    ''' case, such as AbortRetryIgnore, throw.
    ''' </summary>
    Protected Overridable Function CreateButtons(buttons As MessageBoxButtons) As Button()
        Dim r = New List(Of Button)

        Select Case buttons
            Case MessageBoxButtons.OK
                r.Add(CreateButton(LanguageI18N.I18N_OK, DialogResult.OK))
            Case MessageBoxButtons.OKCancel
                r.Add(CreateButton(LanguageI18N.I18N_Cancel, DialogResult.Cancel))
                r.Add(CreateButton(LanguageI18N.I18N_OK, DialogResult.OK))
            Case MessageBoxButtons.RetryCancel
                r.Add(CreateButton(LanguageI18N.I18N_Cancel, DialogResult.Cancel))
                r.Add(CreateButton(LanguageI18N.I18N_Retry, DialogResult.Retry))
            Case MessageBoxButtons.YesNo
                r.Add(CreateButton(LanguageI18N.I18N_No, DialogResult.No))
                r.Add(CreateButton(LanguageI18N.I18N_Yes, DialogResult.Yes))
            Case MessageBoxButtons.YesNoCancel
                r.Add(CreateButton(LanguageI18N.I18N_Cancel, DialogResult.Cancel))
                r.Add(CreateButton(LanguageI18N.I18N_No, DialogResult.No))
                r.Add(CreateButton(LanguageI18N.I18N_Yes, DialogResult.Yes))
            Case Else
                Throw New NotImplementedException($"Unsupported buttons {buttons}")
        End Select

        Return r.ToArray
    End Function

    ''' <summary>
    ''' Creates one dialog button with the shared font and minimum size, and a margin of 15 on the
    ''' left and 20 at the bottom.
    ''' </summary>
    Protected Function CreateButton(text As String, result As DialogResult) As Button
        Return New ActionButton() With
                {
                    .AutoSize = False,
                    .AutoSizeMode = AutoSizeMode.GrowOnly,
                    .BackColor = Color.LightGray,
                    .DialogResult = result,
                    .Font = _buttonFont,
                    .Margin = New Padding(15, 0, 0, 20),
                    .MinimumSize = _buttonMinSize,
                    .Text = text
                }
    End Function

    Public Shared Function Show(msg As String) As DialogResult
        ' This and the following overloads fill in no parent and no emphasis, then forward to the
        ' four-argument Show.
        Return Show(msg, MessageBoxButtons.OK)
    End Function

    Public Shared Function Show(msg As String, buttons As System.Windows.Forms.MessageBoxButtons) As DialogResult
        Return Show(msg, buttons, CType(Nothing, Control), False)
    End Function

    Public Shared Function Show(msg As String, buttons As System.Windows.Forms.MessageBoxButtons, parent As Control) As DialogResult
        Return Show(msg, buttons, parent, False)
    End Function

    Public Shared Function Show(msg As String, buttons As System.Windows.Forms.MessageBoxButtons, emphasize As Boolean) As DialogResult
        Return Show(msg, buttons, CType(Nothing, Control), emphasize)
    End Function

    ''' <summary>
    ''' Builds the dialog, hands it to FormPositionProvider together with the active form and
    ''' parent, and shows it modally. Cleanup in Finally runs even if ShowDialog throws.
    ''' </summary>
    Public Shared Function Show(msg As String, buttons As System.Windows.Forms.MessageBoxButtons, parent As Control, emphasize As Boolean) As DialogResult
        Dim c = New MessageBox(msg, buttons, emphasize)
        Dim fpp = New FormPositionProvider(c, ActiveForm, parent)
        Try
            Return c.ShowDialog(parent)
        Finally
            ' The fonts are disposed only after the form and the controls that use them.
            Dim msgFont = c.lblMsg.Font
            c.Dispose()
            c._buttonFont.Dispose()
            ' The label owns its own font only when emphasize created one in the constructor.
            If emphasize Then msgFont.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same as the four-argument Show, except that the caller passes the form given to
    ''' FormPositionProvider instead of ActiveForm.
    ''' </summary>
    Public Shared Function Show(msg As String, buttons As System.Windows.Forms.MessageBoxButtons, parent As Control, emphasize As Boolean, form As Form) As DialogResult
        Dim c = New MessageBox(msg, buttons, emphasize)
        Dim fpp = New FormPositionProvider(c, form, parent)
        Try
            Return c.ShowDialog(parent)
        Finally
            Dim msgFont = c.lblMsg.Font
            c.Dispose()
            c._buttonFont.Dispose()
            If emphasize Then msgFont.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Shows the custom-button dialog without an owner. Only the button font is disposed, because
    ''' this constructor never replaces the label font.
    ''' </summary>
    Public Shared Function Show(msg As String, buttons As IEnumerable(Of Button))
        Dim c = New MessageBox(msg, buttons)
        Dim fpp = New FormPositionProvider(c, ActiveForm, Nothing)
        Try
            Return c.ShowDialog
        Finally
            c.Dispose()
            c._buttonFont.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds a multi-line internal-error notice ending with the exception text and shows it with a
    ''' single OK button.
    ''' </summary>
    Public Shared Sub WillContinue(ex As Exception)
        Show(LanguageI18N.I18N_InternalError + Environment.NewLine _
             + Helper.MsgWhereAmI(1) + Environment.NewLine _
             + LanguageI18N.I18N_ProgramWillContinue + Environment.NewLine _
             + LanguageI18N.I18N_ErrorMessage + Environment.NewLine _
             + ex.Message)
    End Sub

    ''' <summary>
    ''' Same notice as the exception overload, but it ends with the given reason text.
    ''' </summary>
    Public Shared Sub WillContinue(reason As String)
        Show(LanguageI18N.I18N_InternalError + Environment.NewLine _
             + Helper.MsgWhereAmI(1) + Environment.NewLine _
             + LanguageI18N.I18N_ProgramWillContinue + Environment.NewLine _
             + LanguageI18N.I18N_ErrorMessage + Environment.NewLine _
             + reason)
    End Sub
End Class
End Namespace
