' When the control is placed in a parent, it hosts a ucSetZoneTypeAssignmentsHelper set up for pin
' types and listens for the helper's Apply event. Apply turns the chosen selection into a PinType
' and stores it as the pending value for each selected index. For tapered pins it also replaces an
' out-of-range pending preload with the limits' default. A single Commit then runs after all
' indices are written. IsWizard only passes through to the helper.
Imports RALBETO.Framework.Core

Public Class ucSetPinType

    Private UC As New ucSetZoneTypeAssignmentsHelper

    Public Property IsWizard As Boolean
        Get
            Return UC.IsWizard
        End Get
        Set(value As Boolean)
            UC.IsWizard = value
        End Set
    End Property

    Private Sub ucSetPinType_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' Removal from a parent also raises ParentChanged, so the setup only runs when a parent
        ' exists.
        If Me.Parent Is Nothing Then Return
        UC.IsPinType = True
        AddHandler UC.Apply, AddressOf Apply

        Me.Controls.Add(UC)
        UC.Location = New Point(0, 0)


    End Sub

    Private Sub Apply(ByVal sender As Object, ByVal selection As ucSetZoneTypeAssignmentsHelper.MyEventArgs)
        ' If Items is Nothing, nothing is written and Commit is not called.
        If selection.Items Is Nothing Then Return

        For Each x As Integer In selection.Items
            ' Starts as k_regular, so a selection outside the three cases below leaves the pin
            ' regular.
            Dim type As PMAC_Commands.PinType = PMAC_Commands.PinType.k_regular
            Select Case selection.selection
                Case ucSetZoneTypeAssignmentsHelper.Selection.Tapered
                    type = PMAC_Commands.PinType.k_Tapered
                Case ucSetZoneTypeAssignmentsHelper.Selection.Straight
                    type = PMAC_Commands.PinType.k_regular
                Case ucSetZoneTypeAssignmentsHelper.Selection.Thermal
                    type = PMAC_Commands.PinType.k_Thermal
            End Select

            Globals.Controller._PinType(x).PendingUserValue = type
            If selection.selection = ucSetZoneTypeAssignmentsHelper.Selection.Tapered Then
                ' The extended preload limits replace the normal ones when the ExtendPreloadLimit
                ' setting is on.
                Dim limits As NumericLimits = NumericLimitsExtensions._GetLimitsByName(NumericLimitsExtensions.Max_Preload_Value)

                If My.Settings.ExtendPreloadLimit Then
                    limits = NumericLimitsExtensions._GetLimitsByName(NumericLimitsExtensions.Extend_Max_Preload_Value)
                End If
                ' A preload outside the range is reset. For example, with limits of 10 to 50, a
                ' pending 60 becomes the default, while a pending 30 is kept.
                If Globals.Controller._pre_load(x).PendingUserValue < limits.MinValue Or Globals.Controller._pre_load(x).PendingUserValue > limits.MaxValue Then
                    Globals.Controller._pre_load(x).PendingUserValue = Single.Parse(limits.DefaultValue.ToString)
                End If
            End If
        Next

        ' Runs once after the loop, so every pending pin type and preload set above goes through
        ' one commit call.
        CommittableVarBase.Commit()
    End Sub

End Class
