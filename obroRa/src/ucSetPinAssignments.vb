''' <summary>
''' Hosts a shared helper control with its pin-type mode off; when the helper raises Apply, each
''' selected zone gets an injection assignment as its pending value, then pending values are
''' committed.
''' </summary>
Public Class ucSetPinAssignments
    Dim UC As New ucSetZoneTypeAssignmentsHelper
    Public Property IsWizard() As Boolean
        Get
            Return UC.IsWizard
        End Get
        Set(ByVal value As Boolean)
            UC.IsWizard = value
        End Set
    End Property
    Private Sub ucSetPinType_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UC.IsPinType = False
        AddHandler UC.Apply, AddressOf Apply
        Me.Controls.Add(UC)
        UC.Location = New Point(0, 0)
    End Sub

    Private Sub Apply(sender As Object, selection As ucSetZoneTypeAssignmentsHelper.MyEventArgs)
        ' A Nothing item list ends the handler without committing.
        If selection.Items Is Nothing Then Exit Sub
        For Each item As Integer In selection.Items
            ' Injection1 maps to Inj1; any other selection maps to Inj2.
            Globals.Controller._ZoneAssignment(item).PendingUserValue = CInt(IIf(selection.selection = ucSetZoneTypeAssignmentsHelper.Selection.Injection1, Globals.InjAssignment.Inj1, Globals.InjAssignment.Inj2))
        Next
        ' Commit runs once, after every selected zone's pending value is set.
        CommittableVarBase.Commit()
    End Sub


End Class
