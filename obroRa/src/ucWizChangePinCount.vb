' A wizard step for choosing how many pins the mold uses. While the step has a parent, it holds
' the chosen count in _currentPinCount, starting from giNumMotors. Each keypad entry is checked
' against 1 to giMaxMotors. On NextStep it applies the count: it shrinks or grows the pins, resets
' each pin to its default control mode and sequence, commits the motor count and saves the active
' setup under its own name. Cancel rolls back the wizard's changes instead.
Imports System.Resources
Imports obroRa.WizardForm
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class ucWizChangePinCount
    Inherits WizardStepControl

    Private _currentPinCount As Integer
    ReadOnly Property PinCount() As Integer
        Get
            Return Me._currentPinCount
        End Get
    End Property

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_TitleChangeNumberofPins
        End Get
    End Property

    Private Sub UpdateLanguage()
        lblMaxPins.Text = giMaxMotors.ToString()
        lblMaxPinsAvailable.Text = LanguageI18N.I18N_MaxPinsAvailable
        lblPinsOnMold.Text = LanguageI18N.I18N_PinsOnMold
        ' This reseeds the count every time the step gets a parent, so an entry that was never
        ' confirmed with NextStep is dropped.
        _currentPinCount = giNumMotors

        tboxMoldPins.sValue = _currentPinCount.ToString()

        tboxMoldPins.Prompt = String.Format(LanguageI18N.I18N_EnterNumberOfPins, giMaxMotors)
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        ' Removing the handler on detach keeps an offscreen step from handling keypad closes. Each
        ' new parenting adds it again.
        If Parent Is Nothing Then
            RemoveHandler KeyPadForm.KeyPadClosed, AddressOf KeyPadClosed
            Return
        End If

        If Not DesignMode Then
            UpdateLanguage()
            Helper.CenterInParent(tlpMain)
            AddHandler KeyPadForm.KeyPadClosed, AddressOf KeyPadClosed
        End If
    End Sub

    Private Sub KeyPadValueChanged(ByRef ucSource As ucSTDNumericInput)
        Try
            If ucSource Is tboxMoldPins Then
                ' A text that does not parse leaves the count unchanged and is reported through
                ' MessageBox.WillContinue.
                _currentPinCount = Integer.Parse(ucSource.Text)
            End If
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try
    End Sub


    Private Sub KeyPadClosed(ByRef ucSource As INumericInput)
        Try
            Dim pinNum As Integer = tboxMoldPins.sValue
            ' An unchanged value returns without a message. For example, with giMaxMotors = 24,
            ' entering 30 or 0 shows the error and keeps the previous count, while 12 is accepted.
            If pinNum = _currentPinCount Then Return

            If pinNum > giMaxMotors OrElse pinNum < 1 Then
                MessageBox.Show(String.Format(LanguageI18N.I18N_ErrorNumberOfPins, giMaxMotors), Windows.Forms.MessageBoxButtons.OK, Me)

            Else
                _currentPinCount = pinNum
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.MessageBoxButtons.OK, Me)
        End Try
    End Sub

    Public Overrides Sub PerformAction(ByVal e As CompletedEventArgs)
        If e.Action = Action.NextStep Then
            Me.ChangePinCount(gActiveSetup.Name, _currentPinCount)
        ElseIf e.Action = Action.Cancel Then
            frmMainWizard.RollbackChanges(Me)
        End If
        MyBase.PerformAction(e)
    End Sub

    Private Sub ChangePinCount(recipeName As String, pinCount As Integer)
        ' Only a count strictly below giNumMotors reduces pins. An equal count takes the
        ' IncreasePins path.
        If pinCount < giNumMotors Then
            Global.obroRa.ChangePinCount.ReducePins(pinCount)
        Else
            Global.obroRa.ChangePinCount.IncreasePins(pinCount)
        End If

        ' let's set each motors custom sequence to the default
        For i As Integer = 0 To pinCount - 1 Step 1
            ' This covers indices 0 to pinCount - 1, so 8 pins resets motors 0 to 7 and leaves
            ' higher indices untouched.
            Controller.SetToDefaultControlModeAndEnable(i)
            Controller.SetToDefaultSequence(i)
        Next

        ' The pending value only takes effect at Commit, so it must be set before Commit is
        ' called.
        Controller._num_motors.PendingUserValue = pinCount
        CommittableVarBase.Commit()

        ' If SaveAs fails, the setup is saved once and SaveAs is retried. The result of the retry
        ' is not checked.
        If (Not gActiveSetup.SaveAs(recipeName)) Then
            'Do again to force actualize
            gActiveSetup.Save(False)
            gActiveSetup.SaveAs(recipeName)
        End If
    End Sub

End Class
