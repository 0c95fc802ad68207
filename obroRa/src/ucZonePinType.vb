' Draws a clickable zone tile with a one-based zone number and either the zone's pin type or its
' injection assignment, read from pending user values on Controller. Setting ZoneID or IsPinType
' relabels the tile through UpdateUI. A click on the tile or either label toggles Selected, which
' repaints the border orange or grey, and raises NozzleClicked with the zone ID.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Math

Public Class ucZonePinType    

    Public Event NozzleClicked(ByVal ZoneID As Integer)
    ''' <summary>
    ''' Recomputed on each resize as one twentieth of the shorter side, and zero until OnSizeChanged
    ''' first runs.
    ''' </summary>
    Private _fullBorderWidth As Single
    Private _selected As Boolean = False
    Private _zoneID As Integer
    Private _isPinType As Boolean = True

    ''' <summary>
    ''' cache brushes if you plan on using them a lot.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared _brushCache As New Dictionary(Of Color, Brush)()

    Property IsPinType As Boolean
        Get
            Return _isPinType
        End Get
        Set(value As Boolean)
            _isPinType = value
            UpdateUI()
        End Set
    End Property

    Property ZoneID As Integer
        Get
            Return _zoneID
        End Get
        Set(value As Integer)
            _zoneID = value
            UpdateUI()
        End Set
    End Property

    Property Selected As Boolean
        Get
            Return _selected
        End Get
        Set(value As Boolean)
            _selected = value
            If Me.IsHandleCreated Then
                Me.Invalidate()
            End If
        End Set
    End Property

    Sub UpdateUI()
        ' Zone IDs are zero-based, so ID 0 shows as "(1)".
        lblZoneNumber.Text = String.Format("({0})", _zoneID + 1)
        If _isPinType Then
            ' Pending value 1 gives tapered, 0 gives straight, and any other value gives the fixed
            ' text Thermal pin; IIf evaluates all its arguments, so every lookup runs each time.
            lblZoneType.Text = String.Format("{0}", IIf(Controller._PinType(_zoneID).PendingUserValue = 1, LanguageI18N.I18N_TaperedPin, IIf(Controller._PinType(_zoneID).PendingUserValue = 0, LanguageI18N.I18N_StraightPin, "Thermal pin")))
        Else
            lblZoneType.Text = String.Format("Injection {0}", Controller._ZoneAssignment(_zoneID).PendingUserValue)
        End If
        If Me.IsHandleCreated Then
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = pe.Graphics

        ' A colour is always passed, so the border is always drawn and only its colour marks
        ' selection.
        DrawSquare(g, Color.LightGray, IIf(Selected, Color.Orange, Color.LightGray))

    End Sub
    
    Private Sub DrawSquare(ByVal g As Graphics, ByVal backgroundColor As Color, ByVal borderColor As Color?)
        g.FillRectangle(GetBrush(backgroundColor), ClientRectangle)
        If borderColor.HasValue Then
            ' CInt rounds, so a 50x30 tile gives 1.5 and a border 2 pixels wide.
            Dim borderWidth As Integer = CInt(_fullBorderWidth)
            ControlPaint.DrawBorder(g, ClientRectangle, borderColor.Value, borderWidth, ButtonBorderStyle.Solid, borderColor.Value, borderWidth, ButtonBorderStyle.Solid, borderColor.Value, borderWidth, ButtonBorderStyle.Solid, borderColor.Value, borderWidth, ButtonBorderStyle.Solid)
        End If
    End Sub
    

    Sub New(ByVal ZoneID As Integer)        
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.        
        Me.ZoneID = ZoneID
    End Sub

    Private Function GetBrush(ByVal color As Color) As Brush
        If Not _brushCache.ContainsKey(color) Then
            _brushCache.Add(color, New SolidBrush(color))
        End If
        Return _brushCache(color)
    End Function

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        _fullBorderWidth = CSng(Math.Min(Width, Height) / 20.0)
    End Sub

    Private Sub ucZonePinType_Click(sender As Object, e As EventArgs) Handles Me.Click, lblZoneNumber.Click, lblZoneType.Click
        ' The state is toggled before the event is raised, so handlers see the new Selected value.
        Selected = Not Selected
        RaiseEvent NozzleClicked(_zoneID)
    End Sub
End Class
