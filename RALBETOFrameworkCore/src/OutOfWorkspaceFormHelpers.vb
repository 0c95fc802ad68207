''' <summary>
''' Helper class to create a form outside a parent control.
''' </summary>
Public Class OutOfWorkspaceFormHelpers
    ''' Creates an instance of a control and embed in a form.
    '''
    ''' <param name="childControl">Child control</param>
    ''' <param name="parentForm">Parent form</param>
    Public Shared Sub CreateForm(ByVal childControl As Control, ByVal parentForm As Control)
        ' The form has no title bar, so closing it is driven by the child's Close event.
        Dim frm As New Form With {.FormBorderStyle = FormBorderStyle.None}
        frm.SuspendLayout()

        childControl.Dock = DockStyle.Fill
        frm.Controls.Add(childControl)

        ' childControl must implement IOutOfWorkspace, otherwise the cast throws
        ' InvalidCastException.
        AddHandler CType(childControl, IOutOfWorkspace).Close, Sub(s, ev) frm.Close()

        frm.ResumeLayout()

        Dim formHelper As New FormPositionProvider(frm, Nothing, parentForm)

        ' Shown modeless and owned by parentForm, so it stays above its owner and minimizes with
        ' it.
        frm.Show(parentForm)

    End Sub
End Class
