Namespace Components
Public Class NonScrollableListBox
    Inherits ListBox

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The style is changed in the CreateParams so the control
    ''' is created without a vertical scroll bar.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams

            ' Only the WS_VSCROLL bit is cleared, and every other base ListBox style is kept.
            cp.Style = cp.Style And (Not &H200000) ' WS_VSCROLL
            Return cp
        End Get
    End Property
End Class
End Namespace
