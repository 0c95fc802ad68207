' A recipe list entry for a recipe file. The constructor loads the file as XML and validates it
' against schemas from an IRecipeFileSchema service. It joins any validation messages into
' InvalidMessage, and IsValid is True only when that message is empty. The display cells are the
' name and the short last-write date.
Imports System.Xml.Schema
Imports System.Xml.Linq
Imports System.IO
Imports Splat

Public Class WindowsRecipeFileListRecipe
    Inherits WindowsRecipeFileListItem

    Private ReadOnly _validationMsg As String

    ''' <summary>
    ''' Shared by every instance, so the service is looked up only once. A missing registration
    ''' stays Nothing, and validation is then skipped for all recipes.
    ''' </summary>
    Private Shared _resolveSchema As Boolean = True
    Private Shared _schemaSvc As IRecipeFileSchema = Nothing

    Public Sub New(path As String,
                   recipe As String)
        MyBase.New(recipe, New FileInfo(System.IO.Path.Combine(path, recipe)).LastWriteTime)

        If _resolveSchema Then
            _resolveSchema = False
            ' The service comes from Splat's Locator.Current. DirectCast of Nothing gives Nothing,
            ' which the check below handles.
            _schemaSvc = DirectCast(Locator.Current.GetService(GetType(IRecipeFileSchema)), IRecipeFileSchema)
        End If

        If _schemaSvc IsNot Nothing Then
            Try
                Dim xdoc = XDocument.Load(System.IO.Path.Combine(path, recipe))

                Dim validationMsgs = New List(Of String)()

                ' Collects every validation message instead of stopping at the first. False skips
                ' adding schema info to the document.
                xdoc.Validate(_schemaSvc.Schemas,
                              Sub(sender, e) validationMsgs.Add(e.Message), False)

                If validationMsgs.Count > 0 Then
                    ' Messages are joined with line breaks. With none, the field stays Nothing and
                    ' the recipe counts as valid.
                    _validationMsg = String.Join(vbNewLine, validationMsgs)
                End If
            Catch ex As Exception
                ' A load or parse failure also marks the recipe invalid, using the exception text.
                _validationMsg = ex.Message
            End Try
        End If

    End Sub

    Public Overrides ReadOnly Property InvalidMessage As String
        Get
            Return _validationMsg
        End Get
    End Property

    Public Overrides ReadOnly Property IsDirectory As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property IsFile As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property IsValid As Boolean
        Get
            Return String.IsNullOrEmpty(_validationMsg)
        End Get
    End Property

    Public Overrides Function Encode() As String()
        ' Shows only the date part of the last-write time, in the current culture's short format.
        Return {Name, LastWritten.ToShortDateString()}
    End Function

End Class
