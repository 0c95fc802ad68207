Namespace Components
Partial Class UpDownList

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    '''<summary> 
    '''Required method for Designer support - do not modify 
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        ItemBox = New obroRa.Components.NonScrollableListBox()
        RightArrow = New obroRa.Components.ArrowButton()
        LeftArrow = New obroRa.Components.ArrowButton()
        Me.SuspendLayout()
        '
        'ItemBox
        '
        ItemBox.FormattingEnabled = True
        ItemBox.Location = New System.Drawing.Point(31, 2)
        ItemBox.Margin = New System.Windows.Forms.Padding(0)
        ItemBox.Name = "ItemBox"
        ItemBox.Size = New System.Drawing.Size(120, 56)
        ItemBox.TabIndex = 2
        '
        'RightArrow
        '
        RightArrow.Direction = obroRa.Components.ArrowDirection.Up
        RightArrow.Location = New System.Drawing.Point(150, 0)
        RightArrow.Margin = New System.Windows.Forms.Padding(0)
        RightArrow.Name = "RightArrow"
        RightArrow.Size = New System.Drawing.Size(30, 60)
        RightArrow.TabIndex = 1
        '
        'LeftArrow
        '
        LeftArrow.Location = New System.Drawing.Point(0, 0)
        LeftArrow.Margin = New System.Windows.Forms.Padding(0)
        LeftArrow.Name = "LeftArrow"
        LeftArrow.Size = New System.Drawing.Size(30, 60)
        LeftArrow.TabIndex = 0
        '
        'UpDownList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(ItemBox)
        Me.Controls.Add(RightArrow)
        Me.Controls.Add(LeftArrow)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "UpDownList"
        Me.Size = New System.Drawing.Size(180, 60)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents LeftArrow As obroRa.Components.ArrowButton
    Private WithEvents ItemBox As obroRa.Components.NonScrollableListBox
    Private WithEvents RightArrow As obroRa.Components.ArrowButton

End Class
End Namespace
