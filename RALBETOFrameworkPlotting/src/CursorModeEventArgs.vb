' Event arguments carrying a CursorState, which the constructor sets.
Imports System

Public Class CursorModeEventArgs
    Inherits EventArgs
    Public Property State As CursorState

    Public Sub New(state As CursorState)
        Me.State = state
    End Sub
End Class
