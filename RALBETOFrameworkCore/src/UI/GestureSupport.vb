Imports System.Runtime.InteropServices

Namespace UI
    ''' <summary>
    ''' Turns the touch gesture messages (WM_GESTURE) a control receives into Zoom, Pan,
    ''' PressAndTap and TwoFingerTap events. The control hands each window message to OnWndProc.
    ''' Where the system sends no gesture messages, no event is raised.
    ''' </summary>
    Public Class GestureSupport
        ''' <summary>
        ''' Start comes from the begin flag, End from the end flag, and any message with neither is
        ''' Continue.
        ''' </summary>
        Public Enum GesturePhase
            Start
            [Continue]
            [End]
        End Enum

        Public Class ZoomEventArgs
            Inherits EventArgs
            ''' <summary>The finger distance now divided by the distance at the start.</summary>
            Public Property AbsoluteZoom As Single
            Public Property Phase As GesturePhase
        End Class

        Public Class PanEventArgs
            Inherits EventArgs
            Public Property RelativePanX As Integer
            Public Property RelativePanY As Integer
            Public Property Phase As GesturePhase
        End Class

        Public Event Zoom As EventHandler(Of ZoomEventArgs)
        Public Event Pan As EventHandler(Of PanEventArgs)
        Public Event PressAndTap As EventHandler
        Public Event TwoFingerTap As EventHandler

        Private Const WM_GESTURE As Integer = &H119
        Private Const GID_ZOOM As Integer = 3, GID_PAN As Integer = 4, GID_TWOFINGERTAP As Integer = 6, GID_PRESSANDTAP As Integer = 7
        Private Const GF_BEGIN As Integer = 1, GF_END As Integer = 4

        ''' <summary>
        ''' Sequential layout mirrors the native GESTUREINFO that GetGestureInfo fills in, so field
        ''' order and sizes must match it.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Private Structure GESTUREINFO
            Public cbSize As Integer
            Public dwFlags As Integer
            Public dwID As Integer
            Public hwndTarget As IntPtr
            Public x As Short
            Public y As Short
            Public dwInstanceID As Integer
            Public dwSequenceID As Integer
            Public ullArguments As Long
            Public cbExtraArgs As Integer
        End Structure

        <DllImport("user32.dll")>
        Private Shared Function GetGestureInfo(hGestureInfo As IntPtr, ByRef pGestureInfo As GESTUREINFO) As Boolean
        End Function

        Private ReadOnly _control As Control
        ''' <summary>
        ''' Finger distance at the start of the current zoom; zero until the first zoom message is
        ''' seen.
        ''' </summary>
        Private _startDistance As Long
        ''' <summary>
        ''' Location of the previous pan message, so each Pan event reports movement since the last
        ''' one.
        ''' </summary>
        Private _last As Point

        Public Sub New(control As Control)
            _control = control
        End Sub

        Public Sub OnWndProc(ByRef m As Message)
            If m.Msg <> WM_GESTURE Then Return
            ' cbSize must hold the marshalled size of the structure before the call, and a failed
            ' call leaves the message ignored.
            Dim info As New GESTUREINFO With {.cbSize = Marshal.SizeOf(GetType(GESTUREINFO))}
            If Not GetGestureInfo(m.LParam, info) Then Return
            ' The begin flag is tested first, so a message carrying both flags counts as Start.
            Dim phase = If((info.dwFlags And GF_BEGIN) <> 0, GesturePhase.Start, If((info.dwFlags And GF_END) <> 0, GesturePhase.End, GesturePhase.Continue))
            Dim location As New Point(info.x, info.y)
            Select Case info.dwID
                Case GID_ZOOM
                    ' The low 32 bits of ullArguments hold the finger distance; the start value is
                    ' taken at Start or on the first zoom seen, and kept at least 1 so the
                    ' division is never by zero. Example: 200 at start and 300 now give
                    ' AbsoluteZoom 1.5.
                    If phase = GesturePhase.Start OrElse _startDistance = 0 Then _startDistance = Math.Max(1, info.ullArguments And &HFFFFFFFFL)
                    RaiseEvent Zoom(_control, New ZoomEventArgs With {.AbsoluteZoom = CSng((info.ullArguments And &HFFFFFFFFL) / _startDistance), .Phase = phase})
                Case GID_PAN
                    ' At Start the delta is 0,0; afterwards a move from 100,50 to 110,45 reports
                    ' 10 and -5.
                    If phase = GesturePhase.Start Then _last = location
                    RaiseEvent Pan(_control, New PanEventArgs With {.RelativePanX = location.X - _last.X, .RelativePanY = location.Y - _last.Y, .Phase = phase})
                    _last = location
                Case GID_PRESSANDTAP
                    ' Taps raise their event once, on the begin message only.
                    If phase = GesturePhase.Start Then RaiseEvent PressAndTap(_control, EventArgs.Empty)
                Case GID_TWOFINGERTAP
                    If phase = GesturePhase.Start Then RaiseEvent TwoFingerTap(_control, EventArgs.Empty)
            End Select
        End Sub
    End Class
End Namespace
