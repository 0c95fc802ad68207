''' <summary>
''' Holds the parts a trace master file path is built from: the root folder, the name prefix, the
''' variable name part and the extension, with the fixed subfolder name as a shared constant. Every
''' property is a plain stored value with no checks, so callers must set them before the path
''' helpers combine them.
''' </summary>
Public Class TraceMasterFileInfo
    Private _traceMasterFileNameVariablePart As String
    Private _CurrentRecipieName As String

    ''' <summary>
    ''' This is relative and is combined under TraceMasterFolderRootPath, with a forward slash
    ''' separator inside the constant (it works on Windows and under Mono).
    ''' </summary>
    Public Const TraceMasterFolderName As String = "User/TraceMaster"
    Private _TraceMasterFolderRootPath As String
    Private _TraceMasterFileExtension As String
    Private _traceMasterFileNamePrefix As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The getter returns the stored value unchanged, which is Nothing until it is set.
    ''' </summary>
    Public Property TraceMasterFileNameVariablePart As String
        Set(value As String)
            _traceMasterFileNameVariablePart = value
        End Set

        Get
            Dim valueToReturn As String = _traceMasterFileNameVariablePart

            Return valueToReturn

        End Get
    End Property

    Public Property CurrentRecipieName As String
        Set(ByVal value As String)
            _CurrentRecipieName = value
        End Set
        Get
            Return _CurrentRecipieName
        End Get
    End Property
    Public Property TraceMasterFolderRootPath As String
        Set(ByVal value As String)
            _TraceMasterFolderRootPath = value
        End Set
        Get
            Return _TraceMasterFolderRootPath
        End Get
    End Property

    Public Property TraceMasterFileExtension As String
        Set(ByVal value As String)
            _TraceMasterFileExtension = value
        End Set
        Get
            Return _TraceMasterFileExtension
        End Get
    End Property

    Public Property TraceMasterFileNamePrefix As String
        Set(ByVal value As String)
            _traceMasterFileNamePrefix = value
        End Set
        Get
            Return _traceMasterFileNamePrefix
        End Get
    End Property

    ''' <summary>
    ''' Sets only two values: the extension, with its leading dot, and the root, taken as the
    ''' process's working directory at call time. The prefix and variable part stay Nothing until
    ''' assigned.
    ''' </summary>
    Public Shared Function Initialize() As TraceMasterFileInfo

        Return New TraceMasterFileInfo() With {
            .TraceMasterFileExtension = ".json",
            .TraceMasterFolderRootPath = IO.Directory.GetCurrentDirectory()
        }

    End Function

End Class
