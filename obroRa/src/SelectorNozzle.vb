' Provides a mold-map nozzle for picking nozzles, where one nozzle can be the source and others
' can be selected. The Source and Selected setters both end in SetBorderColor, which gives Source
' priority. Becoming source also disables the nozzle and grays it.
Imports System.ComponentModel
Imports RALBETO.Framework.Core.UI

<ToolboxItem(False)>
Public Class SelectorNozzle
    Inherits MoldMapNozzle

    Private _source As Boolean = False
    Private _selected As Boolean = False
    Public Property Source As Boolean
        Get
            Return _source
        End Get
        Set(value As Boolean)
            If _source = value Then Return

            _source = value
            ' Disabling the source keeps it from being picked as a target of its own selection.
            Me.Enabled = Not value
            If value Then
                NozzleColor = Color.Gray
                TextColor = Color.Black
            Else
                NozzleColor = Color.Blue
                TextColor = Color.White
            End If
            SetBorderColor()
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return _selected
        End Get
        Set(value As Boolean)
            If _selected = value Then Return
            _selected = value
            SetBorderColor()
        End Set
    End Property

    Private Sub SetBorderColor()
        ' Source is checked first, so a nozzle that is both source and selected shows a black
        ' border, not an orange one.
        If Source Then
            BorderColor = Color.Black
        ElseIf Selected Then
            BorderColor = Color.Orange
        Else
            BorderColor = Nothing
        End If
    End Sub

    Public Sub New(moldMap As MoldMap, id As Integer)
        MyBase.New(moldMap, id)
        Shape = NozzleShape.Circle
        NozzleColor = Color.Blue
        BorderColor = Nothing
        TextColor = Color.White
    End Sub

    ''' <summary>
    ''' Resets colors and shape from Enabled rather than Source, and leaves the border unchanged.
    ''' </summary>
    Public Sub UpdateShape()
        NozzleColor = Color.Blue
        Shape = NozzleShape.Circle
        TextColor = Color.White
        If Not Me.Enabled Then
            NozzleColor = Color.Gray
            TextColor = Color.Black
        End If

    End Sub

End Class
