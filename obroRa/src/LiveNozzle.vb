''' <summary>
''' A mold-map nozzle control that shows one valve pin's live position as a colored marker with a
''' text annotation beside it. The nested Helper listens for PMAC poll completions, moves the work
''' onto the map's UI thread, and pushes each pin position and enable flag into the map's LiveNozzle
''' instances. PinPosition turns a position into the LedClosed, LedOpened and Invalid flags, and
''' each flag setter calls SetNozzleColor when its value changes. The annotation label takes its
''' font and starting size on its first successful paint and after that only grows. Helper also
''' keeps the show-annotations choice in user settings and unhooks from the poll event once the map
''' loses its parent.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> Public Class LiveNozzle : Inherits RALBETO.Framework.Core.UI.MoldMapNozzle

  ''' <summary>
  ''' The annotation font is this fraction of the map's number font size, so a 12-point number font
  ''' gives a 9-point annotation.
  ''' </summary>
  Const _annotationFontScale As Single = 0.75
  ''' <summary>
  ''' The minimum annotation width is measured as this many "0" characters.
  ''' </summary>
  Const _annotationCharacterCount As Integer = 6

#Region "Members"
  Private _ledClosed As Boolean = False
  Private _ledEnabled As Boolean = False
  Private _ledOpened As Boolean = False
  Private _invalid As Boolean = False
  Private _selected As Boolean = False
  ''' <summary>
  ''' The value stays NaN until the first position arrives. NaN never compares equal, so assigning
  ''' NaN again still runs the setter's NaN branch.
  ''' </summary>
  Private _pinPosition As Double = Double.NaN
  ''' <summary>
  ''' This flag is cleared only once the map returns a non-null font, so the font and size setup is
  ''' retried on later paints until it succeeds.
  ''' </summary>
  Private _firstAnnotationPaint As Boolean = True
#End Region

#Region "Constructors"
  Public Sub New(moldMap As RALBETO.Framework.Core.UI.MoldMap, id As Integer)
    MyBase.New(moldMap, id)

    Me.BorderColor = Nothing
    ' The shape is chosen once, from the pending control mode at construction. A later mode change
    ' does not reshape an existing nozzle.
    If Globals.Controller._control_mode(id).PendingUserValue = ValveControlMode.UnsupportedIncremental Then
      Me.Shape = NozzleShape.Square
    Else
      Me.Shape = NozzleShape.Circle
    End If
    Me.TextColor = Color.Black

    ' The label starts hidden and empty. PinPosition supplies its text and AnnotationPaint gives
    ' it a font and size.
    Dim annotationLabel As New Label
    Me.Annotation = annotationLabel
    With annotationLabel
      .Text = String.Empty
      .AutoSize = False
      .TextAlign = ContentAlignment.MiddleCenter
      .Visible = False
      .ForeColor = Color.Black
      AddHandler .Paint, AddressOf AnnotationPaint
    End With

    ' _ledEnabled starts False, so a new nozzle is gray until Helper enables it.
    SetNozzleColor()
  End Sub
#End Region

  'define/handle color here

#Region "LED Backing Fields"
  ''' <summary>
  ''' Each LED setter recolors only when its value changes, so repeated polls with the same state do
  ''' not reassign colors.
  ''' </summary>
  Public Property LedClosed As Boolean
    Get
      Return _ledClosed
    End Get
    Set(ByVal val As Boolean)
      If _ledClosed <> val Then
        _ledClosed = val
        SetNozzleColor()
      End If
    End Set
  End Property

  ''' <summary>
  ''' This property is private, yet Helper sets it in UpdateNozzles, which works because a nested
  ''' class can reach its container's private members.
  ''' </summary>
  Private Property LedEnabled As Boolean
    Get
      Return _ledEnabled
    End Get
    Set(ByVal val As Boolean)
      If _ledEnabled <> val Then
        _ledEnabled = val
        SetNozzleColor()
      End If
    End Set
  End Property

  Public Property LedOpened As Boolean
    Get
      Return _ledOpened
    End Get
    Set(ByVal val As Boolean)
      If _ledOpened <> val Then
        _ledOpened = val
        SetNozzleColor()
      End If
    End Set
  End Property

  Private Property Invalid As Boolean
    Set(ByVal value As Boolean)
      If value = _invalid Then Exit Property
      _invalid = value
      SetNozzleColor()
    End Set
    Get
      Return _invalid
    End Get
  End Property
