' Renders a zoomed and panned view of a source image into a mold map control and keeps the map's
' nozzle child controls placed over it. Gesture events and the map's own events (resize,
' double-click, child added or removed) lead to zoom, pan and reset calls. These adjust a chain of
' scale properties and the image center. UpdateMappingParameters then derives the destination,
' source and nozzle rectangles, and UpdateImage paints a fresh bitmap and moves every tracked
' nozzle. Nozzle positions are stored as fractions of the standard map size, so they follow the
' image at any zoom.
Imports System.Drawing.Drawing2D
Imports RALBETO.Framework

Namespace UI
    Friend Class MoldMapPictureViewer
        Implements IDisposable

        ''' <summary>
        ''' Raised after each redraw, once every tracked nozzle has been moved.
        ''' </summary>
        Public Event ChildrenMoved(ByVal sender As Object, ByVal e As System.EventArgs)

        ''' <summary>
        ''' Assigning an instance hooks its Zoom, Pan, PressAndTap and TwoFingerTap events to this
        ''' viewer through the Handles clauses below.
        ''' </summary>
        Public WithEvents GestureSupport As GestureSupport = Nothing

#Region "ImageProperty"
        Private _sourceImage As Drawing.Image = Nothing
        Public Property Image() As Drawing.Image
            Get
                Return _sourceImage
            End Get
            Set(ByVal value As Drawing.Image)
                ' Reassigning the same image does nothing. A new image refits the scales, returns
                ' to zoom 1 centered on the image, and redraws. Setting Nothing redraws nothing,
                ' since both helpers skip without an image.
                If _sourceImage IsNot value Then
                    _sourceImage = value

                    SetImageParameters()
                    If _sourceImage IsNot Nothing Then ResetGestureParameters()
                    UpdateMappingParameters()
                End If
            End Set
        End Property

#End Region

#Region "NozzleSize Property"

        Public Event NozzleSizeChanged(ByVal sender As Object, ByVal e As EventArgs)

        Private _nozzleSize As New Drawing.Size(0, 0)
        Public Property NozzleSize() As Drawing.Size
            Get
                Return _nozzleSize
            End Get
            Set(ByVal value As Drawing.Size)
                If _nozzleSize <> value Then
                    _nozzleSize = value
                    RaiseEvent NozzleSizeChanged(Me, New EventArgs())
                End If
            End Set
        End Property
#End Region

#Region " Scale "
        ''' <summary>
        ''' Image pixels to map pixels at the current zoom (ImageScale times ZoomScale). All
        ''' rectangle math and pan conversion use it.
        ''' </summary>
        Private _combinedScale As Single = 1.0F
        Private Property CombinedScale() As Single
            Get
                Return _combinedScale
            End Get
            Set(ByVal value As Single)
                If _combinedScale <> value Then
                    _combinedScale = value
                End If
            End Set
        End Property
        Private _nozzleScale As Single = 1.0F
        Private Property NozzleScale() As Single
            Get
                Return _nozzleScale
            End Get
            Set(ByVal value As Single)
                If _nozzleScale <> value Then
                    _nozzleScale = value
                    ' At NozzleScale 0.5 this gives 25, so NozzleSize becomes 25 x 25; the Single
                    ' is converted to Integer by the Size constructor.
                    Dim nozzleInterval As Single = value * 50
                    NozzleSize = New Drawing.Size(nozzleInterval, nozzleInterval)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Fit factor of StdSize into the map control. NozzleScale is this times ZoomScale, so
        ''' nozzles grow with zoom.
        ''' </summary>
        Private _viewportScale As Single = 1.0F
        Private Property ViewportScale() As Single
            Get
                Return _viewportScale
            End Get
            Set(ByVal value As Single)
                If _viewportScale <> value Then
                    _viewportScale = value
                    NozzleScale = value * ZoomScale
                End If
            End Set
        End Property
        ''' <summary>
        ''' Fit factor of the whole source image into the map control, so zoom 1 shows the whole
        ''' image.
        ''' </summary>
        Private _imageScale As Single = 1.0F
        Private Property ImageScale() As Single
            Get
                Return _imageScale
            End Get
            Set(ByVal value As Single)
                If _imageScale <> value Then
                    _imageScale = value
                    CombinedScale = value * ZoomScale
                End If
            End Set
        End Property
        Private _zoomScale As Single = 1.0F
        Private Property ZoomScale() As Single
            Get
                Return _zoomScale
            End Get
            Set(ByVal value As Single)
                If _zoomScale <> value Then
                    ' The clamp keeps the view from shrinking below the fitted image. It runs
                    ' after the change test, so any value under 1 is stored as 1. Both derived
                    ' scales are then refreshed.
                    If value < 1.0F Then
                        value = 1.0F
                    End If

                    _zoomScale = value
                    CombinedScale = value * ImageScale
                    NozzleScale = value * ViewportScale
                End If
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Rectangle in map pixels covered by the whole scaled image, possibly larger than the map
        ''' when zoomed in; nozzle fractions are mapped into it.
        ''' </summary>
        Friend ReadOnly Property NozzleRect As Drawing.RectangleF
            Get
                Return _nozzleRect
            End Get
        End Property

        ''' <summary>
        ''' Nozzles already on the map are registered here, and later ones through ControlAdded.
        ''' Until an image is set, _nozzleRect is empty, so these nozzles are first placed against a
        ''' zero-size rectangle.
        ''' </summary>
        Public Sub New(ByVal moldMap As MoldMap)
            _moldMap = moldMap

            For Each control As Control In _moldMap.Controls
                If TypeOf control Is MoldMapNozzle Then
                    AddNozzle(control)
                End If
            Next
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposed Then
                ' Assigning Nothing to a WithEvents field unhooks its Handles methods, so gestures
                ' and map events stop reaching this viewer.
                Me.GestureSupport = Nothing
                Me._moldMap = Nothing
                disposed = True
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected disposed As Boolean = False

        Private WithEvents _moldMap As MoldMap


        Private Sub ZoomInage(ByVal sender As Object, ByVal e As GestureSupport.ZoomEventArgs) Handles GestureSupport.Zoom
            ' The gesture reports zoom relative to its start, so the start phase captures the zoom
            ' at that moment.
            PerformZoom(e.AbsoluteZoom, True, e.Phase = GestureSupport.GesturePhase.Start)
        End Sub

        Private Sub PanImage(ByVal sender As Object, ByVal e As GestureSupport.PanEventArgs) Handles GestureSupport.Pan
            PerformPan(e.RelativePanX, e.RelativePanY)
        End Sub

        ''' <summary>
        ''' Press-and-tap, two-finger tap and double-clicking the map all return to the fitted,
        ''' centered view.
        ''' </summary>
        Private Sub ResetImage(ByVal sender As Object, ByVal e As EventArgs) Handles GestureSupport.PressAndTap, GestureSupport.TwoFingerTap, _moldMap.DoubleClick
            Reset()
        End Sub

        Private Sub _moldMap_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles _moldMap.ControlAdded
            If TypeOf e.Control Is MoldMapNozzle Then
                AddNozzle(e.Control)
            End If
        End Sub

        Private Sub _moldMap_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles _moldMap.ControlRemoved
            If TypeOf e.Control Is MoldMapNozzle Then
                ' Dropping the entry stops UpdateImage from moving the removed nozzle.
                _nozzlePositions.Remove(e.Control)
            End If
        End Sub

        ''' <summary>
        ''' A resize refits both scale factors but keeps zoom and image center, then redraws.
        ''' </summary>
        Private Sub _moldMap_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _moldMap.SizeChanged
            SetImageParameters()
            UpdateMappingParameters()
        End Sub

        ''' <summary>
        ''' Fractional position of each registered nozzle, keyed by its control.
        ''' </summary>
        Private _nozzlePositions As New Dictionary(Of MoldMapNozzle, Drawing.PointF)
        Public Sub Reset()
            If _sourceImage IsNot Nothing Then
                SetImageParameters()
                ResetGestureParameters()
                UpdateMappingParameters()
            End If
        End Sub

        Private _zoomScaleAtStartOfGesture As Single = 1.0F
        ''' <summary>
        ''' With isAbsolute, zoomFactor counts from the zoom captured when isStart was last true, so
        ''' events don't compound: from 2, factors 1.2 then 1.5 give 2.4 then 3. Without it, the
        ''' factor multiplies the current zoom.
        ''' </summary>
        Public Sub PerformZoom(ByVal zoomFactor As Double, ByVal isAbsolute As Boolean, ByVal isStart As Boolean)
            If _sourceImage IsNot Nothing Then
                If isStart Then
                    _zoomScaleAtStartOfGesture = ZoomScale
                End If

                If isAbsolute Then
                    ZoomScale = _zoomScaleAtStartOfGesture
                End If

                ZoomScale *= CSng(zoomFactor)
                UpdateMappingParameters()
            End If
        End Sub

        Private _imageCenter As Drawing.PointF = New Drawing.PointF(0.0F, 0.0F)
        Public Sub PerformPan(ByVal deltaBoxPixelsX As Integer, ByVal deltaBoxPixelsY As Integer)
            If _sourceImage IsNot Nothing Then
                ' Deltas in map pixels become image pixels, and subtracting moves the image with
                ' the finger. At CombinedScale 2, a 10-pixel drag right moves the center 5 image
                ' pixels left. The next mapping pass clamps the center inside the image.
                _imageCenter.X -= deltaBoxPixelsX / CombinedScale
                _imageCenter.Y -= deltaBoxPixelsY / CombinedScale
                UpdateMappingParameters()
            End If
        End Sub

        Public Sub RepositionNozzle(ByVal nozzle As MoldMapNozzle)
            ' The nozzle must already be registered, or the dictionary lookup throws
            ' KeyNotFoundException.
            SetNozzleLocation(nozzle, _nozzlePositions(nozzle))
        End Sub
        '畫各點相當於比例
        Private Sub AddNozzle(ByVal nozzle As MoldMapNozzle)
            ' Nozzles whose ID is not below the Source count are neither registered nor moved.
            If nozzle.ID < _moldMap.Source.GetCount Then
                Dim realNozzlepoint As Drawing.Point = _moldMap.Source.GetNozzle(nozzle.ID).NozzleLocation
                If _nozzlePositions.Count < (nozzle.ID + 1) Then
                    ' Stores the source location plus 25 on each axis as a fraction of StdSize:
                    ' (75, 125) with StdSize 1000 x 500 gives (0.1, 0.3).
                    _nozzlePositions.Add(nozzle,
                                         New Drawing.PointF(
                                         (realNozzlepoint.X + 25.0) / MoldMap.StdSize.Width,
                                         (realNozzlepoint.Y + 25.0) / MoldMap.StdSize.Height))
                End If

                SetNozzleLocation(nozzle, _nozzlePositions(nozzle))
            End If
        End Sub

        Private Sub SetNozzleLocation(ByVal nozzle As MoldMapNozzle, ByVal nozzlePosition As Drawing.PointF)
            ' Maps the fraction into _nozzleRect, then subtracts half the nozzle's size times
            ' NozzleScale so that point is the control's center. For example, 0.1 in a rect
            ' starting at -200 and 2000 wide gives 0 before the subtraction.
            nozzle.Location = New Drawing.Point(_nozzleRect.Left + (nozzlePosition.X * _nozzleRect.Width) - ((nozzle.Width * NozzleScale) / 2),
                                                _nozzleRect.Top + (nozzlePosition.Y * _nozzleRect.Height) - ((nozzle.Height * NozzleScale) / 2))
        End Sub
        '確認Folder裡面的Image跟我現在視窗大小的比例
        Private Sub SetImageParameters()
            If _sourceImage IsNot Nothing AndAlso _moldMap.Width > 0 AndAlso _moldMap.Height > 0 Then
                ViewportScale = Math.Min(_moldMap.Width / MoldMap.StdSize.Width, _moldMap.Height / MoldMap.StdSize.Height)
                ' Each fit takes the smaller ratio so the whole area fits: an 800 x 400 map and a
                ' 1600 x 1200 image give min(0.5, 0.333) = 0.333.
                ImageScale = Math.Min(_moldMap.Width / _sourceImage.Width, _moldMap.Height / _sourceImage.Height)
            End If
        End Sub

        Private Function CreateBitmap() As System.Drawing.Bitmap
            ' 32 bits without alpha: Mono draws a 24-bit bitmap onto a double-buffered control as
            ' nothing, and the control's nozzles painted over it are lost with it.
            Dim bitmap As New System.Drawing.Bitmap(_moldMap.Width, _moldMap.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
            ' Mono gives a bitmap made in memory no resolution (0 dpi), which SetResolution refuses.
            If _sourceImage.HorizontalResolution > 0 Then bitmap.SetResolution(_sourceImage.HorizontalResolution, _sourceImage.VerticalResolution)

            Return bitmap
        End Function

        Private Sub ResetGestureParameters()
            ' Setting ZoomScale refreshes CombinedScale and NozzleScale from the current fit
            ' factors.
            ZoomScale = 1.0F
            _zoomScaleAtStartOfGesture = 1.0F
            _imageCenter.X = _sourceImage.Width / 2
            _imageCenter.Y = _sourceImage.Height / 2
        End Sub

        Private Sub UpdateMappingParameters()
            If _sourceImage IsNot Nothing AndAlso _moldMap.Width > 0 AndAlso _moldMap.Height > 0 Then
                ' The destination pass runs first because it clamps _imageCenter (passed ByRef),
                ' and the source and nozzle passes use the clamped center.
                ComputeDestinationRectangleDimension(CSng(_sourceImage.Width), _moldMap.Width, _imageCenter.X, _destRect.X, _destRect.Width)
                ComputeDestinationRectangleDimension(CSng(_sourceImage.Height), _moldMap.Height, _imageCenter.Y, _destRect.Y, _destRect.Height)

                ComputeSourceRectangleDimension(_destRect.Width, _imageCenter.X, _srcRect.X, _srcRect.Width)
                ComputeSourceRectangleDimension(_destRect.Height, _imageCenter.Y, _srcRect.Y, _srcRect.Height)

                ComputeNozzleRectangleDimension(_sourceImage.Width, _destRect.X, _moldMap.Width, _imageCenter.X, _nozzleRect.X, _nozzleRect.Width)
                ComputeNozzleRectangleDimension(_sourceImage.Height, _destRect.Y, _moldMap.Height, _imageCenter.Y, _nozzleRect.Y, _nozzleRect.Height)
                UpdateImage()
            End If
        End Sub
        '針對我畫布上的translate
        Private Sub UpdateImage()
            ' A map without area (Mono lays a docked map out at 0 x 0 first) has nothing to draw.
            If _sourceImage IsNot Nothing AndAlso _moldMap.Width > 0 AndAlso _moldMap.Height > 0 Then
                Dim bitmap = CreateBitmap()

                Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(bitmap)
                g.Clear(Core.UI.UiStyles.PaleBackgroundColor)
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g.DrawImage(_sourceImage, _destRect, _srcRect, Drawing.GraphicsUnit.Pixel)
                g.Dispose()

                Dim previousBitmap As Drawing.Bitmap = _renderedBitmap
                ' The new bitmap is handed to the map before the old one is disposed, so the
                ' control never shows a disposed image.
                _moldMap.Image = bitmap
                _renderedBitmap = bitmap
                If previousBitmap IsNot Nothing Then previousBitmap.Dispose()

                For Each nozzleAndPosition In _nozzlePositions
                    SetNozzleLocation(nozzleAndPosition.Key, nozzleAndPosition.Value)
                Next

                RaiseEvent ChildrenMoved(Me, New EventArgs())
            End If
        End Sub

        ''' <summary>
        ''' Works along one axis. A scaled image smaller than the map is centered, and the center is
        ''' forced to its middle. Otherwise it fills the map, and the center shifts so the window
        ''' stays inside the image. Example: image 1000, map 400, scale 0.8 gives span 800, so the
        ''' destination is 0 to 400. The half window is 200 / 0.8 = 250, so a center of 100 (left
        ''' -150) moves to 250.
        ''' </summary>
        Private Sub ComputeDestinationRectangleDimension(ByVal imagePixelSpan As Single, ByVal boxPixelSpan As Single, ByRef imageCenter As Single, ByRef boxNeededPixelOffset As Single, ByRef boxNeededPixelSpan As Single)
            boxNeededPixelSpan = imagePixelSpan * CombinedScale

            If boxNeededPixelSpan < boxPixelSpan Then
                imageCenter = imagePixelSpan / 2.0F
                boxNeededPixelOffset = (boxPixelSpan - boxNeededPixelSpan) / 2.0F
            Else
                boxNeededPixelSpan = boxPixelSpan
                boxNeededPixelOffset = 0.0F

                Dim imageNeededSpan As Single = boxNeededPixelSpan / 2 / CombinedScale
                Dim imageLeft As Single = imageCenter - imageNeededSpan

                If imageLeft < 0 Then
                    imageCenter = imageCenter - imageLeft
                Else
                    Dim imageRight As Single = imageCenter + imageNeededSpan
                    If imageRight > imagePixelSpan Then
                        imageCenter = imageCenter + imagePixelSpan - imageRight
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Source window is the destination span in image pixels, centered on the image center: 400
        ''' / 0.8 = 500, and center 250 gives offset 0.
        ''' </summary>
        Private Sub ComputeSourceRectangleDimension(ByVal boxPixelSpan As Single, ByVal imageCenter As Single, ByRef imageNeededPixelOffset As Single, ByRef imageNeededPixelSpan As Single)
            imageNeededPixelSpan = boxPixelSpan / CombinedScale
            imageNeededPixelOffset = imageCenter - imageNeededPixelSpan / 2.0F
        End Sub

        ''' <summary>
        ''' Places the whole scaled image along one axis in map pixels. If it fits, it starts at the
        ''' destination offset; otherwise the image center meets the map center: center 250, scale
        ''' 0.8, map 400 gives 200 - 200 = 0, spanning 800.
        ''' </summary>
        Private Sub ComputeNozzleRectangleDimension(ByVal imagePixelSpan As Single, ByVal boxPixelOffset As Single, ByVal boxPixelSpan As Single, ByVal imageCenter As Single, ByRef nozzlePixelOffset As Single, ByRef nozzlePixelSpan As Single)
            nozzlePixelSpan = imagePixelSpan * CombinedScale

            If nozzlePixelSpan < boxPixelSpan Then
                nozzlePixelOffset = boxPixelOffset
            Else
                nozzlePixelOffset = (-imageCenter * CombinedScale) + (boxPixelSpan / 2.0F)
            End If
        End Sub

        Private _destRect As New Drawing.RectangleF
        Private _srcRect As New Drawing.RectangleF
        Private _nozzleRect As New Drawing.RectangleF
        ''' <summary>
        ''' Bitmap currently shown by the map, kept so it can be disposed when the next one replaces
        ''' it.
        ''' </summary>
        Private _renderedBitmap As Drawing.Bitmap = Nothing
    End Class
End Namespace
