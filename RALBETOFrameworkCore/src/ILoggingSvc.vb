' Logging contract with five severity levels: debug, info, warn, error and fatal. Each level has
' one method that takes only a message and one that takes a message plus an exception. There is
' also a settable User property.
Option Explicit On

Public Interface ILoggingSvc

    Property User As User

    Sub LogDebug(ByVal message As String)
    Sub LogError(ByVal message As String)
    Sub LogFatal(ByVal message As String)
    Sub LogInfo(ByVal message As String)
    Sub LogWarn(ByVal message As String)

    Sub LogDebugException(ByVal message As String, ByVal ex As Exception)
    Sub LogErrorException(ByVal message As String, ByVal ex As Exception)
    Sub LogFatalException(ByVal message As String, ByVal ex As Exception)
    Sub LogInfoException(ByVal message As String, ByVal ex As Exception)
    Sub LogWarnException(ByVal message As String, ByVal ex As Exception)

End Interface