#End Region

#Region "Other Properties"
  ''' <summary>
  ''' Selection changes only the border: black when selected, no border color otherwise. The
  ''' property is overridable so subclasses can add behavior.
  ''' </summary>
  Public Overridable Property Selected As Boolean
    Get
      Return _selected
    End Get
    Set(value As Boolean)
      If _selected = value Then Exit Property

      _selected = value
      If Selected Then
        BorderColor = Color.Black
      Else
        BorderColor = Nothing
      End If
    End Set
  End Property

  Public Property PinPosition As Double
    Get
      Return _pinPosition
    End Get
    Set(ByVal value As Double)
      If _pinPosition <> value Then
        _pinPosition = value
        ' A NaN position leaves LedClosed and LedOpened as they were; Invalid then takes
        ' precedence over them in SetNozzleColor.
        If Double.IsNaN(value) Then
          Me.Annotation.Text = "?"
          Invalid = True
        Else
          ' "F2" rounds to two decimals, so 3.456 shows as "3.46".
          Me.Annotation.Text = value.ToString("F2")

          Dim absValue As Double = Math.Abs(value)
          ' Take a tolerance of 0.1 and a stroke of 5. A position of 0.05 is closed, 4.95 is
          ' opened (it is at least 4.9), and 2.0 is neither, which shows yellow. If both flags are
          ' true, opened wins in SetNozzleColor.
          LedClosed = (absValue <= Globals.Controller._LED_Tol.IoValue)
          LedOpened = (absValue >= Globals.Controller._stroke(ID).IoValue - Globals.Controller._LED_Tol.IoValue)
          Invalid = False
        End If
      End If
    End Set
  End Property
#End Region

  ''' <summary>
  ''' The checks run in priority order: disabled beats unknown, which beats open, which beats
  ''' closed; any other enabled state counts as mid-travel.
  ''' </summary>
  Protected Sub SetNozzleColor()
    'Color legend:
    '  Green -> open
    '  Red -> closed
    '  Yellow -> mid-travel
    '  Gray -> not available
    '  Orange -> unknown
    If Not LedEnabled Then
      Me.NozzleColor = Color.Gray
    ElseIf Invalid Then
      Me.NozzleColor = Color.Orange
    ElseIf LedOpened Then
      Me.NozzleColor = Color.Green
    ElseIf LedClosed Then
      Me.NozzleColor = Color.Red
    Else
      Me.NozzleColor = Color.Yellow
    End If

    ' The annotation background follows the nozzle fill, so the label matches the marker.
    Me.Annotation.BackColor = Me.NozzleColor
  End Sub

  Private Sub AnnotationPaint(sender As Object, e As PaintEventArgs)
    'This validates that text font size can support 6 or more characters in width and one in height
    If Me.Parent Is Nothing Then Exit Sub
    If _firstAnnotationPaint Then
      'Set the minimum font and size that can support 6 characters ie 12345.6 or (12.12)
      Dim currentFont As Font = DirectCast(Me.Parent, RALBETO.Framework.Core.UI.MoldMap).GetNumberFont(Me, e.Graphics)
      If currentFont Is Nothing Then Exit Sub
      _firstAnnotationPaint = False
      ' The new font copies the map font's name, style, unit and character set, at the scaled
      ' size.
      Me.Annotation.Font = New Font(currentFont.Name, currentFont.Size * _annotationFontScale, currentFont.Style, currentFont.Unit, currentFont.GdiCharSet, currentFont.GdiVerticalFont)
      ' The first size reserves at least six characters, so "12.34" (five characters) is measured
      ' as "000000".
      Me.Annotation.Size = GetAnnotationSize(StrDup(Math.Max(_annotationCharacterCount, Me.Annotation.Text.Length), "0"), e.Graphics)
    End If

    Dim currentSize As Size = GetAnnotationSize(Me.Annotation.Text, e.Graphics)

    'then grow the annotation when the current text needs more room,
    'so that it never shrinks
    If currentSize.Width > Me.Annotation.Size.Width OrElse currentSize.Height > Me.Annotation.Size.Height Then
      Me.Annotation.Size = currentSize
    End If

    ' The border is redrawn on every paint, around the label's current client area.
    Windows.Forms.ControlPaint.DrawBorder(e.Graphics, Me.Annotation.ClientRectangle, Drawing.Color.Black, Windows.Forms.ButtonBorderStyle.Solid)
  End Sub


  Private Function GetAnnotationSize(text As String, g As Graphics) As Size

    Dim size As SizeF = g.MeasureString(text, Annotation.Font)
    ' The measured size is rounded up, padded by 2, then bumped to an even number. A width of 37.2
    ' becomes 38 + 2 = 40; a width of 36.1 becomes 37 + 2 = 39, then 40.
    Dim newSize As New Size(CInt(Math.Ceiling(size.Width)) + 2, CInt(Math.Ceiling(size.Height)) + 2)
    If (newSize.Width And 1) = 1 Then newSize.Width += 1
    If (newSize.Height And 1) = 1 Then newSize.Height += 1

    Return newSize
  End Function


