' Defines a mold map nozzle's position, visibility, display ID and ID.
Namespace UI
Public Interface IMoldMapNozzle

    Property NozzleLocation As Point
    Property NozzleVisible As Boolean
    Property NozzleDisplayID As Integer
    Property ID As Integer
End Interface
End Namespace
