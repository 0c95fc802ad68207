' Base class for entries in the recipe file list. Subclasses report whether the entry is a
' directory, a file or valid, plus its name, error text and display cells. This class derives the
' display colour and font from those values.
Imports System.Drawing
Public MustInherit Class RecipeFileListItem
    Implements IRecipeFileListItem

    ''' <summary>
    ''' Protected, so only derived classes can create instances.
    ''' </summary>
    Protected Sub New()
    End Sub

    Public MustOverride ReadOnly Property IsDirectory As Boolean _
        Implements IRecipeFileListItem.IsDirectory

    Public MustOverride ReadOnly Property IsFile As Boolean _
        Implements IRecipeFileListItem.IsFile

    Public MustOverride ReadOnly Property IsValid As Boolean _
        Implements IRecipeFileListItem.IsValid

    Public Overridable ReadOnly Property Color As Color? Implements IRecipeFileListItem.Color
        Get
            ' Invalid entries show in red. Valid ones return Color.Empty, not Nothing, so callers
            ' always get a value.
            If Not IsValid Then
                Return System.Drawing.Color.Red
            End If
            Return System.Drawing.Color.Empty
        End Get
    End Property

    Public Overridable ReadOnly Property Style As Drawing.FontStyle? Implements IRecipeFileListItem.Style
        Get
            ' Directories are bold. Everything else gets 0, which is FontStyle.Regular.
            Return If(IsDirectory, Drawing.FontStyle.Bold, 0)
        End Get
    End Property

    Public MustOverride ReadOnly Property InvalidMessage As String _
        Implements IRecipeFileListItem.InvalidMessage

    Public MustOverride ReadOnly Property Name As String _
        Implements IRecipeFileListItem.Name

    Public MustOverride Function Encode() As String() _
        Implements IRecipeFileListItem.Encode


End Class
