''' <summary>
''' A LiveNozzle whose selection toggles on click and is written back to the controller's per-pin
''' value, which also supplies the starting selection.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class PinCheckNozzle
  Inherits LiveNozzle

  Public Sub New(moldMap As RALBETO.Framework.Core.UI.MoldMap, id As Integer)
    MyBase.New(moldMap, id)
    ' Assigning MyBase.Selected directly loads the state without writing it back to the
    ' controller.
    MyBase.Selected = Globals.Controller(id)
  End Sub

  Public Overrides Property Selected As Boolean
    Get
      Return MyBase.Selected
    End Get
    Set(ByVal value As Boolean)
      If MyBase.Selected = value Then Exit Property
      MyBase.Selected = value

      If value Then
        BorderColor = Color.Black
      Else
        BorderColor = Nothing
      End If

      Globals.Controller(ID) = value
    End Set
  End Property

  Protected Overrides Sub OnClick(e As System.EventArgs)
    MyBase.OnClick(e)
    Selected = Not Selected
  End Sub

End Class
