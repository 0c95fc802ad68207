' Attaches an invisible helper control to a host form and handles that form's navigation: showing
' child forms while the host is hidden, chained closing when a child closes with Abort, exit
' prompts, and connection-manager events. A child shown through ShowSubForm is held in a
' WithEvents field. Its Shown event hides the host, and its FormClosed event either raises
' SubFormClosed or shows the host again. Closing with Abort moves upward: each host that is not
' the splash screen closes itself with Abort in turn. Connection events are moved onto the UI
' thread and replace the host with a modal communications dialog.
Imports RALBETO.Framework.Core
Imports MessageBox = RALBETO.Framework.Core.UI.MessageBox

''' <summary>
''' A control to help centralize standard form functionality that is not handled during the form OnLoad. 
''' </summary>
''' <remarks>It appears that once the forms OnLoad method is called it gets stuck there and VS2008 can't 
''' get the designer to show anything. </remarks>
Public Class StandardFormHelper
    Inherits Control

#Region "Properties"
    Private WithEvents _subForm As Form = Nothing

    Private WithEvents _connectionMgr As ConnectionMgr = Nothing

    Private ReadOnly _manageConnection As Boolean

    ''' <summary>
    ''' Shared across all instances; each constructor takes the current value as its _id and then
    ''' increments it.
    ''' </summary>
    Private Shared _nextId As Integer = 0
    Private ReadOnly _id As Integer


#End Region

#Region "Events"

    Public Event SubFormClosed(ByVal sender As Object, ByVal e As SubFormClosedEventArgs)
    Public Event ResumeFromDisconnect(ByVal sender As Object, ByVal e As EventArgs)

#End Region

    Public Sub New(ByVal form As Form, Optional ByVal manageConnection As Boolean = True)
        MyBase.New()

        If Me.DesignMode Then Exit Sub

        _id = _nextId
        _nextId += 1
        _manageConnection = manageConnection

        ' Adding the helper to the form makes the form its Parent. This triggers OnParentChanged,
        ' which subscribes to the current connection manager when the connection is managed.
        form.WindowState = FormWindowState.Maximized
        form.Controls.Add(Me)
    End Sub

    Public Sub ShowSubForm(ByVal form As Form)
        If InvokeRequired Then
            ' When called from another thread, the call is re-posted to the UI thread and returns
            ' at once.
            BeginInvoke(New MethodInvoker(Sub() ShowSubForm(form)))
        Else
            ' Assigning the WithEvents field hooks this form's Shown and FormClosed events.
            ' Passing Parent as owner keeps the child above the host.
            _subForm = form
            _subForm.BringToFront()
            _subForm.Show(Parent)
        End If
    End Sub

    Public Function ExitToWindows(Optional ByVal getPassword As Boolean = True) As Boolean

        If getPassword Then
            ' If the password dialog is cancelled, the method returns False without asking for
            ' confirmation.
            If QueryForPassword() <> DialogResult.OK Then Return False
        End If

        If MessageBox.Show(LanguageI18N.I18N_QExitToWin, MessageBoxButtons.OKCancel, Parent) = DialogResult.OK Then
            ' The Abort result tells the chain of hosts to keep closing until the splash screen is
            ' reached.
            frmSplashScreen.ExitMode = frmSplashScreen.ExitType.Desktop
            CloseParent(DialogResult.Abort)
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub ExitToWindowsDirect()
        frmSplashScreen.ExitMode = frmSplashScreen.ExitType.Desktop
        CloseParent(DialogResult.Abort)

    End Sub

    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)

        If Parent Is Nothing Then Return
        ' Assigning the WithEvents field subscribes to Disconnected and RecipeChanged.
        If _manageConnection Then _connectionMgr = ConnectionMgr.Current
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        MyBase.OnHandleDestroyed(e)
        ' Clearing the WithEvents field detaches its handlers, so a destroyed control no longer
        ' receives connection events.
        _connectionMgr = Nothing
    End Sub

    Private Function QueryForPassword() As DialogResult
        Dim popUp As Form = New Form() With {
            .AutoSize = True,
            .AutoSizeMode = AutoSizeMode.GrowAndShrink,
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None,
            .StartPosition = FormStartPosition.CenterParent
        }
        Dim pad As KeyPad = New KeyPad(CoreEnum.StdUnitsEnum.metric, "", 0) With {
            .BorderStyle = BorderStyle.FixedSingle,
            .BackColor = Color.LightGray,
            .Location = New Point(0, 0),
            .Margin = Padding.Empty
        }

        popUp.Controls.Add(pad)
        ' Each entered value is checked against a fixed value and the MasterPwd setting. A wrong
        ' value shows an error and leaves the keypad open. A match sets DialogResult, which closes
        ' the modal popup.
        AddHandler pad.KeyPadValueChanged, Sub(text As String)
                                               If text <> "<MASTER_PASSWORD>" AndAlso text <> My.Settings.MasterPwd Then
                                                   MessageBox.Show(LanguageI18N.I18N_WrongPwd, MessageBoxButtons.OK, Parent)
                                               Else
                                                   popUp.DialogResult = DialogResult.OK
                                               End If
                                           End Sub

        AddHandler pad.KeyPadCancel, Sub() popUp.DialogResult = DialogResult.Cancel

        Return popUp.ShowDialog(Parent)

    End Function


    Public Class SubFormClosedEventArgs
        Inherits EventArgs

        Public ReadOnly DialogResult As DialogResult
        Public ReadOnly SubFormType As Type
        Public ReadOnly SubFormInstance As Form

        Public Sub New(ByVal subform As Form)
            ' The result is copied here, so handlers see the value the child had when it closed.
            DialogResult = subform.DialogResult
            SubFormType = subform.GetType()
            SubFormInstance = subform
        End Sub
    End Class

    Public Function PromptOnExit() As Boolean
        Dim retval As Boolean = False
        ' Outside LiveController mode, confirming also marks the exit as going to the desktop. In
        ' LiveController mode a different message is shown and ExitMode is left unchanged.
        If (TheRunMode <> RunMode.LiveController) Then

            If MessageBox.Show(LanguageI18N.I18N_Exit + " obroRa", MessageBoxButtons.OKCancel, Parent) = DialogResult.OK Then
                frmSplashScreen.ExitMode = frmSplashScreen.ExitType.Desktop
                retval = True
            End If

        Else
            retval = MessageBox.Show(LanguageI18N.I18N_msgExiteShopandShutdown, MessageBoxButtons.OKCancel, Parent) = DialogResult.OK
        End If
        If retval Then
            CloseParent(DialogResult.Abort)
        End If
        Return retval
    End Function

    Private Sub CloseParent(result As DialogResult)
        Try
            ' The splash screen is never closed here. Any exception, such as a Parent that is not
            ' a Form, is caught and ignored, so callers never see a failure.
            If Not IsParentRootForm() Then
                With DirectCast(Parent, Form)
                    .DialogResult = result
                    .Close()
                End With
            End If
        Catch
        End Try
    End Sub


    Private Sub subForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles _subForm.Shown
        Parent.Hide()
    End Sub

    Private Sub subForm_FormClosed(ByVal sender As Object, ByVal e As EventArgs) Handles _subForm.FormClosed
        _subForm = Nothing


        ' An Abort result from a child closes this host too, unless the host is the splash screen;
        ' the splash screen instead notifies listeners or shows itself again. SubFormClosedEvent
        ' is the event's backing delegate, so testing it for Nothing asks whether any handler is
        ' attached.
        If DirectCast(sender, Form).DialogResult = DialogResult.Abort Then
            If IsParentRootForm() Then
                If SubFormClosedEvent IsNot Nothing Then
                    RaiseEvent SubFormClosed(Me, New SubFormClosedEventArgs(DirectCast(sender, Form)))
                Else
                    Parent.Show()
                End If
            Else
                CloseParent(DialogResult.Abort)
            End If
        Else
            If SubFormClosedEvent IsNot Nothing Then
                RaiseEvent SubFormClosed(Me, New SubFormClosedEventArgs(DirectCast(sender, Form)))
            Else
                Parent.Show()
            End If
        End If
    End Sub

    Private Sub _connectionMgr_Disconnected(ByVal sender As Object, ByVal e As EventArgs) Handles _connectionMgr.Disconnected
        ' These checks avoid touching a host that is gone or has no handle. The visibility test
        ' runs on the UI thread, so only a host that is on screen shows the dialog.
        If Me.IsDisposed OrElse Parent Is Nothing OrElse Parent.IsDisposed OrElse Not Parent.IsHandleCreated Then Return
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(Sub() _connectionMgr_Disconnected(sender, e)))
        Else
            If Not Parent.Visible Then Return

            With New frmCommunicationsLost()
                Parent.Hide()
                ' Any result other than OK closes the host with that same result, so an Abort from
                ' the dialog cascades like any other Abort.
                If .ShowDialog <> DialogResult.OK Then
                    CloseParent(.DialogResult)
                Else
                    If ResumeFromDisconnectEvent IsNot Nothing Then
                        RaiseEvent ResumeFromDisconnect(Me, EventArgs.Empty)
                    Else
                        Parent.Show()
                    End If
                End If
            End With
        End If
    End Sub
    Private Sub _connectionMgr_RecipeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _connectionMgr.RecipeChanged
        If Me.IsDisposed OrElse Parent Is Nothing OrElse Parent.IsDisposed OrElse Not Parent.IsHandleCreated Then Return
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(Sub() _connectionMgr_RecipeChanged(sender, e)))
        Else
            If Not Parent.Visible Then Return
            ' The flag stays True while the dialog is open and is cleared only when the user
            ' confirms with OK.
            _pmac.Recipe_change = True
            With New frmCommunicationsLost()
                .Why = frmCommunicationsLost.CommLostCase.RecipeChanged
                Parent.Hide()
                If .ShowDialog <> DialogResult.OK Then
                    CloseParent(.DialogResult)
                Else

                    _pmac.Recipe_change = False
                    Parent.Show()
                End If
            End With
        End If
    End Sub

    Private Function IsParentRootForm() As Boolean
        Return TypeOf Parent Is frmSplashScreen
    End Function

End Class
