' Exposes a firmware version string and an IUpdateManager for running updates.
Option Explicit On

Public Interface IFirmwareManager
    ReadOnly Property Updater As IUpdateManager
    ReadOnly Property FirmwareVersion As String
End Interface
