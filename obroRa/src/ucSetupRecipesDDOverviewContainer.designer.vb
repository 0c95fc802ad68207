Partial Class ucSetupRecipesDDOverviewContainer
    Inherits System.Windows.Forms.UserControl
    Private vScroller As RALBETO.Framework.Core.UI.VerticalScroller

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ucSetupRecipesDDOverviewContainer
        '
        Me.BackColor = RALBETO.Framework.Core.UI.UiStyles.PaleBackgroundColor
        Me.Name = "ucSetupRecipesDDOverviewContainer"
        Me.ResumeLayout(False)

    End Sub

End Class
