''' <summary>
''' Provides two replaceable slots in a header control: a button in column 2, row 1 of tlpMain, and
''' an extra control docked right inside pnlExtraContent. Each setter removes the current occupant
''' before adding the new value, and passing Nothing just empties the slot. UpdateProductionInfo
''' forwards to ProductionInfo.UpdateText.
''' </summary>
Public Class CommonFormHeader

    Public Property HeaderButton As Button
        Get
            Return CType(tlpMain.GetControlFromPosition(2, 1), Button)
        End Get
        Set(value As Button)
            Dim preControl As Control = tlpMain.GetControlFromPosition(2, 1)
            If preControl IsNot Nothing Then tlpMain.Controls.Remove(preControl)
            If value IsNot Nothing Then
                ' With no anchor, the table layout centers the button in its cell.
                value.Anchor = AnchorStyles.None
                tlpMain.Controls.Add(value, 2, 1)
            End If
        End Set
    End Property

    Public Property ExtraContent As Control
        Get
            Return If(pnlExtraContent.Controls.Count > 0, pnlExtraContent.Controls(0), Nothing)
        End Get
        Set(value As Control)
            If pnlExtraContent.Controls.Count > 0 Then pnlExtraContent.Controls.Clear()
            If value IsNot Nothing Then
                value.Dock = DockStyle.Right
                pnlExtraContent.Controls.Add(value)
            End If
        End Set
    End Property

    Public Sub UpdateProductionInfo()
        ProductionInfo.UpdateText()
    End Sub

End Class