#Region "Nested type: Helper"

  Public Class Helper

    ''' <summary>
    ''' Backed by a user setting. The setter does nothing when the value is unchanged; otherwise it
    ''' updates the attached map, if any, and then saves the settings.
    ''' </summary>
    Public Property ShowAnnotations As Boolean
      Get
        Return My.Settings.ShowLiveNozzlePosition
      End Get
      Set(value As Boolean)
        If value = My.Settings.ShowLiveNozzlePosition Then Exit Property

        If _moldMap IsNot Nothing Then _moldMap.ShowAnnotations = value

        My.Settings.ShowLiveNozzlePosition = value
        My.Settings.Save()
      End Set
    End Property


    ''' <summary>
    ''' WithEvents lets the ParentChanged handler below attach through Handles.
    ''' </summary>
    Private WithEvents _moldMap As RALBETO.Framework.Core.UI.MoldMap

    Sub New(moldMap As RALBETO.Framework.Core.UI.MoldMap)
      _moldMap = moldMap
      ' The constructor applies the saved choice, subscribes to polls, and fills the nozzles at
      ' once instead of waiting for the first poll.
      moldMap.ShowAnnotations = My.Settings.ShowLiveNozzlePosition
      AddHandler PMAC.PollCompleted, AddressOf OnPollCompleted

      UpdateNozzles()
    End Sub

    Private Sub _moldMap_ParentChanged(sender As Object, e As System.EventArgs) Handles _moldMap.ParentChanged
      ' Once the map has no parent, the handler unsubscribes and drops the map, so any later
      ' OnPollCompleted returns at once. A map that is parented again is not subscribed again.
      If Not _moldMap.Parent Is Nothing Then Exit Sub
      RemoveHandler PMAC.PollCompleted, AddressOf OnPollCompleted
      _moldMap = Nothing
    End Sub

    Private Sub OnPollCompleted(sender As Object, e As EventArgs)
      ' A map whose window is gone (its wizard closed) takes no updates; BeginInvoke would throw.
      If _moldMap Is Nothing OrElse Not _moldMap.IsHandleCreated Then Exit Sub
      ' Poll events may arrive off the UI thread. In that case the handler reposts itself with
      ' BeginInvoke, and the repeated call runs the handle checks again on the map's thread.
      If _moldMap.InvokeRequired Then
        _moldMap.BeginInvoke(Sub() OnPollCompleted(sender, e))
      Else
        UpdateNozzles()
      End If
    End Sub

    Private Sub UpdateNozzles()
      Dim positions As Double() = Globals._pmac.PinPositionsMmFromClosed
      ' This is the last index covered by both arrays. With 8 positions and 6 nozzles, indices 0
      ' to 5 are updated. With no positions the bound is -1 and the loop does not run.
      Dim nozzleCount As Integer = Math.Min(positions.Length, _moldMap.Nozzles.Count()) - 1
      For i As Integer = 0 To nozzleCount
        ' DirectCast throws if a map nozzle is not a LiveNozzle.
        With DirectCast(_moldMap.Nozzles(i), LiveNozzle)
          .PinPosition = positions(i)
          ' The enable flag comes from the controller's pending per-pin value at the same index.
          .LedEnabled = Globals.Controller._enabled(i).PendingUserValue
        End With
      Next
    End Sub

  End Class

#End Region

End Class
