' Describes a crosshair cursor on a WaveformGraph as plain settings: colour, label content and
' formats, line width, snap mode, position and the plot it follows. The class only stores these
' values and pushes nothing to a chart. XYCursorCollection sets Graph on each cursor as it is
' added.
Imports System.ComponentModel

<DesignTimeVisible(False)>
Public Class XYCursor
    Inherits Component
    Implements ISupportInitialize

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    <Category("Appearance")>
    <Description("The color of the cursor.")>
    <RefreshProperties(RefreshProperties.Repaint)>
    Public Property Color As Color

    <Category("Appearance")>
    <Description("Specifies which label coordinates are displayed.")>
    Public Property LabelDisplay As XYCursorLabelDisplay

    <Category("Appearance")>
    <Description("The foreground color of the cursor label.")>
    Public Property LabelForeColor As Color

    <Category("Appearance")>
    <Description("Indicates if the cursor label is visible.")>
    Public Property LabelVisible As Boolean

    <Category("Appearance")>
    <Description("The format of the x data value in the cursor label.")>
    Public Property LabelXFormat As FormatString

    <Category("Appearance")>
    <Description("The format of the y data value in the cursor label.")>
    Public Property LabelYFormat As FormatString

    <Category("Appearance")>
    <Description("The line width that is used to display the crosshairs of the cursor.")>
    <RefreshProperties(RefreshProperties.Repaint)>
    Public Property LineWidth As Single

    ''' <summary>
    ''' Plot links the cursor to one XYPlot, separately from Graph, which the collection sets.
    ''' </summary>
    <Category("Behavior")>
    <Description("The plot that the cursor is associated with.")>
    Public Property Plot As XYPlot

    <DefaultValue(CursorSnapMode.Free)>
    <Category("Behavior")>
    <Description("The snap mode for the cursor.")>
    <RefreshProperties(RefreshProperties.Repaint)>
    Public Property SnapMode As CursorSnapMode

    <Category("Appearance")>
    <Description("Determines whether to display the component.")>
    Public Property Visible As Boolean

    ''' <summary>
    ''' DefaultValue only tells the designer which value to treat as default and leave unserialized.
    ''' It does not initialise the property, so a new cursor's position starts at 0, not 5.
    ''' </summary>
    <DefaultValue(5)>
    <Category("Behavior")>
    <Description("The x coordinate of the cursor.")>
    Public Property XPosition As Double

    <DefaultValue(5)>
    <Category("Behavior")>
    <Description("The y coordinate of the cursor.")>
    Public Property YPosition As Double

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph
End Class

Public Class XYCursorCollection
    Inherits List(Of XYCursor)

    Public Sub New(parent As WaveformGraph)
        Me.Graph = parent
    End Sub

    Public Shadows Function Add(item As XYCursor) As Integer
        ' As in the other collections, the returned index is the first occurrence, so a cursor
        ' added twice reports its earlier position.
        item.Graph = Graph
        MyBase.Add(item)
        Return IndexOf(item)
    End Function

    Public Shadows Sub AddRange(collection As IEnumerable(Of XYCursor))
        ' Graph is set on every item before the base AddRange adds them as one block.
        For Each entry In collection
            entry.Graph = Graph
        Next

        MyBase.AddRange(collection)
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph
End Class
