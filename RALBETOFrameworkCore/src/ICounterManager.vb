' Read-only contract for machine event counters. It has totals for mold clamps, controller
' power-ons and injection cycles on each of three barrels, and fault counters fetched by an
' integer index. There are two clearing functions, each returning a Boolean: one for all counters
' and one for the cycle count.
Option Explicit On

Public Interface ICounterManager
    ReadOnly Property NumberOfMotorsMinusOne() As Integer

    ReadOnly Property MoldClampedCount() As Integer
    ReadOnly Property ControllerTurnedOnCount() As Integer
    ReadOnly Property InjectionCycleOnBarrel1Ccount() As Integer
    ReadOnly Property InjectionCycleOnBarrel2Ccount() As Integer
    ReadOnly Property InjectionCycleOnBarrel3Ccount() As Integer

    Function FatalFollowingErrorsRecovered(ByVal index As Integer) As Integer
    Function FatalFollowingErrorsFailedRecoveries(ByVal Index As Integer) As Integer
    Function FatalFollowingError(ByVal index As Integer) As Integer
    Function PinForcedClosed(ByVal index As Integer) As Integer
    Function PinLeftOpened(ByVal index As Integer) As Integer
    Function SequenceNotCompleted(ByVal index As Integer) As Integer
    Function ClearCounters() As Boolean
    Function ClearCycleCounter() As Boolean

End Interface
