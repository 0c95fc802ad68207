' A serializable payload carried during drag-and-drop. It records where the drag started (Source,
' Index, SelectedIndex, ColumnIndex, Name) and the dragged values, either as a flat string list or
' as rows of strings. It also holds a free-form Metadata object and a validity flag with a message
' that a drop target can set. ToString gives a multi-line dump for diagnostics.
Imports System.Text

''' <summary>
''' Being serializable means every stored field must serialize too. That includes whatever object is
''' put in Metadata.
''' </summary>
<Serializable()>
Public Class DragData

    Public Property Source As String
        Get
            Return _Source
        End Get
        Set(value As String)
            _Source = value
        End Set
    End Property
    Private _Source As String

    Public Property Index As Integer
        Get
            Return _Index
        End Get
        Set(value As Integer)
            _Index = value
        End Set
    End Property
    Private _Index As Integer

    ''' <summary>
    ''' Content starts as Nothing, while TableContents starts as an empty list. Readers should
    ''' null-check Content.
    ''' </summary>
    Public Content As List(Of String)
    Public Extra As String
    ''' <summary>
    ''' Each inner list holds one row of cell strings.
    ''' </summary>
    Public TableContents As List(Of List(Of String)) = New List(Of List(Of String))()

    Public Property SelectedIndex As Integer
        Get
            Return _SelectedIndex
        End Get
        Set(value As Integer)
            _SelectedIndex = value
        End Set
    End Property
    Private _SelectedIndex As Integer

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property
    Private _Name As String
    ''' <summary>
    ''' For tabs, to indicate which column was down
    ''' </summary>
    ''' <value>The index of the column.</value>
    Public Property ColumnIndex As Integer
        Get
            Return _ColumnIndex
        End Get
        Set(value As Integer)
            _ColumnIndex = value
        End Set
    End Property
    Private _ColumnIndex As Integer

    Public Property Metadata As Object
        Get
            Return _Metadata
        End Get
        Set(value As Object)
            _Metadata = value
        End Set
    End Property
    Private _Metadata As Object

    Public Property Feedback As GiveFeedbackEventArgs
        Get
            Return _Feedback
        End Get
        Set(value As GiveFeedbackEventArgs)
            _Feedback = value
        End Set
    End Property
    ''' <summary>
    ''' The feedback event args are excluded from serialization, so after a serialize/deserialize
    ''' round trip Feedback reads as Nothing.
    ''' </summary>
    <NonSerialized()>
    Private _Feedback As GiveFeedbackEventArgs

    Public Property IsInvalid As Boolean
        Get
            Return _IsInvalid
        End Get
        Set(value As Boolean)
            _IsInvalid = value
        End Set
    End Property
    Private _IsInvalid As Boolean

    Public Property InvalidMessage As String
        Get
            Return _InvalidMessage
        End Get
        Set(value As String)
            _InvalidMessage = value
        End Set
    End Property
    Private _InvalidMessage As String

    ''' <summary>
    ''' Metadata, Feedback, IsInvalid and InvalidMessage are left out of the dump.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim retVal As New StringBuilder

        ' Starts with an empty line so the dump begins on its own line when it is appended to a
        ' log message.
        retVal.AppendLine
        retVal.AppendLine("DragData")
        retVal.AppendLine($"    Source = ""{Source}""")
        retVal.AppendLine($"    Index = {Index}")
        retVal.AppendLine($"    Extra = ""{Extra}""")
        retVal.AppendLine($"    SelectedIndex = {SelectedIndex}")
        retVal.AppendLine($"    Name = ""{Name}""")
        retVal.AppendLine($"    ColumnIndex = {ColumnIndex}")
        ' A Nothing list prints as nothing after the equals sign. Otherwise every value is quoted,
        ' for example "a", "b".
        retVal.AppendLine($"    Content = {If(Content Is Nothing, "", String.Join(", ", Content.Select(Function(c) $"""{c}""")))}")
        ' Rows are flattened into one list, so row boundaries are lost. For example,
        ' [["a","b"],["c"]] prints as "a", "b", "c".
        retVal.AppendLine($"    TableContents = {If(TableContents Is Nothing, "", String.Join(", ", TableContents.SelectMany(Function(t) t.Select(Function(c) $"""{c}"""))))}")

        Return retVal.ToString

    End Function

End Class
