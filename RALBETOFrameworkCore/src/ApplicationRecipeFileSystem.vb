''' <summary>
''' Lists recipes stored on disk for the running application, and decides what may be deleted there.
''' The constructor stores the given folder as the current directory. Derived classes supply
''' IsActiveRecipe, and every delete check goes through it so that the recipe now in use is never
''' offered for deletion. Most capability properties return fixed values: no creating folders, no
''' navigating up, and always available and permanent.
''' </summary>
Public MustInherit Class ApplicationRecipeFileSystem
    Inherits WindowsRecipeFileSystem

    Protected MustOverride Function IsActiveRecipe(name As String) As Boolean

    Sub New(recipePath As String)
        MyBase.New("RecipesOnDisk")

        ' The list starts in the caller's recipe folder, not in a folder picked by the user.
        _currentDirectory = recipePath

    End Sub

    ''' <summary>
    ''' Builds a copy from an existing instance through the base class copy constructor. The cast
    ''' picks the WindowsRecipeFileSystem overload.
    ''' </summary>
    Protected Sub New(src As ApplicationRecipeFileSystem)
        MyBase.New(CType(src, WindowsRecipeFileSystem))
    End Sub

    Public Overrides ReadOnly Property CanCreateDirectory As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property CanNavigateUp As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property DeleteDirectoryPrompt() As String
        Get
            Return LanguageI18N.I18N_ConfirmTabletAllDeletion
        End Get
    End Property

    ''' <summary>
    ''' A null item returns CanNavigateUp, which is False here, so the answer is False unless a
    ''' subclass overrides it. Any directory may be deleted. A file may be deleted only when it is
    ''' not the active recipe.
    ''' </summary>
    Public Overrides Function CanDelete(item As IRecipeFileListItem) As Boolean
        If item Is Nothing Then
            Return CanNavigateUp
        ElseIf item.IsDirectory Then
            Return True
        Else
            Return Not IsActiveRecipe(item.Name)
        End If
    End Function

    Public Overrides Function CanDeleteRecipe(name As String) As Boolean
        Return Not IsActiveRecipe(name)
    End Function

    ''' <summary>
    ''' Returns False for every name, including folders that really exist on disk.
    ''' </summary>
    Public Overrides Function DoesDirectoryExists(directoryName As String) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property IsActiveSystem As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property IsAvailable As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property IsPermanent As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property NeedsMountInstructions As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property ShowButtonText As String
        Get
            Return LanguageI18N.I18N_ShowDisk
        End Get
    End Property

End Class
