''' <summary>
''' Carries mouse state: sender Guid, location, button and move flags, pan and zoom flags, and
''' scale-view position and size.
''' </summary>
Public Class MouseInfo

    Public Property Sender As Guid

    Public Property Location As Point

    Public Property IsDown As Boolean

    Public Property IsUp As Boolean

    Public Property IsMoving As Boolean

    Public Property Pan As Boolean

    Public Property Zoomable As Boolean

    Public Property ScaleViewPosition As Double

    Public Property ScaleViewSize As Double

End Class
