' A recipe list entry for a folder. It is always valid with no message, and its display cells are
' its name and the localized folder label.
Imports System.IO

Public Class WindowsRecipeFileListDirectory
    Inherits WindowsRecipeFileListItem

    Public Sub New(path As String,
                   directory As String)
        ' The last-write time is read from the folder built from path plus name. A missing folder
        ' does not throw here.
        MyBase.New(directory, New DirectoryInfo(System.IO.Path.Combine(path, directory)).LastWriteTime)

    End Sub

    Public Overrides ReadOnly Property InvalidMessage As String
        Get
            Return String.Empty
        End Get
    End Property

    Public Overrides ReadOnly Property IsDirectory As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property IsFile As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property IsValid As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function Encode() As String()
        ' The second cell shows a folder label instead of a date.
        Return {Name, LanguageI18N.I18N_FileFolder}
    End Function
End Class
