Namespace UI
    ''' <summary>
    ''' A submenu button of the workspace: a TabButton that knows the menu tab it opens.
    ''' </summary>
    <System.ComponentModel.ToolboxItem(True)>
    Public Class MenuButton
        Inherits TabButton

        Public Property Tab As UserFunction.Tab

        Public Sub New()
        End Sub

        Public Sub New(tab As UserFunction.Tab)
            Me.Tab = tab
            Me.ucName = tab.UIElement
        End Sub
    End Class
End Namespace
