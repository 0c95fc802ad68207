''' <summary>
''' Outcome of the last update run, as IUpdateManager.Status holds it: None before any run.
''' </summary>
Public Enum FirmwareUpdateStatus
    None
    Pass
    Fail
End Enum
