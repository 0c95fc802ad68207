Option Strict On
Option Explicit On

Public Class StepSequencer

    Public Enum MoveToType
        None = 0
        MOVE_TO = 1
        MOVE_BY = 2
        MOVE_OPENED = 3
        MOVE_CLOSED = 4
        OSCILLATE_MOVE = 5
        POS_PROFILE = 6
        PRE_PROFILE = 7
        MOVE_Full_Flow = 10 'Value confirm with UI teams 
    End Enum

    Public Enum MoveType
        ' The controller's step sequencer has no indexer move (see MoveToType), so no step takes it.
        Indexer = -1
    End Enum

    Public Enum MoveTriggerType
        None = 0

        SOI1_ON = 1
        MC_ON = 4
        SP1 = 5

        IMMEDIATELY = 7

        SOI1_OFF = 8
        MC_OFF = 11

        ''' <summary>
        ''' These members have no explicit values, so they follow MC_OFF as 12, 13, 14 and 15;
        ''' inserting a member above them renumbers them.
        ''' </summary>
        ExtraAi
        SwitchOverPointForInj1
        DigitalIn
        SwitchOverPointForInj2
    End Enum

End Class
