' A selectable nozzle on the mold map whose shape and colors follow the controller's pending user
' values for its ID; an orange border marks selection.
Imports System.ComponentModel
Imports RALBETO.Framework.Core.UI

<ToolboxItem(False)> Public Class EditorNozzle
    Inherits MoldMapNozzle

    Private _selected As Boolean = False
    Public Property Selected As Boolean
        Get
            Return Me._selected
        End Get
        Set(value As Boolean)
            ' An unchanged value returns early and leaves the border color as it is.
            If Me._selected = value Then Return

            Me._selected = value
            If value Then
                Me.BorderColor = Color.Orange
            Else
                Me.BorderColor = Nothing
            End If
        End Set
    End Property

    Public Sub New(moldMap As MoldMap, id As Integer)
        MyBase.New(moldMap, id)

        Me.BorderColor = Nothing

        Me.UpdateShape()
    End Sub
    Public Sub UpdateShape()
        ' Reads the pending values for this nozzle's ID once, so call it again after they change.
        If Globals.Controller._control_mode(Me.ID).PendingUserValue = eControlMode.Disabled Then
            Me.Shape = NozzleShape.Square
        Else
            Me.Shape = NozzleShape.Circle
        End If

        ' The shape shows the control mode; the fill and text colors show the enabled flag.
        If Globals.Controller._enabled(Me.ID).PendingUserValue = True Then
            Me.NozzleColor = Color.Blue
            Me.TextColor = Color.White
        Else
            Me.NozzleColor = Color.Gray
            Me.TextColor = Color.Black
        End If
    End Sub

End Class
