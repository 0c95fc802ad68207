''' <summary>
''' Computes the on-screen bounds for a form, such as a message box, and applies them to the form
''' once, in the constructor. The bounds come from the first source that is available: an explicit
''' parent control, then the MessageBoxParent of the active form when that form implements
''' IMessageBoxManager, then the active form's own bounds, and finally the primary screen's working
''' area. Location and Size then report the values read back from the form.
''' </summary>
Public Class FormPositionProvider

    Public Sub New(ByRef currentForm As Form, activeForm As Form, parent As Control)

        _form = currentForm
        _activeForm = activeForm
        _parent = parent

        _positionAndSize = _GetPositionAndSize()

    End Sub

    Private Function _GetPositionAndSize() As Tuple(Of Point, Size)

        ' Manual start position is needed, or WinForms would ignore the Location set below when
        ' the form is shown.
        _form.StartPosition = FormStartPosition.Manual

        ' try to make sure form size is same is active form
        Dim msgMgr As IMessageBoxManager = Nothing

        If _activeForm IsNot Nothing Then
            msgMgr = TryCast(_activeForm, IMessageBoxManager)
        End If

        _SetFormSizeAndLocation(_form, msgMgr)

        ' When the setters were posted with BeginInvoke, they may not have run yet, so this tuple
        ' holds the form's bounds as they were at this moment.
        Return Tuple.Create(_form.Location, _form.Size)

    End Function

    Private Sub _SetFormSizeAndLocation(form As Form, messageBoxMgr As IMessageBoxManager)

        ' Form properties must be set on the UI thread, so the call is posted back to that thread.
        If form.InvokeRequired Then
            form.BeginInvoke(Sub() _SetFormSizeAndLocation(form, messageBoxMgr))
            Return
        End If

        Dim messageBoxParent As Control = Nothing

        If messageBoxMgr IsNot Nothing AndAlso messageBoxMgr.MessageBoxParent IsNot Nothing Then
            messageBoxParent = messageBoxMgr.MessageBoxParent
        End If

        Dim currentForm = form

        If _parent IsNot Nothing Then
            currentForm.Size = _parent.Size
            ' Uses the screen position of the parent's display area as the location, but the
            ' parent's full outer Size as the size.
            currentForm.Location = _parent.RectangleToScreen(_parent.DisplayRectangle).Location
        ElseIf messageBoxParent IsNot Nothing Then
            _SetFormSizeAndLocationWithMgr(form, messageBoxMgr)
        Else
            If _activeForm IsNot Nothing Then
                currentForm.Size = _activeForm.Size
                currentForm.Location = _activeForm.Location
            Else
                ' The fallback fills the primary screen's working area, which excludes the
                ' taskbar. Its Size is used, but the location is fixed at (0,0).
                currentForm.Size = Screen.PrimaryScreen.WorkingArea.Size
                currentForm.Location = New Point(0, 0)
            End If
        End If

        ' TopMost keeps the form above the form it is placed over. It is set only when this method
        ' runs directly rather than through the posted call.
        currentForm.TopMost = True

    End Sub

    Private Sub _SetFormSizeAndLocationWithMgr(form As Form, messageBoxMgr As IMessageBoxManager)

        ' Checks the message box parent's thread, because its size and screen rectangle are what
        ' get read here.
        If messageBoxMgr.MessageBoxParent.InvokeRequired Then
            messageBoxMgr.MessageBoxParent.BeginInvoke(Sub() _SetFormSizeAndLocationWithMgr(form, messageBoxMgr))
            Return
        End If

        Dim currentForm = form

        currentForm.Size = messageBoxMgr.MessageBoxParent.Size
        currentForm.Location = messageBoxMgr.MessageBoxParent.RectangleToScreen(messageBoxMgr.MessageBoxParent.DisplayRectangle).Location

    End Sub

    Public ReadOnly Property Location() As Point
        Get
            Return _positionAndSize.Item1
        End Get
    End Property

    Public ReadOnly Property Size() As Size
        Get
            Return _positionAndSize.Item2
        End Get
    End Property

#Region " PRIVATE "

    Private _parent As Control
    Private _form As Form
    Private _activeForm As Form
    Private _positionAndSize As Tuple(Of Point, Size)

#End Region


End Class
