''' <summary>
''' A yes/no print confirmation control that copies its caption properties into its label and
''' buttons on Load, then resizes itself to its parent's size, so the captions must be set and a
''' parent must exist before it loads. Each button reports the choice one of two ways: inside a
''' workspace it raises CloseDialog carrying OK or Cancel, and outside one it stores the choice in
''' Result first and then raises Close, so handlers can read Result.
''' </summary>
Public Class PrintDialog
    Implements IOutOfWorkspace

    Private Sub PrintDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _I18NUpdate()

        Me.Size = Me.Parent.Size
    End Sub

    Private Sub _I18NUpdate()
        DefaultPrinterLabel.Text = DefaultPrinterLabelText
        ConfirmationMessage.Text = ConfirmationMessageText
        YesButton.Text = YesButtonText
        NoButton.Text = NoButtonText
    End Sub

    Public Event CloseDialog(result As DialogResult)

    Public Event Close As IOutOfWorkspace.CloseEventHandler Implements IOutOfWorkspace.Close

    Public Property ConfirmationMessageText As String
    Public Property DefaultPrinterLabelText As String

    Public Property YesButtonText As String
    Public Property NoButtonText As String

    Public Property Result As DialogResult

    Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        If UI.BaseWorkspaceForm.IsInWorkspace Then
            RaiseEvent CloseDialog(DialogResult.OK)
        Else
            Result = DialogResult.OK
            RaiseEvent Close(Me, New EventArgs())
        End If
    End Sub

    Private Sub NoButton_Click(sender As Object, e As EventArgs) Handles NoButton.Click
        If UI.BaseWorkspaceForm.IsInWorkspace Then
            RaiseEvent CloseDialog(DialogResult.Cancel)
        Else
            Result = DialogResult.Cancel
            RaiseEvent Close(Me, New EventArgs())
        End If
    End Sub
End Class
