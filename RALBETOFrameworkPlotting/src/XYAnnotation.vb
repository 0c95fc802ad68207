' Abstract base for annotations on a WaveformGraph, holding only caption, visibility, caption
' colour and the owning graph. XYAnnotationCollection sets that graph on each annotation it
' receives.
Imports System.ComponentModel

Public MustInherit Class XYAnnotation
    Inherits Component
    Implements ISupportInitialize

    Public Property Caption As String
    Public Property Visible As Boolean
    Public Property CaptionForeColor As Color

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class

Public Class XYAnnotationCollection
    Inherits List(Of XYAnnotation)

    Public Sub New(parent As WaveformGraph)
        Graph = parent
    End Sub

    Public Shadows Function Add(item As XYAnnotation) As Integer
        item.Graph = Graph
        MyBase.Add(item)
        Return IndexOf(item)
    End Function

    Public Shadows Sub AddRange(collection As IEnumerable(Of XYAnnotation))
        For Each entry In collection
            ' Every item gets Graph before any is added. The sequence is enumerated twice, once
            ' here and once by the base AddRange.
            entry.Graph = Graph
        Next

        MyBase.AddRange(collection)
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph
End Class
