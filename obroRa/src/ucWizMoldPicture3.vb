' Wizard page that takes the mold picture with a CameraPopup. Each time the page gets a parent, a
' fresh popup is created, centered and hooked up; when the page loses its parent, the popup is
' unhooked, killed and disposed. When the popup reports a picture, camera_PicTaken saves it under
' sMoldSetupPath with a .png name not yet in use. It then commits that path to
' gActiveSetup.MoldImage and re-enables the buttons. Next stays disabled from attach until a
' picture is saved, and Retry disables it again.
Imports System.IO
Imports RALBETO.Framework.Core

Public Class ucWizMoldPicture3

    Private WithEvents timer As New Timer
    Private _ImageFile As String = String.Empty
    Private WithEvents btnTryAgain As UI.ActionButton

    Private camera As CameraPopup

    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_TitleTakePicture
        End Get
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.btnTryAgain = New RALBETO.Framework.Core.UI.ActionButton()

        Me.btnTryAgain.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnTryAgain.AutoSize = True
        Me.btnTryAgain.BackColor = System.Drawing.Color.White
        Me.btnTryAgain.Enabled = False
        Me.btnTryAgain.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTryAgain.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnTryAgain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnTryAgain.Location = New System.Drawing.Point(331, 9)
        Me.btnTryAgain.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnTryAgain.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnTryAgain.Name = "btnTryAgain"
        Me.btnTryAgain.Size = New System.Drawing.Size(204, 60)
        Me.btnTryAgain.TabIndex = 1
        If Me.DesignMode Then
            Me.btnTryAgain.Text = LanguageI18N.I18N_TryAgain
        Else
            Me.btnTryAgain.Text = LanguageI18N.I18N_TryAgain
        End If
        Me.btnTryAgain.UseVisualStyleBackColor = False

        ' One-second interval for the timer field.
        timer.Interval = 1000

    End Sub

    Public Overrides Sub PerformAction(ByVal e As WizardForm.CompletedEventArgs)

        ' Only Cancel needs handling, since camera_PicTaken has already committed the image before
        ' Next can be pressed.
        If e.Action = WizardForm.Action.Cancel Then
            frmMainWizard.RollbackChanges(Me)
        End If
        MyBase.PerformAction(e)
    End Sub

    Private Sub ucWizMoldPicture3_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent IsNot Nothing Then
            CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton)
            camera = New CameraPopup()
            camera.isWizard = True
            Controls.Add(camera)
            UI.Helper.CenterInParent(camera)
            AddHandler camera.PicTaken, AddressOf camera_PicTaken
            ' Retrying discards the pending shot, so Next is turned off until the next PicTaken.
            AddHandler camera.Retry, AddressOf DisableNext
        Else
            ' Make sure to remove this handler as this object is only
            ' disposed when the app terminates
            RemoveHandler camera.PicTaken, AddressOf camera_PicTaken
            RemoveHandler camera.Retry, AddressOf DisableNext
            camera.KillMe()
            camera.Dispose()
        End If
    End Sub

    Private Sub DisableNext()
        CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton)
    End Sub

    Private Sub camera_PicTaken(cam As CameraPopup)
        Dim image As System.Drawing.Image = cam.Image
        ' The base name is the stored image path without folder or extension; when no image is set
        ' yet, it falls back to the setup name.
        Dim newName = Path.GetFileNameWithoutExtension(gActiveSetup.MoldImage.UserValue)
        If String.IsNullOrWhiteSpace(newName) Then
            newName = gActiveSetup.Name
        End If
        ' A trailing space and number is read as an earlier attempt counter: "Mold 3" splits into
        ' "Mold" and " 3", giving attempt 4, while "Mold" does not match and starts at attempt 1.
        Dim m = System.Text.RegularExpressions.Regex.Match(newName, "(.+)(\s[0-9]+)$")
        Dim attempt As Integer
        If m.Success AndAlso m.Groups(2).Success Then
            attempt = CInt(m.Groups(2).Value) + 1
            newName = m.Groups(1).Value
        Else
            attempt = 1
        End If
        ' Counts up past existing files; e.g. if Mold 4.png already exists, the picture goes to
        ' Mold 5.png, so an earlier image is never overwritten.
        While File.Exists(ConstructImageName(newName, attempt))
            attempt += 1
        End While
        Dim fileName = ConstructImageName(newName, attempt)
        image.Save(fileName)
        gActiveSetup.MoldImage.PendingUserValue = fileName
        CommittableVarBase.Commit()
        ' None leaves no button disabled, allowing Next now that a picture is committed.
        CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.None)
    End Sub

    Private Function ConstructImageName(baseName As String, attempt As Integer) As String
        ' Attempt 1 gets the bare name, e.g. Mold.png; later attempts append a space and the
        ' number, e.g. Mold 2.png, which is the form the regex in camera_PicTaken parses back.
        If attempt = 1 Then
            Return Path.Combine(sMoldSetupPath, String.Format("{0}.png", baseName))
        Else
            Return Path.Combine(sMoldSetupPath, String.Format("{0} {1}.png", baseName, attempt))
        End If
    End Function
End Class
