Partial Class FileListView

    Private Sub InitializeComponent()

        SuspendLayout()

        View = View.Tile

        ResumeLayout(False)

    End Sub

End Class
