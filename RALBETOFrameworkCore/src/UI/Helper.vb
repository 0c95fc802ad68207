' Positions Windows Forms controls inside their parent, reports whether code runs in the designer,
' and finds a control's nearest ancestor of a given type. Both layout methods do nothing when the
' control or its parent is Nothing, and they read the parent's size only once, at the moment they
' are called.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace UI
Partial Public Module Helper

    ''' <summary>
    ''' 指定したコントロールをその親コントロールの中央に置く。
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Sub CenterInParent(ByVal control As Control)
        If control Is Nothing OrElse control.Parent Is Nothing Then
            Return
        End If

        '垂直
        If control.Height >= control.Parent.Height Then
            ' A control as tall as or taller than its parent is pinned to the top edge instead of
            ' getting a negative offset.
            control.Top = 0
        Else
            ' Example: a parent of height 101 and a control of height 30 give 35.5, and CInt
            ' rounds this to the even value 36.
            control.Top = CInt(control.Parent.Height / 2 - control.Height / 2)
        End If
        '水平
        If control.Width >= control.Parent.Width Then
            control.Left = 0
        Else
            control.Left = CInt(control.Parent.Width / 2 - control.Width / 2)
        End If
    End Sub

    ''' <summary>
    ''' 指定したコントロールをその親コントロールの中に埋め込む。
    ''' </summary>
    Sub FillInParent(ByVal control As Control)
        If control Is Nothing OrElse control.Parent Is Nothing Then
            Return
        End If

        control.Location = New System.Drawing.Point(0, 0)
        ' This copies the parent's outer Size once, so later resizes of the parent are not
        ' followed.
        control.Size = control.Parent.Size
    End Sub

    ''' <summary>
    ''' IDEのデザインモードか
    ''' </summary>
    Public ReadOnly Property DesignMode() As Boolean
        Get
            ' LicenseManager reports Designtime when the code is hosted by the designer.
            Return LicenseManager.UsageMode = LicenseUsageMode.Designtime
        End Get
    End Property

    ''' <summary>
    ''' 指定されたコントロールの先祖コントロールを遡って、指定された型と合致する先祖コントロールを返す。
    ''' 見つからなかった場合はnullが返される。
    ''' </summary>
    Function GetAncestor(Of T As Control)(ByVal start As Control) As T
        ' The search begins at the parent, so start itself is never returned even if it is a T,
        ' and a Nothing start throws.
        Dim parent As Control = start.Parent
        Do While parent IsNot Nothing
            If TypeOf parent Is T Then
                Return DirectCast(parent, T)
            End If
            parent = parent.Parent
        Loop
        ' Reached once the chain passes the top-level control without a match.
        Return Nothing
    End Function

End Module
End Namespace
