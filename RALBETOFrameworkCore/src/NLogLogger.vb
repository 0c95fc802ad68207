''' <summary>
''' A Splat logger that writes through NLog. Each entry carries the current User's name as the
''' event property "User" (see NLog.config).
''' </summary>
Public Class NLogLogger
    Inherits Splat.WrappingFullLogger

    ''' <summary>
    ''' The same writer is handed to the base class as its inner logger, so setting User here
    ''' changes the name attached to every later entry.
    ''' </summary>
    Private ReadOnly _writer As NLogWriter

    Public Sub New(logger As NLog.Logger)
        Me.New(New NLogWriter(logger))
    End Sub

    ''' <summary>
    ''' Chained from the public constructor so that one NLogWriter instance can be both passed to
    ''' MyBase.New and stored in the field.
    ''' </summary>
    Private Sub New(writer As NLogWriter)
        MyBase.New(writer)
        _writer = writer
    End Sub

    Public Property User As User
        Get
            Return _writer.User
        End Get
        Set(value As User)
            _writer.User = value
        End Set
    End Property

    Private Class NLogWriter
        Implements Splat.ILogger

        Private ReadOnly _logger As NLog.Logger
        Public User As User

        Public Sub New(logger As NLog.Logger)
            _logger = logger
        End Sub

        ''' <summary>
        ''' Reports the most verbose level NLog has enabled, checked from Debug upward; with Info
        ''' enabled but Debug off it gives Info, and with none of Debug to Error enabled it gives
        ''' Fatal.
        ''' </summary>
        Public ReadOnly Property Level As Splat.LogLevel Implements Splat.ILogger.Level
            Get
                If _logger.IsDebugEnabled Then Return Splat.LogLevel.Debug
                If _logger.IsInfoEnabled Then Return Splat.LogLevel.Info
                If _logger.IsWarnEnabled Then Return Splat.LogLevel.Warn
                If _logger.IsErrorEnabled Then Return Splat.LogLevel.Error
                Return Splat.LogLevel.Fatal
            End Get
        End Property

        Public Sub Write(message As String, logLevel As Splat.LogLevel) Implements Splat.ILogger.Write
            Write(Nothing, message, logLevel)
        End Sub

        Public Sub Write(exception As Exception, message As String, logLevel As Splat.LogLevel) Implements Splat.ILogger.Write
            Dim entry = New NLog.LogEventInfo(_ToNLogLevel(logLevel), _logger.Name, message) With {.Exception = exception}
            ' A missing User writes an empty string, so the property is set on every entry.
            entry.Properties("User") = If(User Is Nothing, String.Empty, User.Name)
            _logger.Log(entry)
        End Sub

        ''' <summary>
        ''' The type argument is dropped here and below; every overload ends in the exception
        ''' overload above.
        ''' </summary>
        Public Sub Write(message As String, type As Type, logLevel As Splat.LogLevel) Implements Splat.ILogger.Write
            Write(Nothing, message, logLevel)
        End Sub

        Public Sub Write(exception As Exception, message As String, type As Type, logLevel As Splat.LogLevel) Implements Splat.ILogger.Write
            Write(exception, message, logLevel)
        End Sub

        Private Shared Function _ToNLogLevel(level As Splat.LogLevel) As NLog.LogLevel
            Select Case level
                Case Splat.LogLevel.Debug : Return NLog.LogLevel.Debug
                Case Splat.LogLevel.Info : Return NLog.LogLevel.Info
                Case Splat.LogLevel.Warn : Return NLog.LogLevel.Warn
                Case Splat.LogLevel.Error : Return NLog.LogLevel.Error
                ' Any other Splat level, Fatal included, becomes Fatal.
                Case Else : Return NLog.LogLevel.Fatal
            End Select
        End Function
    End Class
End Class
