' Hosts Camera1 as a dialog: when that control closes, its Result becomes this form's DialogResult
' and the form closes. Callers then read CapturedImage.
Imports RALBETO.Framework.Core

Public Class frmCamera
    Public Sub New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property CapturedImage As Image
        Get
            If (Camera1.Image Is Nothing) Then
                Return Nothing
            End If
            Return Camera1.Image
        End Get
    End Property

    Private Sub Camera1_Close(sender As Object, e As EventArgs) Handles Camera1.Closed
        Me.DialogResult = Camera1.Result
        Me.Close()
    End Sub
End Class
