' Shows a mold image in a PictureBox and lays one nozzle control per source nozzle over it.
' Nozzles are built by reflection from NozzleType, which needs a constructor taking (MoldMap,
' Integer). The source's ImageChanged and NozzleCountChanged events are marshalled to the UI
' thread and rebuild the image or the nozzle list; ReloadChildren then re-adds the child controls.
' Annotations are placed by trying AnnoationPositionList in order around each nozzle. Mouse drags
' start a drag-and-drop whose drop raises NozzleDragged; PointToImage turns the drop's screen
' point into the 0..900 standard space. While Zoomable is on, arrow and +/- keys repeat pans and
' zooms on a timer.
Imports System.Reflection
Namespace UI
<System.ComponentModel.ToolboxItem(True)>
Public Class MoldMap
    Inherits PictureBox

    ''' <summary>
    ''' Side of the standard square coordinate space: PointToImage scales positions inside the
    ''' viewer's NozzleRect to 0..StdDimension, and the control starts at StdSize.
    ''' </summary>
    Public Const StdDimension As Integer = 900

    Public Shared ReadOnly StdSize As New Size(StdDimension, StdDimension)

    ''' <summary>
    ''' About 0.7071. It is used for the 45-degree diagonal annotation offsets, and the cosine
    ''' shares it because sine and cosine are equal at a quarter pi.
    ''' </summary>
    Private Shared ReadOnly sinQuarterPi As Double =
        Math.Sin(Math.PI / 4)
    Private Shared ReadOnly cosQuarterPi As Double =
        sinQuarterPi


