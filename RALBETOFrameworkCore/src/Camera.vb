' Shows a live feed from a video capture device, lets the user snap one frame, and then crop that
' frame with eight arrow thumbnails before the result is read through Image. OnLoad lists the
' devices and picks one, which opens it; SetResolution then chooses the largest capture size and
' works out how frame pixels map to this control's coordinates. Frames from the capture thread are
' handed to the UI thread and shown in pboxImage. A snap stops the source and places the
' thumbnails around the frame; dragging them runs StartDrag and then Drag, and reading Image turns
' their positions back into frame pixels in GetCroppedImage. All of these methods share
' _cameraState and the rectangles that SetResolution computes.
Imports System.Drawing.Drawing2D
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports Splat
Imports RALBETO.Framework.Core.UI

Public Class Camera
    Implements IEnableLogger

#Region "Fields and Properties"
    Private _cameraState As CameraState = CameraState.LiveFeed

    Public Event ImageTaken(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Depends on UpdateUI enabling btnSnapLeft only in LiveFeed. While live it returns the frame
    ''' now on screen; after a snap it returns a new cropped bitmap on each read.
    ''' </summary>
    Public ReadOnly Property Image As System.Drawing.Image
        Get
            If btnSnapLeft.Enabled Then
                Return pboxImage.Image
            Else
                Return GetCroppedImage()
            End If
        End Get
    End Property

    Private _videoDeviceIndex As Integer = -1
    ''' <summary>
    ''' Starts at -1, so the first assignment in OnLoad, even to 0, differs from it and opens the
    ''' camera. Setting the same index again does nothing.
    ''' </summary>
    Private Property VideoDeviceIndex As Integer
        Get
            Return _videoDeviceIndex
        End Get
        Set
            If _videoDeviceIndex <> Value Then
                _videoDeviceIndex = Value
                OpenCamera()
            End If
        End Set
    End Property


    Private _videoDevices As FilterInfoCollection
    Private WithEvents _videoSource As VideoCaptureDevice = Nothing

    ''' <summary>
    ''' Area of the shown frame in this control's client coordinates, the same space the thumbnails
    ''' live in, because they are added to Me.Controls.
    ''' </summary>
    Private _imageRectangle As Rectangle
    ''' <summary>
    ''' Area of the shown frame inside pboxImage, centered, in the picture box's own coordinates.
    ''' </summary>
    Private _pboxImageRectangle As Rectangle
    ''' <summary>
    ''' Origin of pboxImage in this control's client coordinates; subtracting it converts thumbnail
    ''' positions into picture-box coordinates.
    ''' </summary>
    Private _pboxLocation As Point
    ''' <summary>
    ''' Displayed pixels per frame pixel. Dividing a display distance by it gives the distance in
    ''' frame pixels.
    ''' </summary>
    Private _imageToPictureBoxFactor As Double
#End Region
    ''' <summary>
    ''' Top and bottom thumbnails move sideways and mark the left and right crop edges. Left and
    ''' right thumbnails move up and down and mark the top and bottom edges.
    ''' </summary>
    Private WithEvents thumbTopLeft As New CropperThumbnail
    Private WithEvents thumbTopRight As New CropperThumbnail
    Private WithEvents thumbBottomLeft As New CropperThumbnail
    Private WithEvents thumbBottomRight As New CropperThumbnail
    Private WithEvents thumbLeftTop As New CropperThumbnail
    Private WithEvents thumbLeftBottom As New CropperThumbnail
    Private WithEvents thumbRightTop As New CropperThumbnail
    Private WithEvents thumbRightBottom As New CropperThumbnail

    Private Sub btnSnap_EnabledChanged(sender As Object, e As EventArgs) Handles btnSnapLeft.EnabledChanged, btnSnapRight.EnabledChanged
        Dim btnSnap = DirectCast(sender, Control)
        If btnSnap.Enabled Then
            btnSnap.BackColor = Color.White
        Else
            btnSnap.BackColor = UiStyles.PaleBackgroundColor
        End If
    End Sub

    ''' <summary>
    ''' The snap button that is pressed now, so a release over the other button leaves both colors
    ''' alone.
    ''' </summary>
    Private btnSnapDown As Control = Nothing
    Private Sub btnSnap_MouseDown(sender As Object, e As EventArgs) Handles btnSnapLeft.MouseDown,
                                                                            btnSnapRight.MouseDown
        btnSnapDown = DirectCast(sender, Control)
        btnSnapDown.BackColor = UiStyles.ActionButtonColor
        btnSnapDown.ForeColor = Color.White
    End Sub

    Private Sub btnSnap_MouseMove(sender As Object, e As MouseEventArgs) Handles btnSnapLeft.MouseMove,
                                                                                 btnSnapRight.MouseMove
        If sender Is btnSnapDown Then
            ' Leaving the button while it is held restores its normal colors, as a release would.
            If Not btnSnapDown.ClientRectangle.Contains(e.Location) Then
                btnSnap_MouseUp(sender, e)
            End If
        End If
    End Sub

    Private Sub btnSnap_MouseUp(sender As Object, e As EventArgs) Handles btnSnapLeft.MouseUp,
                                                                         btnSnapRight.MouseUp
        If sender Is btnSnapDown Then
            btnSnapDown.BackColor = Color.White
            btnSnapDown.ForeColor = UiStyles.ActionButtonColor
            btnSnapDown = Nothing
        End If
    End Sub

    Private Sub btnSnap_Click(sender As Object, e As EventArgs) Handles btnSnapLeft.Click,
                                                                        btnSnapRight.Click
        ' Stopping the source keeps the last frame shown in pboxImage, and that frame is what gets
        ' cropped. UpdateUI then shows the thumbnails around it before listeners hear of the new
        ' image.
        _cameraState = CameraState.FrameTaken
        _videoSource.Stop()
        UpdateUI()
        RaiseEvent ImageTaken(Me, New EventArgs)
    End Sub

    Private ReadOnly Property SnapText As String
        Get
            ' Avoids the localized resource while the designer draws the control.
            If Me.DesignMode Then
                Return "Take Picture"
            Else
                Return LanguageI18N.I18N_TakePicture
            End If
        End Get
    End Property

    Private Sub btnSnapLeft_Paint(sender As Object, e As PaintEventArgs) Handles btnSnapLeft.Paint
        Dim sndr = DirectCast(sender, Control)
        ClearSnapButton(sndr, e.Graphics)
        ' The left button's text is rotated -90 degrees and the right button's 90 degrees, so each
        ' reads along its button's length.
        DrawSnapButtonText(sndr, e.Graphics, SnapText, -90)
    End Sub

    Private Sub btnSnapRight_Paint(sender As Object, e As PaintEventArgs) Handles btnSnapRight.Paint
        Dim sndr = DirectCast(sender, Control)
        ClearSnapButton(sndr, e.Graphics)
        DrawSnapButtonText(sndr, e.Graphics, SnapText, 90)
    End Sub

    Private Sub ClearSnapButton(snapButton As Control, g As Graphics)
        Using fillBrush As New SolidBrush(snapButton.BackColor)
            g.FillRectangle(fillBrush, snapButton.ClientRectangle)
        End Using

        ' The border drawn over the fill shows whether the button is enabled.
        Dim clrBorder = If(snapButton.Enabled, UiStyles.ActionButtonColor, UiStyles.DisabledForeColor)
        ControlPaint.DrawBorder(g, snapButton.ClientRectangle, clrBorder, ButtonBorderStyle.Solid)
    End Sub

    Private _buttonFont As Font = Nothing
    Private Sub DrawSnapButtonText(snapButton As Control, g As Graphics, text As String, angle As Single)
        ' Created on first paint and then reused for every later paint of both buttons.
        If _buttonFont Is Nothing Then
            _buttonFont = New Font("Source Sans Pro", 27.75, FontStyle.Regular, GraphicsUnit.Pixel, 0)
        End If
        Dim textSize = g.MeasureString(text, _buttonFont)

        Dim gState = g.Save

        ' Moving the origin to the button's center before rotating makes the text turn about that
        ' center. Offsetting by half the measured size then centers it.
        g.TranslateTransform(snapButton.Width \ 2, snapButton.Height \ 2)
        g.RotateTransform(angle)
        Using textBrush As New SolidBrush(snapButton.ForeColor)
            g.DrawString(text, _buttonFont, textBrush, -textSize.Width / 2, -textSize.Height / 2)
        End Using

        ' Restores the transform, so anything else painted with this Graphics is not rotated.
        g.Restore(gState)
    End Sub

    Private Sub pboxImage_Paint(sender As Object, e As PaintEventArgs) Handles pboxImage.Paint
        ' The thumbnails are visible only after a snap, so the crop border is drawn only then.
        If thumbBottomLeft.Visible Then
            ControlPaint.DrawBorder(e.Graphics, _pboxCropRectangle, UiStyles.ActionButtonColor, ButtonBorderStyle.Solid)
        End If
    End Sub

    Private Function GetCroppedImage() As Bitmap
        ' Thumbnail edges are in control coordinates. Subtracting the frame's left and top edges
        ' gives offsets inside the shown frame.
        Dim xOffset = thumbTopLeft.Left - _imageRectangle.Left
        Dim croppedWidth = thumbTopRight.Right - thumbTopLeft.Left
        Dim yOffset = thumbLeftTop.Top - _imageRectangle.Top
        Dim croppedHeight = thumbLeftBottom.Bottom - thumbLeftTop.Top

        ' Worked example: with a factor of 1/3, a crop 320 by 180 pixels on screen starting 100
        ' right and 30 down of the frame becomes a 960 by 540 region at (300, 90) in the frame.
        Dim croppedBitmapRect = New Rectangle(0, 0, CInt(Math.Round(croppedWidth / _imageToPictureBoxFactor)), CInt(Math.Round(croppedHeight / _imageToPictureBoxFactor)))
        Dim croppedSourceRect = New Rectangle(CInt(xOffset / _imageToPictureBoxFactor), CInt(yOffset / _imageToPictureBoxFactor), croppedBitmapRect.Width, croppedBitmapRect.Height)

        Dim croppedBitmap = New Drawing.Bitmap(croppedBitmapRect.Width, croppedBitmapRect.Height)
        Dim g = Graphics.FromImage(croppedBitmap)
        g.InterpolationMode = InterpolationMode.HighQualityBicubic
        g.DrawImage(pboxImage.Image, croppedBitmapRect, croppedSourceRect, GraphicsUnit.Pixel)
        g.Dispose()

        ' The crop is passed to ImageHelpers.ResizeAndPreserveAspectRatio with a 1000 by 1000
        ' bound and a white fill.
        Dim resizedImage = ImageHelpers.ResizeAndPreserveAspectRatio(croppedBitmap, 1000, 1000, Color.White)

        ' Copies the resized image into a new bitmap, so both intermediate bitmaps can be disposed
        ' before returning.
        Dim result = New Bitmap(resizedImage)
        resizedImage.Dispose()
        croppedBitmap.Dispose()
        Return result
    End Function

#Region "Crop Thumbnails"
    Private _pboxCropRectangle As Rectangle
    ''' <summary>
    ''' Lowest and highest Left or Top that the dragged thumbnail may take, fixed once when the drag
    ''' starts.
    ''' </summary>
    Private _lowDragLimit As Integer
    Private _highDragLimit As Integer
    ''' <summary>
    ''' Left or Top of the thumbnail when the drag began; Drag adds the running mouse displacement
    ''' to it.
    ''' </summary>
    Private _initialDragPosition As Integer

    Private Sub StartDrag(thumbnail As CropperThumbnail)
        ' Left and right thumbnails (horizontal) move along Y; top and bottom thumbnails move
        ' along X. Neighbor is the thumbnail on the same side for the opposite edge, and it bounds
        ' the range.
        If thumbnail.Orientation = Orientation.Horizontal Then
            _initialDragPosition = thumbnail.Top
            Dim margin = thumbnail.Height

            ' The thumbnail above its neighbor can go up to the frame's top and down to one
            ' thumbnail height short of the neighbor. The lower one can go from just below the
            ' neighbor down to one height above the frame's bottom.
            If thumbnail.Top < thumbnail.Neighbor.Top Then
                _lowDragLimit = _imageRectangle.Top
                _highDragLimit = thumbnail.Neighbor.Top - margin
            Else
                _lowDragLimit = thumbnail.Neighbor.Bottom + 1
                _highDragLimit = _imageRectangle.Bottom - margin
            End If
        Else
            _initialDragPosition = thumbnail.Left
            Dim margin = thumbnail.Width

            ' Example: TopLeft at Left 110 with TopRight at Left 400 gets a range from the frame's
            ' left edge to 375 (400 minus a 25 pixel width). TopRight with that neighbor gets 136
            ' up to the frame's right edge minus 25.
            If thumbnail.Left < thumbnail.Neighbor.Left Then
                _lowDragLimit = _imageRectangle.Left
                _highDragLimit = thumbnail.Neighbor.Left - margin
            Else
                _lowDragLimit = thumbnail.Neighbor.Right + 1
                _highDragLimit = _imageRectangle.Right - margin
            End If
        End If
    End Sub

    Private Sub Drag(thumbnail As CropperThumbnail, displacement As Integer, Optional force As Boolean = False)
        ' Clamping keeps a crop edge inside the frame and keeps it from crossing or touching the
        ' opposite edge.
        Dim newPosition = _initialDragPosition + displacement
        If newPosition < _lowDragLimit Then
            newPosition = _lowDragLimit
        ElseIf newPosition > _highDragLimit Then
            newPosition = _highDragLimit
        End If

        ' A move is skipped when the position is unchanged, unless force is set by the mouse
        ' release.
        Dim doThrash = force OrElse Math.Abs(newPosition - If(thumbnail.Orientation = Orientation.Horizontal, thumbnail.Top, thumbnail.Left)) > 0

        If doThrash Then
            If thumbnail.Orientation = Orientation.Horizontal Then
                thumbnail.Top = newPosition
                ' The partner marks the same crop edge from the other side of the frame, so both
                ' move together.
                thumbnail.Partner.Top = newPosition
            Else
                thumbnail.Left = newPosition
                thumbnail.Partner.Left = newPosition
            End If
        End If

        ' Built from the four edge thumbnails and shifted into picture-box coordinates for the
        ' border drawn in pboxImage_Paint.
        _pboxCropRectangle = New Rectangle(thumbTopLeft.Left - _pboxLocation.X,
                                           thumbLeftTop.Top - _pboxLocation.Y,
                                           thumbTopRight.Right - thumbTopLeft.Left,
                                           thumbLeftBottom.Bottom - thumbLeftTop.Top)

        pboxImage.Invalidate()
    End Sub
#End Region

#Region "Constructor"

    Public Sub New()
        InitializeComponent()

        btnSnapLeft.ForeColor = UiStyles.ActionButtonColor
        btnSnapRight.ForeColor = UiStyles.ActionButtonColor

        ' Partner is the thumbnail across the frame that marks the same edge. Neighbor is the one
        ' on the same side marking the opposite edge. StartDrag and Drag depend on these pairings.
        thumbBottomLeft.Type = CropperThumbnail.ArrowType.BottomLeft
        thumbBottomLeft.Neighbor = thumbBottomRight
        thumbBottomLeft.Partner = thumbTopLeft
        thumbBottomRight.Type = CropperThumbnail.ArrowType.BottomRight
        thumbBottomRight.Neighbor = thumbBottomLeft
        thumbBottomRight.Partner = thumbTopRight
        thumbLeftBottom.Type = CropperThumbnail.ArrowType.LeftBottom
        thumbLeftBottom.Neighbor = thumbLeftTop
        thumbLeftBottom.Partner = thumbRightBottom
        thumbLeftTop.Type = CropperThumbnail.ArrowType.LeftTop
        thumbLeftTop.Neighbor = thumbLeftBottom
        thumbLeftTop.Partner = thumbRightTop
        thumbRightBottom.Type = CropperThumbnail.ArrowType.RightBottom
        thumbRightBottom.Neighbor = thumbRightTop
        thumbRightBottom.Partner = thumbLeftBottom
        thumbRightTop.Type = CropperThumbnail.ArrowType.RightTop
        thumbRightTop.Neighbor = thumbRightBottom
        thumbRightTop.Partner = thumbLeftTop
        thumbTopLeft.Type = CropperThumbnail.ArrowType.TopLeft
        thumbTopLeft.Neighbor = thumbTopRight
        thumbTopLeft.Partner = thumbBottomLeft
        thumbTopRight.Type = CropperThumbnail.ArrowType.TopRight
        thumbTopRight.Neighbor = thumbTopLeft
        thumbTopRight.Partner = thumbBottomRight

        Dim cropperThumbnails = {thumbBottomLeft, thumbBottomRight, thumbLeftBottom, thumbLeftTop,
                                  thumbRightBottom, thumbRightTop, thumbTopLeft, thumbTopRight}
        ' The thumbnails are children of this control, not of pboxImage, so they can sit outside
        ' the shown frame. Bringing them to the front keeps them above the layout.
        Me.Controls.AddRange(cropperThumbnails)

        For Each thumb In cropperThumbnails
            thumb.BringToFront()
        Next
    End Sub

#End Region

#Region "Form and Control Event Handlers"

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' Mono creates and loads a camera again once it has disposed itself in its first load (no
        ' camera), which would say so a second time.
        If IsDisposed Then Return
        MyBase.OnLoad(e)

        tlpMain.BackColor = UiStyles.PaleBackgroundColor

        ' Stays FrameTaken in the designer, so UpdateUI shows the thumbnails there. At run time it
        ' switches to LiveFeed once a device is open.
        _cameraState = CameraState.FrameTaken

        If Not Me.DesignMode Then
            ' enumerate video devices
            _videoDevices = New FilterInfoCollection(FilterCategory.VideoInputDevice)

            ' check devices
            If (_videoDevices.Count = 0) Then
                ' With no devices the popup is closed as cancelled and this control disposes
                ' itself. The early return skips opening a camera and UpdateUI.
                UI.MessageBox.WillContinue("I18N_NoVideoDevicesFound")
                UI.BaseWorkspaceForm.ClosePopup(DialogResult.Cancel)
                MyBase.Dispose()
                Return
            End If

            Dim selectedDeviceIndex = 0
            For dIndex = 0 To _videoDevices.Count - 1
                Dim device = _videoDevices(dIndex)
                Me.Log.Info("Found camera " & device.Name)
                ' Uses the first device whose name contains "Rear" or "World Facing"; otherwise it
                ' falls back to device 0.
                If device.Name.Contains("Rear") OrElse device.Name.Contains("World Facing") Then
                    selectedDeviceIndex = dIndex
                    Exit For
                End If
            Next
            ' Going through the property opens the device and starts the feed.
            VideoDeviceIndex = selectedDeviceIndex

            _cameraState = CameraState.LiveFeed
        End If

        UpdateUI()
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        ' Stops capture when the window handle goes away. Otherwise NewFrame would keep firing
        ' with nowhere to post frames.
        CloseCamera()
        MyBase.OnHandleDestroyed(e)
    End Sub

#End Region

#Region "Camera UI"
    Public Sub ResumeLiveFeed()
        ' Does nothing while already live. Hiding the thumbnails through UpdateUI means the next
        ' snap places them around the full frame again.
        If _cameraState = CameraState.FrameTaken Then
            _cameraState = CameraState.LiveFeed
            _videoSource.Start()
            UpdateUI()
        End If
    End Sub

    Private Sub UpdateUI()
        btnSnapLeft.Enabled = _cameraState = CameraState.LiveFeed
        btnSnapRight.Enabled = btnSnapLeft.Enabled

        ' The thumbnails are placed only when they are not yet visible, so each new snap starts
        ' with the crop covering the whole frame.
        If _cameraState = CameraState.FrameTaken AndAlso Not thumbBottomLeft.Visible Then
            ' "Border" coordinates put a thumbnail just outside the frame, by its own width or
            ' height. "Thumb" coordinates put it on the frame's edge.
            Dim leftBorderX = _imageRectangle.Left - thumbLeftTop.Width
            Dim leftThumbX = _imageRectangle.Left
            Dim rightBorderX = _imageRectangle.Right - thumbTopRight.Width
            Dim rightThumbX = _imageRectangle.Right

            Dim topBorderY = _imageRectangle.Top - thumbTopLeft.Height
            Dim topThumbY = _imageRectangle.Top
            Dim bottomBorderY = _imageRectangle.Bottom - thumbLeftBottom.Height
            Dim bottomThumbY = _imageRectangle.Bottom

            thumbBottomLeft.Location = New Point(leftThumbX, bottomThumbY)
            thumbBottomRight.Location = New Point(rightBorderX, bottomThumbY)
            thumbLeftBottom.Location = New Point(leftBorderX, bottomBorderY)
            thumbLeftTop.Location = New Point(leftBorderX, topThumbY)
            thumbRightBottom.Location = New Point(rightThumbX, bottomBorderY)
            thumbRightTop.Location = New Point(rightThumbX, topThumbY)
            thumbTopLeft.Location = New Point(leftThumbX, topBorderY)
            thumbTopRight.Location = New Point(rightBorderX, topBorderY)

            _pboxCropRectangle = _pboxImageRectangle

            pboxImage.Invalidate()
        End If

        thumbBottomLeft.Visible = _cameraState = CameraState.FrameTaken
        thumbBottomRight.Visible = thumbBottomLeft.Visible
        thumbLeftBottom.Visible = thumbBottomLeft.Visible
        thumbLeftTop.Visible = thumbBottomLeft.Visible
        thumbRightBottom.Visible = thumbBottomLeft.Visible
        thumbRightTop.Visible = thumbBottomLeft.Visible
        thumbTopLeft.Visible = thumbBottomLeft.Visible
        thumbTopRight.Visible = thumbBottomLeft.Visible
    End Sub

    Private Sub OpenCamera()
        If _videoSource IsNot Nothing Then
            ' Signals the old device to stop without waiting for it. The reference is then
            ' replaced, which also moves the WithEvents NewFrame handler to the new device.
            _videoSource.SignalToStop()
        End If
        ' Needs _videoDevices filled and VideoDeviceIndex inside its range.
        Me._videoSource = New VideoCaptureDevice(_videoDevices.Item(VideoDeviceIndex).MonikerString)
        SetResolution()
    End Sub

    Private Sub CloseCamera()
        If _videoSource IsNot Nothing Then
            _videoSource.SignalToStop()
            _videoSource = Nothing
        End If
    End Sub

    Private Sub SetResolution()
        ' Picks the capability with the most pixels. On a tie the earlier one wins, and the code
        ' expects at least one capability.
        Dim maxResulutionIndex = 0
        Dim maxResolution = _videoSource.VideoCapabilities(0).FrameSize
        Dim maxPixelCount = maxResolution.Width * maxResolution.Height
        For resolutionIndex = 1 To _videoSource.VideoCapabilities.Count - 1
            Dim resolution = _videoSource.VideoCapabilities(resolutionIndex).FrameSize
            Dim pixelCount = resolution.Width * resolution.Height
            If pixelCount > maxPixelCount Then
                maxResulutionIndex = resolutionIndex
                maxResolution = resolution
                maxPixelCount = pixelCount
            End If
        Next

        ' Fits the frame inside the picture box. Example: a 640 by 480 box and a 1920 by 1080
        ' frame give 480/1080, about 0.44, for height. That would need 853 pixels of width, so the
        ' width factor 1/3 is used, giving a 640 by 360 image.
        Dim heightPBoxToImage = pboxImage.Height / maxResolution.Height
        If (maxResolution.Width * heightPBoxToImage) <= pboxImage.Width Then
            Me._imageToPictureBoxFactor = heightPBoxToImage

            _imageRectangle.Height = pboxImage.Height
            _imageRectangle.Width = CInt(heightPBoxToImage * maxResolution.Width)
        Else
            Me._imageToPictureBoxFactor = pboxImage.Width / maxResolution.Width

            _imageRectangle.Width = pboxImage.Width
            _imageRectangle.Height = CInt(maxResolution.Height * _imageToPictureBoxFactor)
        End If

        ' Centers the image in the box. In the example above that is (0, 60, 640, 360).
        Me._pboxImageRectangle = New Rectangle(
            (pboxImage.Width - _imageRectangle.Width) \ 2, (pboxImage.Height - _imageRectangle.Height) \ 2,
             _imageRectangle.Width, _imageRectangle.Height)

        ' Converts the picture box origin through screen coordinates into this control's client
        ' coordinates.
        Me._pboxLocation = Me.PointToClient(pboxImage.PointToScreen(New Point(0, 0)))

        Me._imageRectangle = New Rectangle(_pboxLocation.X + _pboxImageRectangle.X, _
                                           _pboxLocation.Y + _pboxImageRectangle.Y, _
                                           _pboxImageRectangle.Width, _pboxImageRectangle.Height)

        ' The resolution is applied between stop and start so the source runs with the chosen
        ' frame size.
        _videoSource.Stop()
        _videoSource.VideoResolution = _videoSource.VideoCapabilities(maxResulutionIndex)
        _videoSource.Start()
    End Sub

#End Region

#Region "Image Presentation"

    Private Sub _videoSource_NewFrame(sender As Object, e As NewFrameEventArgs) Handles _videoSource.NewFrame
        ' Runs on the capture thread. Without a window handle there is no way to post to the UI
        ' thread, so the frame is dropped.
        If IsHandleCreated Then
            ' The clone gives the UI thread its own bitmap, separate from the frame the capture
            ' source passed in.
            Dim frame = DirectCast(e.Frame.Clone(), Bitmap)
            Try
                Me.BeginInvoke(New Action(Of Bitmap)(AddressOf UpdateImage), frame)
            Catch ex As InvalidOperationException
                frame.Dispose()
            End Try
        End If
    End Sub

    Private Sub UpdateImage(srcBitmap As Bitmap)
        ' The new frame is assigned before the old one is disposed, so the picture box never holds
        ' a disposed image.
        Dim oldImage = pboxImage.Image
        pboxImage.Image = srcBitmap
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

#End Region

#Region "CropperThumbnail"

    Private Class CropperThumbnail
        Inherits PictureBox

        Private _arrowType As ArrowType = ArrowType.TopLeft
        Private _orientation As Orientation = Orientation.Vertical

        Public Property Type As ArrowType
            Get
                Return _arrowType
            End Get
            Set(value As ArrowType)
                ' Because _arrowType starts as TopLeft, assigning TopLeft changes nothing. That
                ' relies on the constructor already giving the vertical size 25 by 50.
                If _arrowType <> value Then
                    _arrowType = value

                    Dim newOrientation As Orientation
                    Select Case value
                        Case ArrowType.TopLeft, ArrowType.TopRight, ArrowType.BottomLeft, ArrowType.BottomRight
                            newOrientation = Orientation.Vertical
                        Case ArrowType.LeftTop, ArrowType.LeftBottom, ArrowType.RightTop, ArrowType.RightBottom
                            newOrientation = Orientation.Horizontal
                    End Select

                    ' Horizontal thumbnails are 50 by 25 and vertical ones 25 by 50. A size change
                    ' triggers its own repaint; otherwise the new arrow shape needs an explicit
                    ' Invalidate.
                    If newOrientation <> _orientation Then
                        _orientation = newOrientation
                        If newOrientation = Orientation.Horizontal Then
                            Size = New Size(50, 25)
                        Else
                            Size = New Size(25, 50)
                        End If
                    Else
                        Invalidate()
                    End If
                End If
            End Set
        End Property
        ReadOnly Property Orientation As Orientation
            Get
                Return _orientation
            End Get
        End Property
        Public Property Partner As CropperThumbnail
        Public Property Neighbor As CropperThumbnail

        Public Sub New()
            Size = New Size(25, 50)
            Visible = False
        End Sub

#Region "Paint routine"

        Protected Overrides Sub OnPaint(pe As PaintEventArgs)
            MyBase.OnPaint(pe)

            ' The corners use Width - 1 and Height - 1 so the polygon outline stays inside the
            ' client area.
            Dim xMax = Width - 1
            Dim yMax = Height - 1
            Dim xHalf = xMax \ 2
            Dim yHalf = yMax \ 2
            Dim points(3) As PointF
            Select Case Type
                ' Each shape is a four-point polygon with one slanted side, built from the corners
                ' and a midpoint of the client area.
                Case ArrowType.BottomLeft
                    points(0) = New Point(0, 0)
                    points(1) = New Point(xMax, yHalf)
                    points(2) = New Point(xMax, yMax)
                    points(3) = New Point(0, yMax)
                Case ArrowType.BottomRight
                    points(0) = New Point(xMax, 0)
                    points(1) = New Point(xMax, yMax)
                    points(2) = New Point(0, yMax)
                    points(3) = New Point(0, yHalf)
                Case ArrowType.LeftBottom
                    points(0) = New Point(xMax, yMax)
                    points(1) = New Point(0, yMax)
                    points(2) = New Point(0, 0)
                    points(3) = New Point(xHalf, 0)
                Case ArrowType.LeftTop
                    points(0) = New Point(xMax, 0)
                    points(1) = New Point(xHalf, yMax)
                    points(2) = New Point(0, yMax)
                    points(3) = New Point(0, 0)
                Case ArrowType.RightBottom
                    points(0) = New Point(0, yMax)
                    points(1) = New Point(xHalf, 0)
                    points(2) = New Point(xMax, 0)
                    points(3) = New Point(xMax, yMax)
                Case ArrowType.RightTop
                    points(0) = New Point(0, 0)
                    points(1) = New Point(xMax, 0)
                    points(2) = New Point(xMax, yMax)
                    points(3) = New Point(xHalf, yMax)
                Case ArrowType.TopLeft
                    points(0) = New Point(0, yMax)
                    points(1) = New Point(0, 0)
                    points(2) = New Point(xMax, 0)
                    points(3) = New Point(xMax, yHalf)
                Case ArrowType.TopRight
                    points(0) = New Point(xMax, yMax)
                    points(1) = New Point(0, yHalf)
                    points(2) = New Point(0, 0)
                    points(3) = New Point(xMax, 0)
                ' Unknown types draw nothing beyond the base PictureBox painting.
                Case Else
                    Return
            End Select

            Using clearBrush As New SolidBrush(Color.Transparent), arrowPen As New Pen(UiStyles.ActionButtonColor), arrowBrush As New SolidBrush(UiStyles.ActionButtonColor)
                pe.Graphics.FillRectangle(clearBrush, ClientRectangle)
                pe.Graphics.DrawPolygon(arrowPen, points)
                pe.Graphics.FillPolygon(arrowBrush, points)
            End Using
        End Sub

#End Region

#Region "Drag behavior"
        Private _isMouseDown As Boolean = False
        Private _lastMousePosition As Point
        Private _isDragging As Boolean = False

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            _isMouseDown = True
            ' Stored in screen coordinates, because the thumbnail moves under the pointer and its
            ' own client coordinates would shift with it.
            _lastMousePosition = PointToScreen(e.Location)
        End Sub

        ''' <summary>
        ''' Movement along this thumbnail's axis since the press, in pixels, passed to Drag as an
        ''' offset from where the drag started.
        ''' </summary>
        Private _totalDisplacement As Integer

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)

            Dim mousePosition = PointToScreen(e.Location)

            If _isDragging Then
                If _orientation = Orientation.Horizontal Then
                    _totalDisplacement += (mousePosition.Y - _lastMousePosition.Y)
                Else
                    _totalDisplacement += (mousePosition.X - _lastMousePosition.X)
                End If
            ElseIf _isMouseDown Then
                If _orientation = Orientation.Horizontal Then
                    _totalDisplacement = mousePosition.Y - _lastMousePosition.Y
                Else
                    _totalDisplacement = mousePosition.X - _lastMousePosition.X
                End If

                If Math.Abs(_totalDisplacement) > 10 Then
                    _isDragging = True
                    ' StartDrag records the position and limits before the first Drag call. Since
                    ' the 10 or more pixels already moved are kept in the total, the thumbnail
                    ' jumps to follow the pointer.
                    DirectCast(Parent, Camera).StartDrag(Me)
                End If
            End If

            If _isDragging Then
                DirectCast(Parent, Camera).Drag(Me, _totalDisplacement)
                ' After the drag starts, each move adds only the change since the last event, so
                ' the total keeps growing.
                _lastMousePosition = mousePosition
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)

            ' A forced final Drag recomputes the crop rectangle and repaints even when the
            ' thumbnail did not move on release.
            If _isDragging Then DirectCast(Parent, Camera).Drag(Me, _totalDisplacement, True)

            _isMouseDown = False
            _isDragging = False
        End Sub

#End Region

        ''' <summary>
        ''' The first word is the frame side the thumbnail sits on; the second is which end of that
        ''' side it marks.
        ''' </summary>
        Enum ArrowType
            TopLeft
            TopRight
            BottomLeft
            BottomRight
            LeftTop
            LeftBottom
            RightTop
            RightBottom
        End Enum
    End Class
#End Region

#Region "Enums"

    ''' <summary>
    ''' LiveFeed shows incoming frames and enables the snap buttons. FrameTaken keeps the snapped
    ''' frame and shows the crop thumbnails.
    ''' </summary>
    Private Enum CameraState
        LiveFeed
        FrameTaken
    End Enum

#End Region

End Class
