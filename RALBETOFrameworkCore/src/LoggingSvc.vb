' Wraps a Splat full logger behind ILoggingSvc, with one method per level, plain or with an
' exception. Every message passes through _GetMessage before it reaches the logger. The service
' also holds the current User and pushes it onto the logger whenever the property is set.
Imports System.Runtime.CompilerServices

Public Class LoggingSvc
    Implements ILoggingSvc


    Private _logger As Splat.IFullLogger
    Private _user As User

    Public Sub New(logger As Splat.IFullLogger, user As User)
        _user = user
        _logger = logger
    End Sub

    Public Sub LogDebug(message As String) Implements ILoggingSvc.LogDebug
        _logger.Debug($"{_GetMessage(message)}")
    End Sub

    Public Sub LogError(message As String) Implements ILoggingSvc.LogError
        _logger.Error($"{_GetMessage(message)}")
    End Sub

    Public Sub LogFatal(message As String) Implements ILoggingSvc.LogFatal
        _logger.Fatal($"{_GetMessage(message)}")
    End Sub

    Public Sub LogInfo(message As String) Implements ILoggingSvc.LogInfo
        _logger.Info($"{_GetMessage(message)}")
    End Sub

    Public Sub LogWarn(message As String) Implements ILoggingSvc.LogWarn
        _logger.Warn($"{_GetMessage(message)}")
    End Sub


    Public Sub LogDebugException(message As String, ex As Exception) Implements ILoggingSvc.LogDebugException
        _logger.DebugException($"{_GetMessage(message)}", ex)
    End Sub

    Public Sub LogErrorException(message As String, ex As Exception) Implements ILoggingSvc.LogErrorException
        _logger.ErrorException($"{_GetMessage(message)}", ex)
    End Sub

    Public Sub LogFatalException(message As String, ex As Exception) Implements ILoggingSvc.LogFatalException
        _logger.FatalException($"{_GetMessage(message)}", ex)
    End Sub

    Public Sub LogInfoException(message As String, ex As Exception) Implements ILoggingSvc.LogInfoException
        _logger.InfoException($"{_GetMessage(message)}", ex)
    End Sub

    Public Sub LogWarnException(message As String, ex As Exception) Implements ILoggingSvc.LogWarnException
        _logger.WarnException($"{_GetMessage(message)}", ex)
    End Sub

    ''' <summary>
    ''' Returns the text unchanged. It is the single point where every Log method shapes its
    ''' message, so any formatting added here applies to all levels.
    ''' </summary>
    Private Function _GetMessage(message As String) As String
        Return message
    End Function

    Public Property User As User Implements ILoggingSvc.User
        Get
            Return _user
        End Get
        Set(value As User)
            _user = value
            ' The cast requires the injected logger to be an NLogLogger; any other IFullLogger
            ' makes this setter throw InvalidCastException. The constructor stores the user
            ' without this push, so only later assignments reach the logger.
            CType(_logger, NLogLogger).User = Me.User
        End Set
    End Property

End Class
