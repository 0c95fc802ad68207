' A clickable tile made of an image panel, a title label and a description label. Its Title,
' Description and Image properties read and write the child controls directly. Clicks on any child
' are raised again as the tile's own Click, so callers handle a single event.
Imports RALBETO.Framework.Core.UI
Public Class WorkStartUserControl
    ''' <summary>
    ''' InitializeComponent creates the child controls, so all styling has to come after it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.BackColor = Color.Transparent
        ImagePanel.BackgroundImageLayout = ImageLayout.Center
        ImagePanel.BackColor = UiStyles.ActionButtonColor
        TitleLabel.Font = New Font("Source Sans Pro", 25.75!, FontStyle.Bold, GraphicsUnit.Pixel, Byte.MinValue)
        DescriptionLabel.Font = New Font("Source Sans Pro", 15.0!, FontStyle.Regular, GraphicsUnit.Pixel, Byte.MinValue)

        DescriptionLabel.ForeColor = UiStyles.LightTextColor
    End Sub

    Public Property Title As String
        Get
            Return TitleLabel.Text
        End Get
        Set(ByVal value As String)
            TitleLabel.Text = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return DescriptionLabel.Text
        End Get
        Set(ByVal value As String)
            DescriptionLabel.Text = value
        End Set
    End Property

    Public Property Image As Image
        Get
            Return ImagePanel.BackgroundImage
        End Get
        Set(value As Image)
            ImagePanel.BackgroundImage = value

        End Set
    End Property

    ''' <summary>
    ''' Children take the mouse input over their own area, so without this forwarding those clicks
    ''' would never reach the tile's Click handlers.
    ''' </summary>
    Private Sub child_Click(sender As Object, e As EventArgs) Handles ImagePanel.Click, TitleLabel.Click, DescriptionLabel.Click
        Me.OnClick(e)
    End Sub


End Class
