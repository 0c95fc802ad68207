Imports System.Runtime.Serialization

Namespace UI
    ''' <summary>
    ''' Named values a ScrollableTable row carries along in its DragData (for example
    ''' META_FILE_TYPE, META_DIRECTORY_FULL_PATH).
    ''' </summary>
    <Serializable>
    Public Class ScrollableTableMetadata
        Inherits Dictionary(Of String, Object)

        Public Sub New()
        End Sub

        Protected Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
End Namespace
