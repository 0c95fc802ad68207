Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

''' <summary>
''' Bottom bar that shows the newest status message. Messages are shared by every bar:
''' PostMessage shows a passing message, PostPersistentMessage one that stays until
''' RemovePersistentMessage takes it away by its ID. The newest active controller alarm shows as an
''' error like a persistent message. Clicking the bar opens the active errors.
''' </summary>
Public Class ucStatusBar
    Inherits UserControl

    Public Class ErrorBarClickedArgs
        Inherits EventArgs
        Public Property FullScreen As Boolean
        Public Property ViewOnly As Boolean
    End Class

    Public Event ErrorBarClicked(sender As Object, e As ErrorBarClickedArgs)

    Private Shared ReadOnly _lock As New Object
    Private Shared ReadOnly _persistent As New List(Of KeyValuePair(Of Integer, String))
    Private Shared _nextId As Integer = 0
    Private Shared _message As String = String.Empty
    Private Shared Event MessagesChanged()

    Private WithEvents lblMessage As New Label

    Public Sub New()
        BackColor = UiStyles.DarkBackgroundColor
        lblMessage.Dock = DockStyle.Fill
        lblMessage.ForeColor = Color.White
        lblMessage.TextAlign = ContentAlignment.MiddleLeft
        lblMessage.Font = New Font("Source Sans Pro", 14)
        Controls.Add(lblMessage)
        AddHandler MessagesChanged, AddressOf _OnMessagesChanged
        AddHandler HardwareAlarmManager.Current.AlarmsChanged, AddressOf _OnAlarmsChanged
        _ShowMessage()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        RemoveHandler MessagesChanged, AddressOf _OnMessagesChanged
        RemoveHandler HardwareAlarmManager.Current.AlarmsChanged, AddressOf _OnAlarmsChanged
        MyBase.Dispose(disposing)
    End Sub

    Public Shared Sub PostMessage(message As String)
        SyncLock _lock
            _message = message
        End SyncLock
        RaiseEvent MessagesChanged()
    End Sub

    ''' <summary>
    ''' Returns the ID to remove the message with.
    ''' </summary>
    Public Shared Function PostPersistentMessage(message As String) As Integer
        Dim id As Integer
        SyncLock _lock
            id = _nextId
            _nextId += 1
            _persistent.Add(New KeyValuePair(Of Integer, String)(id, message))
        End SyncLock
        RaiseEvent MessagesChanged()
        Return id
    End Function

    Public Shared Sub RemovePersistentMessage(id As Integer)
        SyncLock _lock
            _persistent.RemoveAll(Function(m) m.Key = id)
        End SyncLock
        RaiseEvent MessagesChanged()
    End Sub

    Private Sub _OnAlarmsChanged(sender As Object, e As EventArgs)
        _OnMessagesChanged()
    End Sub

    Private Sub _OnMessagesChanged()
        If IsDisposed Then Return
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(AddressOf _ShowMessage))
        Else
            _ShowMessage()
        End If
    End Sub

    ''' <summary>
    ''' The newest persistent message wins over an alarm, an alarm over a passing message.
    ''' </summary>
    Private Sub _ShowMessage()
        Dim alarm = HardwareAlarmManager.Current.GetAlarms().LastOrDefault()
        SyncLock _lock
            lblMessage.Text = If(_persistent.Count > 0, _persistent(_persistent.Count - 1).Value, If(alarm?.Text, _message))
            lblMessage.BackColor = If(_persistent.Count > 0 OrElse alarm IsNot Nothing, Color.Firebrick, Color.Transparent)
        End SyncLock
    End Sub

    Private Sub lblMessage_Click(sender As Object, e As EventArgs) Handles lblMessage.Click
        Dim args As New ErrorBarClickedArgs
        RaiseEvent ErrorBarClicked(Me, args)
        Dim viewer As New ErrorViewerActiveErrors With {.AllowClear = Not args.ViewOnly}
        If args.FullScreen Then
            OutOfWorkspaceFormHelpers.CreateForm(viewer, FindForm())
        Else
            BaseWorkspaceForm.ShowPopup(viewer, Nothing)
        End If
    End Sub
End Class
