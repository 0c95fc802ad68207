' Shows a fixed-size picture box for one sequence step item. Setting Item loads its image from
' SequenceStepItemData. The other properties forward the current item to SSE or to that lookup on
' every read.
Imports System.ComponentModel

<ToolboxItem(False)>
Public Class SequenceStepIcon
    Inherits PictureBox


    Public Sub New()
        BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        Margin = New Padding(16)
        Size = New Size(80, 80)
        SizeMode = PictureBoxSizeMode.StretchImage
    End Sub

    Public Sub New(item As SSE.Item)
        ' Chains to the parameterless constructor so the size and styling are set before the Item
        ' setter runs.
        Me.New
        Me.Item = item
    End Sub

    Private _item As SSE.Item = SSE.Item.None
    <DefaultValue(SSE.Item.None)> _
    Public Overridable Property Item As SSE.Item
        Get
            Return _item
        End Get
        Set(value As SSE.Item)
            ' Because _item starts as None, New(SSE.Item.None) returns here and leaves Image as
            ' Nothing.
            If _item = value Then Return
            _item = value
            ' None gets no lookup; the image is cleared instead.
            If value = SSE.Item.None Then
                Me.Image = Nothing
            Else
                Me.Image = SequenceStepItemData.Lookup(value).Image
            End If
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property ItemClass As SSE.ItemClass
        Get
            Return SSE.ToClass(Item)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property IsConfigurationValid(ZoneID As Integer) As Boolean
        Get
            Return SSE.IsConfigurationValid(Item, ZoneID)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property ValuePrompts As String()
        Get
            ' The prompts are looked up again on each read, so they always follow the current
            ' Item.
            Return SequenceStepItemData.Lookup(Item).ValuePrompts
        End Get
    End Property

End Class
