' Pairs SmallOptionBox1 with the label lblControl. Checked mirrors the box's IsSelected and raises
' CheckedChanged only on an actual change. Clicks on either part are forwarded as this control's
' Click.
Namespace UI
Public Class OptionButton2
    Public Event CheckedChanged()
    Public Event Click(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        InitializeComponent() '起始化控制項的函數呼叫    
    End Sub

    Public Property Checked As Boolean
        Get
            Return SmallOptionBox1.IsSelected
        End Get
        Set(ByVal value As Boolean)
            If SmallOptionBox1.IsSelected <> value Then
                SmallOptionBox1.IsSelected = value : RaiseEvent CheckedChanged()
            End If
        End Set
    End Property
    Public Property Displaytext As String
        Get
            Return lblControl.Text
        End Get
        Set(ByVal value As String)
            If (lblControl.Text <> value) Then lblControl.Text = value
        End Set
    End Property

    'Click 事件  只傳遞我們客戶端 click 事件
    Private Sub SmallOptionBox1_Click(sender As Object, e As EventArgs) Handles SmallOptionBox1.Click, lblControl.Click
        ' The sender stays the inner control that was clicked, not this one.
        RaiseEvent Click(sender, e)
    End Sub

End Class
End Namespace
