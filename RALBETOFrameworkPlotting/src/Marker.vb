Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' How WaveformPlot.SetMarkers draws the marked data points.
''' </summary>
Public Class Marker
    ''' <summary>
    ''' The values are read-only; SetMarkers copies them onto each listed point, and ClearMarkers
    ''' resets only MarkerStyle, so size and colours stay on the points afterwards.
    ''' </summary>
    Public Sub New(style As MarkerStyle, size As Integer, color As Color, borderColor As Color, borderWidth As Integer)
        Me.Style = style
        Me.Size = size
        Me.Color = color
        Me.BorderColor = borderColor
        Me.BorderWidth = borderWidth
    End Sub

    Public ReadOnly Property Style As MarkerStyle
    Public ReadOnly Property Size As Integer
    Public ReadOnly Property Color As Color
    Public ReadOnly Property BorderColor As Color
    Public ReadOnly Property BorderWidth As Integer
End Class
