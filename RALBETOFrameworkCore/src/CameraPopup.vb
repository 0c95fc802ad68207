Imports RALBETO.Framework.Core.UI

''' <summary>
''' The camera with the buttons around it: a snapped picture is offered with Retry / OK
''' (PicTaken is raised when it is taken); OK and Cancel set Result and raise Closed. In a wizard
''' (isWizard) the wizard's own buttons take the place of OK / Cancel.
''' </summary>
Public Class CameraPopup
    Inherits UserControl

    Public Event PicTaken(cam As CameraPopup)
    Public Event Retry()
    Public Event Closed(sender As Object, e As EventArgs)

    Public Property Result As DialogResult = DialogResult.None

    Private _isWizard As Boolean
    Public Property isWizard As Boolean
        Get
            Return _isWizard
        End Get
        Set(value As Boolean)
            _isWizard = value
            btnOk.Visible = Not value
            btnCancel.Visible = Not value
        End Set
    End Property

    Private WithEvents _camera As New Camera
    Private WithEvents btnRetry As New ActionButton
    Private WithEvents btnOk As New ActionButton
    Private WithEvents btnCancel As New ActionButton

    Public ReadOnly Property Image As Image
        Get
            Return _camera.Image
        End Get
    End Property

    Public Sub New()
        ' The camera's designed 800 x 800 above the button row.
        Size = New Size(800, 870)
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 70, .FlowDirection = FlowDirection.RightToLeft}
        For Each btn In {btnCancel, btnOk, btnRetry}
            btn.Size = New Size(200, 60)
            buttons.Controls.Add(btn)
        Next
        btnRetry.Enabled = False
        btnOk.Enabled = False
        _camera.Dock = DockStyle.Fill
        Controls.Add(_camera)
        Controls.Add(buttons)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        btnRetry.Text = LanguageI18N.I18N_Retry
        btnOk.Text = LanguageI18N.I18N_OK
        btnCancel.Text = LanguageI18N.I18N_Cancel
    End Sub

    Private Sub _camera_ImageTaken(sender As Object, e As EventArgs) Handles _camera.ImageTaken
        btnRetry.Enabled = True
        btnOk.Enabled = True
        RaiseEvent PicTaken(Me)
    End Sub

    Private Sub btnRetry_Click(sender As Object, e As EventArgs) Handles btnRetry.Click
        btnRetry.Enabled = False
        btnOk.Enabled = False
        _camera.ResumeLiveFeed()
        RaiseEvent Retry()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Result = DialogResult.OK
        RaiseEvent Closed(Me, EventArgs.Empty)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Result = DialogResult.Cancel
        RaiseEvent Closed(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Stops the camera before the popup goes away.
    ''' </summary>
    Public Sub KillMe()
        _camera.Dispose()
    End Sub
End Class
