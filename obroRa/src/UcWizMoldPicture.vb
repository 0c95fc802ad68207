' Provides a wizard step where the user picks the mold image source: camera, file or a blank
' image. Each time the control gets a parent, it localizes its texts, preselects the option that
' matches the shared frmMainWizard.PicSource, and attaches click handlers once so that later picks
' write back to that setting. On Next or Finish with Blank chosen, it saves a white bitmap to
' disk, sets its path as the pending mold image and commits. Cancel hands rollback to the main
' wizard.
Imports RALBETO.Framework.Plotting
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.Threading
Imports RALBETO.Framework.Core.UI
Imports System.IO
Imports obroRa.LanguageI18N

Public Class ucWizMoldPicture
    Inherits WizardForm.WizardStepControl

    Private WithEvents _recipeSvc As IRecipeSvc
    ''' <summary>
    ''' Becomes True once the option click handlers are attached, and stays True for the life of the
    ''' control.
    ''' </summary>
    Private _optionHandlersAdded As Boolean

    Public Overrides ReadOnly Property Title As String
        Get
            Return I18N_TitleNewRecipe & " - " & I18N_TitleMoldImage
        End Get
    End Property

    Private Sub UpdateLanguage()
        WizMoldPictureInstructions1.Text = I18N_WizMoldPictureInstructions1
        WizMoldPictureInstructions2.Text = I18N_WizMoldPictureInstructions2
        WizMoldPictureOptionCamera.Text = I18N_WizMoldPictureOptionCamera
        WizMoldPictureOptionFromFile.Text = I18N_WizMoldPictureOptionFromFile
        WizMoldPictureOptionBlank.Text = I18N_WizMoldPictureOptionBlank
    End Sub

    ''' <summary>
    ''' Paints a bitmap of MoldMap.StdSize white, saves it as "clearImage" under sMoldSetupPath and
    ''' returns that path.
    ''' </summary>
    Public Function SetToDefaultImage() As String
        Dim bmpClearImage = New Bitmap(MoldMap.StdSize.Width, MoldMap.StdSize.Height)

        Dim sMoldImagePath = Path.Combine(sMoldSetupPath, "clearImage")

        Dim gPnt As Graphics = Graphics.FromImage(bmpClearImage)
        gPnt.Clear(Color.White)
        gPnt.Dispose()
        bmpClearImage.Save(sMoldImagePath)
        bmpClearImage.Dispose()

        Return sMoldImagePath
    End Function

    Public Overrides Sub PerformAction(ByVal e As WizardForm.CompletedEventArgs)
        If (e.Action = WizardForm.Action.NextStep) Or (e.Action = WizardForm.Action.Finish) Then
            If (frmMainWizard.PicSource = frmMainWizard.PicSourceType.Blank) Then
                ' Only the Blank choice is acted on here; Camera and FromFile set nothing in this
                ' step.
                gActiveSetup.MoldImage.PendingUserValue = SetToDefaultImage()
                ' The commit runs before MyBase.PerformAction, so the new image path is committed
                ' before the base step handling.
                CommittableVarBase.Commit()
            End If
        ElseIf (e.Action = WizardForm.Action.Cancel) Then
            frmMainWizard.RollbackChanges(Me)
        End If

        MyBase.PerformAction(e)
    End Sub

    Private Sub ucWizMoldPicture_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' ParentChanged also fires when the control is detached; Parent is then Nothing and
        ' nothing is done.
        If Parent Is Nothing Then
            Return
        End If

        If Not DesignMode Then
            UpdateLanguage()
            Select Case frmMainWizard.PicSource
                Case frmMainWizard.PicSourceType.Camera
                    WizMoldPictureOptionCamera.IsSelected = True
                Case frmMainWizard.PicSourceType.FromFile
                    WizMoldPictureOptionFromFile.IsSelected = True
                Case frmMainWizard.PicSourceType.Blank
                    WizMoldPictureOptionBlank.IsSelected = True
                ' Any other PicSource value falls back to showing Camera as selected.
                Case Else
                    WizMoldPictureOptionCamera.IsSelected = True
            End Select

            ' ParentChanged can fire on every re-attach, so without this flag each visit would add
            ' another handler per option.
            If Not _optionHandlersAdded Then
                AddHandler WizMoldPictureOptionCamera.Click, Sub(s, ev) frmMainWizard.PicSource = frmMainWizard.PicSourceType.Camera
                AddHandler WizMoldPictureOptionFromFile.Click, Sub(s, ev) frmMainWizard.PicSource = frmMainWizard.PicSourceType.FromFile
                AddHandler WizMoldPictureOptionBlank.Click, Sub(s, ev) frmMainWizard.PicSource = frmMainWizard.PicSourceType.Blank
                _optionHandlersAdded = True
            End If

            pnlMain.CenterInParent()
        End If

    End Sub
End Class
