''' <summary>
''' Carries one cursor position from a CursorUpdater to each subscribed CursorMonitor, which hands
''' it to its Plot. X and Y are each held as scaled and percent values, fixed by the constructor and
''' read-only afterwards. PositionXScaled reads NaN as 0, while the other three positions are
''' returned as stored, NaN included. Clear, Sender, IsLast and MouseInfo can be set later and are
''' kept as given; MouseInfo stays Nothing until assigned, and both flags start False.
''' </summary>
Public Class CursorInfo
    Private _PositionXScaled As Double
    Private _PositionXPercent As Double
    Private _PositionYScaled As Double
    Private _PositionYPercent As Double
    Private _Clear As Boolean
    Private _Sender As Guid
    Private _IsLast As Boolean
    Private _MouseInfo As MouseInfo

    ''' <summary>
    ''' Initializes a new instance of the <see cref=" CursorInfo"/> class.
    ''' </summary>
    Public Sub New(positionXScaled As Double, positionXPercent As Double, positionYScaled As Double, positionYPercent As Double)
        Me._PositionXScaled = positionXScaled
        Me._PositionXPercent = positionXPercent
        Me._PositionYScaled = positionYScaled
        Me._PositionYPercent = positionYPercent
    End Sub

    Public ReadOnly Property PositionXScaled As Double
        Get
            Return If(Double.IsNaN(Me._PositionXScaled), 0, Me._PositionXScaled)
        End Get
    End Property

    Public ReadOnly Property PositionXPercent As Double
        Get
            Return Me._PositionXPercent
        End Get
    End Property

    Public ReadOnly Property PositionYScaled As Double
        Get
            Return Me._PositionYScaled
        End Get
    End Property

    Public ReadOnly Property PositionYPercent As Double
        Get
            Return Me._PositionYPercent
        End Get
    End Property

    Public Property Clear As Boolean
        Get
            Return Me._Clear
        End Get
        Set(value As Boolean)
            Me._Clear = value
        End Set
    End Property

    Public Property Sender As Guid
        Get
            Return Me._Sender
        End Get
        Set(value As Guid)
            Me._Sender = value
        End Set
    End Property

    Public Property IsLast As Boolean
        Get
            Return Me._IsLast
        End Get
        Set(value As Boolean)
            Me._IsLast = value
        End Set
    End Property

    Public Property MouseInfo As MouseInfo
        Get
            Return Me._MouseInfo
        End Get
        Set(value As MouseInfo)
            Me._MouseInfo = value
        End Set
    End Property

End Class