#Region "Properties"

    '**************************************************************
    '*** DESIGN-TIME PROPERTY AnnoationPositionList
    '**************************************************************
    Public Enum AnnotationPosition
        North
        South
        East
        West
        Northeast
        Southeast
        Northwest
        Southwest
    End Enum


    ''' <summary>
    ''' PositionAnnotation tries these positions in this order and keeps the first one that is fully
    ''' on screen and overlaps nothing. If the array is empty, every annotation is hidden.
    ''' </summary>
    <System.ComponentModel.Category("Mold Map")>
    <System.ComponentModel.Description("This determines the order of positions around a nozzle that the mold map tests to place an annotations. The default order is North, South, East, West, Northeast, Southest, NorthWest, and SouthWest")>
    Public Property AnnoationPositionList As AnnotationPosition() =
        {AnnotationPosition.North, AnnotationPosition.South,
         AnnotationPosition.East, AnnotationPosition.West,
         AnnotationPosition.Northeast, AnnotationPosition.Southeast,
         AnnotationPosition.Northwest, AnnotationPosition.Southwest}
    '**************************************************************
    '*** END DESIGN-TIME PROPERTY AnnoationPositionList
    '**************************************************************


    '**************************************************************
    '*** DESIGN-TIME PROPERTY AnnotationOffset
    '**************************************************************
    <System.ComponentModel.DefaultValue(35)>
    <System.ComponentModel.Category("Mold Map")>
    <System.ComponentModel.Description("This determines the distance in pixels from a nozzle's center that the mold map places the closest part of an annotation. Note that a circular nozzle has a radius of 25 pixels and the default distance is 35 pixels.")>
    Public Property AnnotationOffset As Single = 35
    '**************************************************************
    '*** END DESIGN-TIME PROPERTY AnnotationOffset
    '**************************************************************


    '**************************************************************
    '*** DESIGN-TIME PROPERTY Draggable
    '**************************************************************
    ''' <summary>
    ''' Controls whether or not the Mold Map nozzles have drag support
    ''' </summary>
    Private _draggable As Boolean = False
    ''' <summary>
    ''' The setter acts only on a real change. ChangeDragSupport then adds or removes the mouse
    ''' handlers for the new value, so handlers are never attached twice.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)>
    <System.ComponentModel.Category("Mold Map")>
    <System.ComponentModel.Description("This controls if the nozzles are draggable. The default value is False, preventing dragging.")>
    Public Property Draggable As Boolean
        Get
            Return _draggable
        End Get
        Set(value As Boolean)
            If _draggable <> value Then
                _draggable = value
                ChangeDragSupport()
            End If
        End Set
    End Property
    '**************************************************************
    '*** END DESIGN-TIME PROPERTY Draggable
    '**************************************************************


    '**************************************************************
    '*** DESIGN-TIME PROPERTY ShowAnnotations
    '**************************************************************
    ''' <summary>
    ''' Controls whether or not the Mold Map nozzles display their verbos annotations
    ''' </summary>
    Private _showAnnotations As Boolean = False
    ''' <summary>
    ''' _showAnnotations is set before ChangeAnnotationVisibility runs. Each Visible change then
    ''' fires OnAnnotationChanged, and PositionAnnotation, which already sees the new flag, places
    ''' the annotation or hides it again.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)>
    <System.ComponentModel.Category("Mold Map")>
    <System.ComponentModel.Description("This controls if annotations are displayed. The default value is False.")>
    Public Property ShowAnnotations As Boolean
        Get
            Return _showAnnotations
        End Get
        Set(value As Boolean)
            If _showAnnotations <> value Then
                _showAnnotations = value
                ChangeAnnotationVisibility()
            End If
        End Set
    End Property
    '**************************************************************
    '*** END DESIGN-TIME PROPERTY ShowAnnotations
    '**************************************************************


    '**************************************************************
    '*** DESIGN-TIME PROPERTY Source
    '**************************************************************
    ''' <summary>
    ''' The source of the mold map displayed data, controls both images and nozzle locations
    ''' </summary>
    Private WithEvents _source As IMoldMapSource = Nothing
    ''' <summary>
    ''' The setter has no equality check: every assignment refreshes both the image and the nozzles.
    ''' Because the field is WithEvents, assigning it also moves the ImageChanged and
    ''' NozzleCountChanged handlers to the new source.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(
        System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Source As IMoldMapSource
        Get
            Return _source
        End Get
        Set(value As IMoldMapSource)
            ' If the value is Nothing, UpdateImage and UpdateNozzles both return early, so the
            ' current image and nozzles stay on screen.
            _source = value
            UpdateImage(Nothing, Nothing)
            UpdateNozzles(Nothing, Nothing)
        End Set
    End Property
    '**************************************************************
    '*** END DESIGN-TIME PROPERTY Source
    '**************************************************************


    '**************************************************************
    '*** DESIGN-TIME PROPERTY NozzleType
    '**************************************************************
    ''' <summary>
    ''' The nozzle type to populate the mold map source with.
    ''' </summary>
    Private _nozzleType As Type = Nothing
    ''' <summary>
    ''' The type must have a public constructor taking (MoldMap, Integer); otherwise UpdateNozzles
    ''' throws MissingMethodException. Changing it rebuilds the nozzles only when a Source is set.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(
        System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property NozzleType As Type
        Get
            Return _nozzleType
        End Get
        Set(value As Type)
            ' Reference comparison: setting the same Type again does not rebuild the nozzles.
            If _nozzleType IsNot value Then
                _nozzleType = value
                UpdateNozzles(Nothing, Nothing)
            End If
        End Set
    End Property
    '**************************************************************
    '*** END DESIGN-TIME PROPERTY NozzleType
    '**************************************************************


    '**************************************************************
    '*** DESIGN-TIME PROPERTY Zoomable
    '**************************************************************
    ''' <summary>
    ''' Control whether or not the Mold Map supports Zoom/Pan capabilities
    ''' </summary>
    Private _zoomable As Boolean = False
    <System.ComponentModel.DefaultValue(False)>
    <System.ComponentModel.Category("Mold Map")>
    <System.ComponentModel.Description("This controls if the mold map supports zoom and pan gestures. The default value is False.")>
    Public Property Zoomable As Boolean
        Get
            Return _zoomable
        End Get
        Set(value As Boolean)
            If _zoomable <> value Then
                _zoomable = value
                ChangeGestureSupport()
            End If
        End Set
    End Property
    '**************************************************************
    '*** END DESIGN-TIME PROPERTY Zoomable
    '**************************************************************

    '**************************************************************
    '*** DESIGN-TIME PROPERTY CanRespondToNonNozzleEvents
    '**************************************************************
    ''' <summary>
    ''' Allow the mold map to respond to non-nozzle drag and drop events
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)>
    <System.ComponentModel.Category("Mold Map")>
    <System.ComponentModel.Description("Allow the mold map to respond to non-nozzle drag and drop events")>
    Public Property CanRespondToNonNozzleDragEvents As Boolean
    '**************************************************************
    '*** END DESIGN-TIME PROPERTY CanRespondToNonNozzleEvents
    '**************************************************************

    '**************************************************************
    '*** DESIGN-TIME PROPERTY ImageFile
    '**************************************************************
    ''' <summary>
    ''' Path to the image to be displayed, setting it will attempt to load
    ''' the image at the path and display it.
    ''' </summary>
    Private _imageFile As String = Nothing

    ''' <summary>
    ''' The setter stores the path and then tries to load it. The previous path comes back only when
    ''' the file exists but loading fails. A path that does not exist is kept even though the
    ''' displayed image stays unchanged.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(
    System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ImageFile As String
        Get
            Return _imageFile
        End Get
        Set(value As String)
            Dim previousFile As String = _imageFile
            _imageFile = value
            If Not LoadFileImage(_imageFile) AndAlso System.IO.File.Exists(value) Then
                _imageFile = previousFile
            End If
        End Set
    End Property
    '**************************************************************
    '*** END DESIGN-TIME PROPERTY ImageFile
    '**************************************************************

    '**************************************************************
    '*** DESIGN-TIME PROPERTY Bitmap
    '**************************************************************
    ''' <summary>
    ''' Getter/setter for the pictureViewers Image value.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(
        System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Bitmap As Bitmap
        Get
            ' Reads and writes the picture viewer's image, not the PictureBox's own Image.
            Return _pictureViewer.Image
        End Get
        Set(value As Bitmap)
            ' Setting a different bitmap clears _imageFile, since the image no longer comes from
            ' that file.
            If (_pictureViewer.Image IsNot value) Then
                _pictureViewer.Image = value
                _imageFile = Nothing
            End If
        End Set
    End Property
    '**************************************************************
    '*** END DESIGN-TIME PROPERTY Bitmap
    '**************************************************************


    '**************************************************************
    '*** DESIGN-TIME HIDDEN PROPERTY SizeMode
    '**************************************************************
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(
        System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads Property SizeMode As PictureBoxSizeMode
        Get
            ' Hidden from the designer. The constructor sets StretchImage.
            Return MyBase.SizeMode
        End Get
        Set(value As PictureBoxSizeMode)
            MyBase.SizeMode = value
        End Set
    End Property
    '**************************************************************
    '*** END DESIGN-TIME HIDDEN PROPERTY SizeMode
    '**************************************************************


#End Region


#Region "Events"

    ''' <summary>
    ''' X and Y are copied from the DragEventArgs, so they are screen coordinates. Pass these args
    ''' to PointToImage to get standard-space coordinates.
    ''' </summary>
    Public Class NozzleDraggedEventArgs
        Inherits EventArgs

        Public ReadOnly Nozzle As MoldMapNozzle
        Public ReadOnly X, Y As Integer

        ''' <summary>
        ''' Friend, so only this assembly can raise the event with real drag data.
        ''' </summary>
        Friend Sub New(ByVal nozzle As MoldMapNozzle, ByVal e As DragEventArgs)
            Me.Nozzle = nozzle
            X = e.X
            Y = e.Y
        End Sub

    End Class

    ''' <summary>
    ''' NozzleDragged event for handling nozzle drop locations
    ''' </summary>
    <System.ComponentModel.Category("Mold Map")>
    <System.ComponentModel.Description("Event raised when a nozzle is dragged and dropped.")>
    Public Event NozzleDragged(ByVal sender As Object, ByVal e As NozzleDraggedEventArgs)

    ''' <summary>
    ''' Carries the nozzle control that raised Click.
    ''' </summary>
    Public Class NozzleClickedEventArgs
        Inherits EventArgs

        Public ReadOnly Nozzle As MoldMapNozzle

        Friend Sub New(ByVal nozzle As MoldMapNozzle)
            Me.Nozzle = nozzle
        End Sub
    End Class

    <System.ComponentModel.Category("Mold Map")>
    <System.ComponentModel.Description("Event raised when a nozzle is clicked")>
    Public Event NozzleClicked(ByVal sender As Object, ByVal e As NozzleClickedEventArgs)
#End Region

    ''' <summary>
    ''' Index i holds the nozzle built with index i in UpdateNozzles, so it lines up with
    ''' Source.GetNozzle(i).
    ''' </summary>
    Private _nozzles As New List(Of MoldMapNozzle)

    ''' <summary>
    ''' A lazy iterator over _nozzles.Count. Each enumeration asks the source again for visibility,
    ''' unless resetAll makes it yield every index without touching Source.
    ''' </summary>
    Private Iterator Function _GetVisibleNozzlesIndices(ByVal resetAll As Boolean) As IEnumerable(Of Integer)
        For i = 0 To _nozzles.Count - 1
            If resetAll OrElse Me.Source.GetNozzle(i).NozzleVisible Then
                Yield i
            End If
        Next
    End Function

    ''' <summary>
    ''' Resets the locations of visible nozzles, or of all nozzles when resetAll is True, then
    ''' re-adds the child controls. The iterator is enumerated twice, once by Count and once by
    ''' ToArray. With no nozzles, or all of them hidden, nothing is reset or reloaded.
    ''' </summary>
    Public Sub ResetNozzleLocations(Optional resetAll As Boolean = False)
        Dim indicesEnumerable = _GetVisibleNozzlesIndices(resetAll)

        If indicesEnumerable.Count = 0 Then
            Exit Sub
        End If

        MoldMapSourceHelper.ResetNozzleLocations(Source, indicesEnumerable.ToArray)
        ReloadChildren()
    End Sub

    ''' <summary>
    ''' Makes Screen coordinates relative to the containing MoldMap
    ''' </summary>
    ''' <param name="e">Screen coordinates</param>
    ''' <returns>Point relative to MoldMap</returns>
    Public Function PointToImage(ByVal e As NozzleDraggedEventArgs) As Point
        ' Convenience overload that takes the screen coordinates carried by a drop event.
        Return PointToImage(New Point(e.X, e.Y))
    End Function

    Public Function PointToImage(ByVal x As Integer, ByVal y As Integer) As Point
        Return PointToImage(New Point(x, y))
    End Function


    ''' <summary>
    ''' Converts a screen point to the client point, then to a nozzle's top-left position in
    ''' standard space. It uses the first nozzle's size, or 50x50 when there are no nozzles, so a
    ''' nozzle centred on the pointer is kept inside the control.
    ''' </summary>
    Public Function PointToImage(ByVal screenPoint As Point) As Point
        Dim p = PointToClient(screenPoint)
        Dim nozzleSize As Size

        If Nozzles.Count > 0 Then
            nozzleSize = Nozzles(0).Size
        Else
            nozzleSize = New Size(50, 50)
        End If

        Dim x As Single = AdjustCoordinate(p.X, nozzleSize.Width, Me.Width, _pictureViewer.NozzleRect.X, _pictureViewer.NozzleRect.Width)
        Dim y As Single = AdjustCoordinate(p.Y, nozzleSize.Height, Me.Height, _pictureViewer.NozzleRect.Y, _pictureViewer.NozzleRect.Height)

        ' The Single values are narrowed to Integer with VB rounding: to the nearest value, with
        ' halves going to even.
        Return New Point(x, y)
    End Function

    ''' <summary>
    ''' Centres the nozzle on the coordinate, clamps it inside 0..maximumDimension, makes it
    ''' relative to the NozzleRect, and scales it to StdDimension. For example, coordinate 300,
    ''' nozzle 50, max 900, offset 50, rect 450: 300-25=275, minus 50 is 225, and 225/450*900 = 450.
    ''' A coordinate of 10 gives -15, which is clamped to 0.
    ''' </summary>
    Private Function AdjustCoordinate(ByVal coordinate As Integer, ByVal nozzleDimension As Integer, ByVal maximumDimension As Integer, ByVal nozzleRectOffset As Single, ByVal nozzleRectDimension As Single) As Single
        Dim pos As Single

        pos = coordinate - (nozzleDimension / 2)
        If pos < 0 Then
            pos = 0
        ElseIf pos + nozzleDimension > maximumDimension Then
            pos = maximumDimension - nozzleDimension
        End If
        pos = pos - nozzleRectOffset

        Return pos / nozzleRectDimension * StdDimension
    End Function

    ''' <summary>
    ''' Field initializer, so the viewer exists before the constructor body runs and before any
    ''' property setter uses it.
    ''' </summary>
    Private WithEvents _pictureViewer As New MoldMapPictureViewer(Me)
    ''' <summary>
    ''' A shared number font for all nozzles. It is built lazily by GetNumberFont and discarded when
    ''' the viewer's nozzle size changes.
    ''' </summary>
    Private _numberFont As Font = Nothing
    Public ReadOnly Property NumberFont As Font
        Get
            Return _numberFont
        End Get
    End Property

    ''' <summary>
    ''' The first caller after a reset builds the font from its own Graphics and the nozzle count.
    ''' Every other nozzle and every annotation is then invalidated, so they repaint with the shared
    ''' font. Later calls just return the cached font.
    ''' </summary>
    Public Function GetNumberFont(ByVal nozzle As MoldMapNozzle, ByVal g As Graphics) As Font
        If _numberFont Is Nothing Then
            _numberFont = nozzle.CreateNumberFont(g, Me.Nozzles.Count)
            For Each n In Me.Nozzles
                If n IsNot nozzle Then
                    n.Invalidate()
                End If
                If n.Annotation IsNot Nothing Then
                    n.Annotation.Invalidate()
                End If
            Next
        End If
        Return _numberFont
    End Function

    ''' <summary>
    ''' Sets up the standard square size, stretched image and pale background.
    ''' </summary>
    Public Sub New()
        Me.Size = StdSize
        Me.SizeMode = PictureBoxSizeMode.StretchImage
        Me.BackColor = UiStyles.PaleBackgroundColor

        ' Lets the control take focus so the keyboard pan and zoom handlers receive keys.
        ' OnMouseDown also takes focus.
        Me.SetStyle(ControlStyles.Selectable, True)
        Me.TabStop = True

    End Sub

    ''' <summary>
    ''' Gesture support needs a window handle and is skipped in the designer. A Zoomable value set
    ''' before the handle existed takes effect here.
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)

        If Helper.DesignMode Then
            Return
        End If

        ChangeGestureSupport()
    End Sub

    ''' <summary>
    ''' Clears the field directly rather than through Source, so nothing is refreshed. As a
    ''' WithEvents field, clearing it also detaches the source's event handlers.
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(ByVal e As EventArgs)
        MyBase.OnHandleDestroyed(e)
        _source = Nothing
    End Sub

    ''' <summary>
    ''' Returns a new array copy on each call. Loops that use Nozzles.Count and Nozzles(i) build a
    ''' fresh array every time.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Nozzles As MoldMapNozzle()
        Get
            Return _nozzles.ToArray
        End Get
    End Property


    ''' <summary>
    ''' Armed on a nozzle MouseDown while Draggable is on. A move past the threshold turns it into a
    ''' drag; MouseLeave or MouseUp cancels it.
    ''' </summary>
    Private _nozzleDragTest As Boolean = False
    Private _nozzleDragMouseDownLocation As Point

    ''' <summary>
    ''' The gesture key being repeated by the timer, or Keys.None when none is held.
    ''' </summary>
    Private _dkgKeyDown As Keys = Keys.None
    Private WithEvents _dkgTimer As Timer = Nothing

    ''' <summary>
    ''' Replaces all child controls with the current nozzles, then their annotations. Controls.Clear
    ''' does not dispose the removed controls. Passing True first rebuilds the nozzle list from the
    ''' source.
    ''' </summary>
    Public Sub ReloadChildren(Optional reloadNozzles As Boolean = False)

        If reloadNozzles Then
            UpdateNozzles(Nothing, Nothing)
        End If

        Me.Controls.Clear()
        Me.Controls.AddRange(Nozzles)
        ' Nozzles are resized to the viewer's nozzle size only when that size is positive in both
        ' dimensions and differs from the first nozzle's size.
        If Nozzles.Count > 0 AndAlso Nozzles(0).Size <> _pictureViewer.NozzleSize Then
            If _pictureViewer.NozzleSize.Width > 0 AndAlso _pictureViewer.NozzleSize.Height > 0 Then
                For Each n In Nozzles
                    n.Size = _pictureViewer.NozzleSize
                Next
            End If
        End If
        ' Annotations are added after all nozzles so PositionAnnotation's parent check passes and
        ' every nozzle is an obstacle. Each annotation is also checked against annotations added
        ' before it, but not against later ones.
        For Each n In Nozzles
            If n.Annotation IsNot Nothing Then
                Me.Controls.Add(n.Annotation)
                PositionAnnotation(n)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handles the source's ImageChanged. Calls from other threads are re-posted to the UI thread
    ''' with BeginInvoke, and children are reloaded only when nozzles exist.
    ''' </summary>
    Private Sub UpdateImage(sender As Object, e As EventArgs) Handles _source.ImageChanged
        If Me.InvokeRequired Then
            Me.BeginInvoke(
                Sub() UpdateImage(sender, e))
            Return
        End If

        If _source Is Nothing Then
            Exit Sub
        End If

        _pictureViewer.Image = _source.GetImage()
        If Nozzles.Count > 0 Then
            ReloadChildren()
        End If
    End Sub

    ''' <summary>
    ''' Handles NozzleCountChanged. It marshals to the UI thread, builds one new nozzle per source
    ''' index, and hands them to ChangeNozzles, which disposes the old ones because none of them are
    ''' in the new array.
    ''' </summary>
    Private Sub UpdateNozzles(sender As Object, e As EventArgs) Handles _source.NozzleCountChanged

        If Me.InvokeRequired Then
            Me.BeginInvoke(
                Sub() UpdateNozzles(sender, e))
            Return
        End If

        If Source Is Nothing Or NozzleType Is Nothing Then
            Exit Sub
        End If

        Dim constructor = _nozzleType.GetConstructor({GetType(MoldMap), GetType(Integer)})
        If constructor Is Nothing Then
            Throw New MissingMethodException
        End If

        Dim i As Integer
        ' A count of 0 gives an empty array, so ChangeNozzles clears all nozzles.
        Dim newNozzles(Source.GetCount - 1) As MoldMapNozzle
        For i = 0 To Source.GetCount - 1
            ' Exceptions thrown by the nozzle constructor reach the caller wrapped in
            ' TargetInvocationException, as reflection invocation does.
            newNozzles(i) = constructor.Invoke({Me, i})
        Next
        ChangeNozzles(newNozzles)
    End Sub

    ''' <summary>
    ''' Copies the file image into a new Bitmap and disposes the loaded image. Any exception is
    ''' swallowed. It returns True only when the file exists and the copy succeeds.
    ''' </summary>
    Private Function LoadFileImage(ByVal path As String) As Boolean
        Try
            If System.IO.File.Exists(path) Then
                Dim i As Image = ImageHelpers.GetImageNonLocking(path)
                _pictureViewer.Image = New Bitmap(i)
                i.Dispose()
                If _imageFile <> path Then
                    _imageFile = path
                End If
                Return True
            End If
        Catch

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Detaches handlers from the current nozzles and disposes those, with their annotations, that
    ''' are not in the new array. It then swaps the list and attaches handlers to the new nozzles.
    ''' Drag handlers are touched only while Draggable is True.
    ''' </summary>
    Public Sub ChangeNozzles(ByVal newNozzles As MoldMapNozzle())
        Dim n As MoldMapNozzle

        For Each n In Nozzles
            RemoveHandler n.Click, AddressOf OnNozzleClick
            RemoveHandler n.AnnotationChanged, AddressOf OnNozzleAnnotationChanged
            ' True means remove.
            If Draggable Then
                ModifyDragHandlers(n, True)
            End If
            RemoveAnnotationHandlers(n.Annotation)
            ' Nozzles that appear in both arrays are kept alive and simply get their handlers
            ' again below.
            If Array.IndexOf(newNozzles, n) < 0 Then
                If n.Annotation IsNot Nothing Then
                    n.Annotation.Dispose()
                End If
                n.Dispose()
            End If
        Next
        _nozzles.Clear()
        _nozzles.AddRange(newNozzles)
        For Each n In Nozzles
            AddHandler n.Click, AddressOf OnNozzleClick
            AddHandler n.AnnotationChanged, AddressOf OnNozzleAnnotationChanged
            If Draggable Then
                ModifyDragHandlers(n, False)
            End If
            If n.Annotation IsNot Nothing Then
                AddAnnotationHandlers(n.Annotation)
            End If
        Next

        ' This code manages the MoldMap's aptitude to support setup/automated setup
        ' If all of the nozzles are stacked (all at the same location), rearrange them in a square box.
        If Nozzles.Count > 1 Then
            ' Groups the source's nozzles by location. A single group means every nozzle shares
            ' one location. The helper is then called with Nothing as the index list, and
            ' MustSaveRecipe signals that locations changed.
            Dim grouping = Source.GetAllNozzles.GroupBy(Function(c) c.NozzleLocation)
            If grouping.Count = 1 Then
                MoldMapSourceHelper.ResetNozzleLocations(Source, Nothing)
                RaiseEvent MustSaveRecipe()
            End If
        End If
        ReloadChildren()
    End Sub

    ''' <summary>
    ''' Raised only after stacked nozzles have been rearranged in ChangeNozzles.
    ''' </summary>
    Public Event MustSaveRecipe()

    ''' <summary>
    ''' Creates gesture support once while Zoomable is on and keeps the existing instance. Turning
    ''' Zoomable off drops it, which also stops WndProc forwarding.
    ''' </summary>
    Private Sub ChangeGestureSupport()
        If Helper.DesignMode Then
            Return
        End If

        If Zoomable Then
            If _pictureViewer.GestureSupport Is Nothing Then
                _pictureViewer.GestureSupport = New GestureSupport(Me)
            End If
        Else
            _pictureViewer.GestureSupport = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Adds or removes drag handlers on every nozzle to match the current Draggable value.
    ''' </summary>
    Private Sub ChangeDragSupport()
        If Helper.DesignMode Then
            Return
        End If

        For Each n As MoldMapNozzle In _nozzles
            ModifyDragHandlers(n)
        Next
    End Sub

    ''' <summary>
    ''' Applies ShowAnnotations to every existing annotation. The resulting VisibleChanged events
    ''' re-run placement through OnAnnotationChanged.
    ''' </summary>
    Private Sub ChangeAnnotationVisibility()
        If Helper.DesignMode Then
            Return
        End If

        For Each n In Nozzles
            If n.Annotation IsNot Nothing Then
                n.Annotation.Visible = ShowAnnotations
            End If
        Next
    End Sub

    ''' <summary>
    ''' MouseLeave and MouseUp share one handler because both only cancel a pending drag test.
    ''' Removing a handler that was never added is a no-op.
    ''' </summary>
    Private Sub ModifyDragHandlers(ByVal control As Control, Optional ByVal remove As Boolean = False)
        If Draggable And Not remove Then
            AddHandler control.MouseDown, AddressOf OnNozzleMouseDown
            AddHandler control.MouseLeave, AddressOf OnNozzleMouseLeaveUp
            AddHandler control.MouseMove, AddressOf OnNozzleMouseMove
            AddHandler control.MouseUp, AddressOf OnNozzleMouseLeaveUp
        Else
            RemoveHandler control.MouseDown, AddressOf OnNozzleMouseDown
            RemoveHandler control.MouseLeave, AddressOf OnNozzleMouseLeaveUp
            RemoveHandler control.MouseMove, AddressOf OnNozzleMouseMove
            RemoveHandler control.MouseUp, AddressOf OnNozzleMouseLeaveUp
        End If
    End Sub

    ''' <summary>
    ''' Every message goes to gesture support first, then to normal PictureBox processing.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If _pictureViewer.GestureSupport IsNot Nothing Then
            _pictureViewer.GestureSupport.OnWndProc(m)
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Does nothing without an annotation, with annotations hidden, or before the annotation has a
    ''' parent. A nozzle under 25% visible hides its annotation. Otherwise each position in order is
    ''' tried; the candidate must be fully visible and must not intersect any other control that is
    ''' at least 25% visible, ignoring the nozzle and its own annotation. The first candidate that
    ''' passes wins; if none does, the annotation is hidden.
    ''' </summary>
    Private Sub PositionAnnotation(ByVal nozzle As MoldMapNozzle)
        If nozzle.Annotation Is Nothing OrElse
        Not ShowAnnotations OrElse
        nozzle.Annotation.Parent Is Nothing Then
            Exit Sub
        End If
        If Not IsVisible(nozzle, 0.25) Then
            nozzle.Annotation.Visible = False
            Exit Sub
        Else
            For Each pos In AnnoationPositionList
                Dim r = GetCandidateRectangle(nozzle, pos)
                If Not IsRectangleVisible(r, 1) Then
                    Continue For
                End If

                Dim intersected As Boolean = False
                For Each control As Control In Controls
                    If control Is nozzle OrElse control Is nozzle.Annotation OrElse
                    Not IsVisible(control, 0.25) Then
                        Continue For
                    End If
                    ' Only the last value matters, because the loop exits as soon as one overlap
                    ' is found.
                    intersected = r.IntersectsWith(control.Bounds)
                    If intersected Then
                        Exit For
                    End If
                Next
                If Not intersected Then
                    nozzle.Annotation.Visible = True
                    nozzle.Annotation.Location = r.Location
                    Exit Sub
                End If
            Next
        End If
        nozzle.Annotation.Visible = False
    End Sub


    ''' <summary>
    ''' A control counts only if Visible and at least fractionAllowable of its bounds lie in the
    ''' parent's client rectangle.
    ''' </summary>
    Private Function IsVisible(ByVal control As Control, ByVal fractionAllowable As Single) As Boolean
        Return control.Visible AndAlso
                IsRectangleVisible(control.Bounds, fractionAllowable)
    End Function

    ''' <summary>
    ''' Compares the area inside the parent's client rectangle with a fraction of the full area. For
    ''' example, a 50x50 rectangle with a 30x50 overlap gives 1500, which is at least 0.25*2500=625.
    ''' A fraction of 1 requires full containment, and with no parent the result is False.
    ''' </summary>
    Private Function IsRectangleVisible(ByVal r As Rectangle, ByVal fractionAllowable As Single) As Boolean
        If IsNothing(Me.Parent) OrElse IsNothing(Me.Parent.ClientRectangle) Then
            Return False
        End If

        Dim ir = Rectangle.Intersect(r, Parent.ClientRectangle)
        Return (ir.Width * ir.Height) >= fractionAllowable * r.Width * r.Height
    End Function

    ''' <summary>
    ''' Puts the annotation's nearest edge or corner AnnotationOffset from the nozzle centre (h, k).
    ''' For example, centre (100,100), offset 35, annotation height 20: Northeast gives
    ''' 35*0.7071=24.75, so x=Ceiling(124.75)=125 and y=Floor(75.25)-20=55.
    ''' </summary>
    Private Function GetCandidateRectangle(ByVal nozzle As MoldMapNozzle, ByVal position As AnnotationPosition) As Rectangle
        Dim a As Double = nozzle.Width / 2
        Dim b As Double = nozzle.Height / 2
        Dim h As Double = (nozzle.Left + nozzle.Right) / 2
        Dim k As Double = (nozzle.Top + nozzle.Bottom) / 2

        Dim x, y As Integer

        Select Case position
            Case AnnotationPosition.North
                x = CInt(h - nozzle.Annotation.Width / 2)
                y = CInt(k - AnnotationOffset - nozzle.Annotation.Height)
            Case AnnotationPosition.South
                x = CInt(h - nozzle.Annotation.Width / 2)
                y = CInt(k + AnnotationOffset)
            Case AnnotationPosition.East
                x = CInt(h + AnnotationOffset)
                y = CInt(k - nozzle.Annotation.Height / 2)
            Case AnnotationPosition.West
                x = CInt(h - AnnotationOffset - nozzle.Annotation.Width)
                y = CInt(k - nozzle.Annotation.Height / 2)
            Case AnnotationPosition.Northeast
                x = CInt(Math.Ceiling(h + AnnotationOffset * sinQuarterPi))
                y = CInt(Math.Floor(k - AnnotationOffset * cosQuarterPi) - nozzle.Annotation.Height)
            Case AnnotationPosition.Southeast
                x = CInt(Math.Ceiling(h + AnnotationOffset * sinQuarterPi))
                y = CInt(Math.Floor(k + AnnotationOffset * cosQuarterPi))
            Case AnnotationPosition.Northwest
                x = CInt(Math.Ceiling(h - AnnotationOffset * sinQuarterPi) - nozzle.Annotation.Width)
                y = CInt(Math.Floor(k - AnnotationOffset * cosQuarterPi) - nozzle.Annotation.Height)
            Case AnnotationPosition.Southwest
                x = CInt(Math.Ceiling(h - AnnotationOffset * sinQuarterPi) - nozzle.Annotation.Width)
                y = CInt(Math.Floor(k + AnnotationOffset * cosQuarterPi))
            ' Reached only for integer values outside the defined enum members.
            Case Else
                Throw New ArgumentException("Unknown AnnoationPosition " & position.ToString)
        End Select
        Return New Rectangle(x, y, nozzle.Annotation.Width, nozzle.Annotation.Height)
    End Function


    ''' <summary>
    ''' Nozzle drops are handled only while CanRespondToNonNozzleDragEvents is False. NozzleDragged
    ''' carries screen coordinates, and children are reloaded even when the payload is not a nozzle.
    ''' </summary>
    Protected Overrides Sub OnDragDrop(drgevent As System.Windows.Forms.DragEventArgs)
        MyBase.OnDragDrop(drgevent)
        If Me.CanRespondToNonNozzleDragEvents = False Then
            Dim n = DragDropContainer(Of MoldMapNozzle).GetDraggedObject(drgevent)
            If n IsNot Nothing Then
                RaiseEvent NozzleDragged(Me, New NozzleDraggedEventArgs(n, drgevent))
            End If
            ReloadChildren()
        End If
    End Sub

    ''' <summary>
    ''' Sets the drop effect on entry as well as on each move, so the cursor is right from the first
    ''' frame.
    ''' </summary>
    Protected Overrides Sub OnDragEnter(drgevent As DragEventArgs)
        MyBase.OnDragEnter(drgevent)
        If Me.CanRespondToNonNozzleDragEvents = False Then
            SetDragEffect(drgevent)
        End If
    End Sub

    Protected Overrides Sub OnDragOver(drgevent As DragEventArgs)
        MyBase.OnDragOver(drgevent)
        If Me.CanRespondToNonNozzleDragEvents = False Then SetDragEffect(drgevent)
    End Sub

    ''' <summary>
    ''' Allows Move only for a nozzle payload whose client point lies inside NozzleRect. Left and
    ''' top edges are included, right and bottom edges are not; any other payload gets None.
    ''' </summary>
    Private Sub SetDragEffect(ByVal drgevent As DragEventArgs)
        Dim n As MoldMapNozzle = DragDropContainer(Of MoldMapNozzle).GetDraggedObject(drgevent)
        If n Is Nothing Then
            drgevent.Effect = DragDropEffects.None
            Return
        End If
        Dim p As Point = PointToClient(New Point(drgevent.X, drgevent.Y))

        If p.X < _pictureViewer.NozzleRect.Left OrElse
        p.X >= _pictureViewer.NozzleRect.Right OrElse
        p.Y < _pictureViewer.NozzleRect.Top OrElse
        p.Y >= _pictureViewer.NozzleRect.Bottom Then
            drgevent.Effect = DragDropEffects.None
        Else
            drgevent.Effect = DragDropEffects.Move
        End If
    End Sub

    ''' <summary>
    ''' After the viewer moves its children, every annotation is re-placed, but only while
    ''' annotations are shown.
    ''' </summary>
    Private Sub pictureViewer_ChildrenMoved(sender As Object, e As EventArgs) Handles _pictureViewer.ChildrenMoved
        If ShowAnnotations Then
            For i As Integer = 0 To _nozzles.Count - 1
                PositionAnnotation(_nozzles(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Drops the cached number font so the next GetNumberFont call rebuilds it for the new size,
    ''' then resizes and repositions each nozzle.
    ''' </summary>
    Private Sub pictureViewer_NozzleSizeChanged(sender As Object, e As EventArgs) Handles _pictureViewer.NozzleSizeChanged
        _numberFont = Nothing
        For Each n In Nozzles
            n.Size = _pictureViewer.NozzleSize
            _pictureViewer.RepositionNozzle(n)
        Next
    End Sub

    ''' <summary>
    ''' The sender is the nozzle control whose Click fired.
    ''' </summary>
    Private Sub OnNozzleClick(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent NozzleClicked(Me, New NozzleClickedEventArgs(sender))
    End Sub

    ''' <summary>
    ''' Moves the size and visibility handlers and the child control from the previous annotation to
    ''' the new one, then places the new one.
    ''' </summary>
    Private Sub OnNozzleAnnotationChanged(ByVal sender As Object, ByVal e As MoldMapNozzle.AnnotationChangedEventArgs)
        Dim n As MoldMapNozzle = sender

        RemoveAnnotationHandlers(e.PreviousAnnotation)
        AddAnnotationHandlers(n.Annotation)

        If e.PreviousAnnotation IsNot Nothing Then
            Controls.Remove(e.PreviousAnnotation)
        End If
        If n.Annotation IsNot Nothing Then
            Controls.Add(n.Annotation)
            PositionAnnotation(n)
        End If
    End Sub

    Private Sub AddAnnotationHandlers(ByVal annotation As Control)
        If annotation Is Nothing Then
            Exit Sub
        End If

        AddHandler annotation.SizeChanged, AddressOf OnAnnotationChanged
        AddHandler annotation.VisibleChanged, AddressOf OnAnnotationChanged
    End Sub

    Private Sub RemoveAnnotationHandlers(ByVal annotation As Control)
        If annotation Is Nothing Then
            Exit Sub
        End If

        RemoveHandler annotation.SizeChanged, AddressOf OnAnnotationChanged
        RemoveHandler annotation.VisibleChanged, AddressOf OnAnnotationChanged
    End Sub

    ''' <summary>
    ''' Finds the nozzle that owns the annotation by linear search and re-places it. Visible changes
    ''' made inside PositionAnnotation also come back here.
    ''' </summary>
    Private Sub OnAnnotationChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim annotation As Control = sender
        Dim i As Integer

        For i = 0 To Nozzles.Count - 1
            If annotation Is Nozzles(i).Annotation Then
                PositionAnnotation(Nozzles(i))
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' The location is in the nozzle's client coordinates, and the test is armed only while
    ''' Draggable is on.
    ''' </summary>
    Private Sub OnNozzleMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        _nozzleDragTest = Draggable
        _nozzleDragMouseDownLocation = e.Location
    End Sub

    Private Sub OnNozzleMouseLeaveUp(ByVal sender As Object, ByVal e As EventArgs)
        _nozzleDragTest = False
    End Sub

    ''' <summary>
    ''' A drag starts once the squared distance exceeds 25, that is more than 5 pixels. dx=3, dy=4
    ''' gives 25 and no drag; dx=4, dy=4 gives 32 and starts one. DoDragDrop does not return until
    ''' the drop finishes.
    ''' </summary>
    Private Sub OnNozzleMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim dx, dy As Integer


        If _nozzleDragTest Then
            dx = e.X - _nozzleDragMouseDownLocation.X
            dy = e.Y - _nozzleDragMouseDownLocation.Y
            If dx * dx + dy * dy > 25 Then
                _nozzleDragTest = False
                DoDragDrop(New DragDropContainer(Of MoldMapNozzle)(sender), DragDropEffects.Move)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first gesture key pressed starts the 50 ms repeat timer and acts at once. While it is
    ''' held, auto-repeat KeyDowns and other gesture keys are marked handled but ignored, because
    ''' _dkgKeyDown is no longer None.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        If _dkgIsGestureKey(e.KeyCode) Then
            e.Handled = True
            If _dkgKeyDown = Keys.None Then
                If _dkgTimer Is Nothing Then
                    _dkgTimer = New Timer
                    _dkgTimer.Interval = 50
                End If
                _dkgKeyDown = e.KeyCode
                _dkgTimer.Start()
                _dkgPerformGesture()
            End If
        Else
            MyBase.OnKeyDown(e)
        End If
    End Sub

    ''' <summary>
    ''' Only releasing the key that started the repeat stops it. The timer exists here because
    ''' _dkgKeyDown is set only after the timer is created.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        If _dkgIsGestureKey(e.KeyCode) Then
            e.Handled = True
            If _dkgKeyDown = e.KeyCode Then
                _dkgTimer.Stop()
                _dkgKeyDown = Keys.None
            End If
        Else
            MyBase.OnKeyUp(e)
        End If
    End Sub

    ''' <summary>
    ''' Stops repeating on focus loss, since the matching KeyUp would go to another control.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(e As EventArgs)
        If _dkgTimer IsNot Nothing Then
            _dkgTimer.Stop()
        End If
        _dkgKeyDown = Keys.None
        MyBase.OnLostFocus(e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.Focus()
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' Marks gesture keys as input keys so arrows reach OnKeyDown instead of moving focus.
    ''' </summary>
    Protected Overrides Sub OnPreviewKeyDown(e As PreviewKeyDownEventArgs)
        e.IsInputKey = _dkgIsGestureKey(e.KeyCode)
    End Sub

    Private Sub _dkgTimer_Tick(sender As Object, e As EventArgs) Handles _dkgTimer.Tick
        _dkgPerformGesture()
    End Sub

    Private Function _dkgIsGestureKey(ByVal keycode As Keys) As Boolean
        Select Case keycode
            Case Keys.Add, Keys.Subtract,
                Keys.Up, Keys.Down, Keys.Left, Keys.Right
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Does nothing unless Zoomable, although the timer keeps ticking. Pan signs run opposite to
    ''' the arrow: Down pans by (0,-100). 0.90909... is 1/1.1, so one + and one - give back the same
    ''' scale.
    ''' </summary>
    Private Sub _dkgPerformGesture()
        If Me.Zoomable = False Then
            Exit Sub
        End If

        Select Case _dkgKeyDown
            Case Keys.Down
                _pictureViewer.PerformPan(0, -100)
            Case Keys.Up
                _pictureViewer.PerformPan(0, 100)
            Case Keys.Left
                _pictureViewer.PerformPan(100, 0)
            Case Keys.Right
                _pictureViewer.PerformPan(-100, 0)
            Case Keys.Add
                _pictureViewer.PerformZoom(1.1, False, False)
            Case Keys.Subtract
                _pictureViewer.PerformZoom(0.9090909090909091, False, False)
        End Select
    End Sub

End Class
End Namespace
