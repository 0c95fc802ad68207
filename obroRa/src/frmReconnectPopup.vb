''' <summary>
''' Overrides the behavior of the ReconnectPopup user control by
''' running it as a child form. 
''' </summary>
''' <remarks></remarks>
Public Class frmReconnectPopup

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' When the hosted control closes, the form closes with OK, which ShowDialog returns to the
    ''' caller.
    ''' </summary>
    Private Sub Reconnect_Close(sender As Object, e As EventArgs) Handles ReconnectPopup1.Closed

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
