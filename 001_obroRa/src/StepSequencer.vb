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
        ' The same moves under the other names that callers use.
        MT_DISABLED = None : MT_FULLY_OPENED = MOVE_OPENED : MT_FULLY_CLOSED = MOVE_CLOSED : MT_FULL_FLOW_POS = MOVE_Full_Flow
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

        ' The same triggers under the other names that callers use: start/end of injection, mold
        ' closed, mold open (the cycle start of a step before a profile) and end of the previous move.
        StartOfInj = SOI1_ON : EndOfInj = SOI1_OFF : MoldClosed = MC_ON : MOStart = MC_OFF : AuxCycleStart = MC_OFF : EndOFMov = IMMEDIATELY
    End Enum

End Class
