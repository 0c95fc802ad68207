' Names under which callers compare a motor's control mode (p6696+n) with the controller's
' values (Globals.ControlMode / controller ControlMode).

''' <summary>Pin kept closed during production (KeepPinClosedControl).</summary>
Public Enum eControlMode
    Disabled = 3
End Enum

''' <summary>Open loop without position feedback (OpenedLoopNoPosFeedback).</summary>
Public Enum ValveControlMode
    UnsupportedIncremental = 4
End Enum

''' <summary>Closed-loop control following the step sequence (ClosedLoopControl).</summary>
Public Enum ControlMode2
    Sequence = 0
End Enum
