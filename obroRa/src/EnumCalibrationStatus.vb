''' <summary>
''' Calibration status as the controller reports it per motor (p581+n, PMAC_Commands.Calibration_Status).
''' </summary>
Public Enum EnumCalibrationStatus
    usUNCALIBRATED = 0
    usSUCCESS = 1
    usMOTOR_NO_RESPONSE = 2
    usINVALID_RANGE = 3
    usREVERSED_HOSE = 4
    usSTUCK_ON_LIMIT = 5
    usEND_OF_TRAVEL_SWITCH_NOT_HIT = 6
    usOPEN_LOOP_WARNING = 7
    usHOME_NOT_FOUND = 9
    usMOTOR_DID_NOT_MOVE = 10
End Enum
