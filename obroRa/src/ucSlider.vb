' A clickable two-position slider drawn as one picture whose image follows both the IsLeft state
' and the Enabled state. Clicking the picture flips IsLeft, which redraws through UpdateUI, and
' then raises the control's own Click so a container can react.
Imports System.ComponentModel
Imports RALBETO.Framework.Core
Public Class ucSlider
#Region "Properties"

    Public Sub New()
        Me.InitializeComponent()

        Me.UpdateUI()
    End Sub

    <DefaultValue(False)>
    Public Property IsLeft() As Boolean
        Get
            Return Me._isLeft
        End Get
        Set(ByVal value As Boolean)
            If Me._isLeft = value Then
                Return
            End If

            Me._isLeft = value
            Me.UpdateUI()
        End Set
    End Property
    Private _isLeft As Boolean = False

#End Region

#Region "Overrides"
    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)

        Me.UpdateUI()
    End Sub

#End Region

#Region "Methods"
    Private Sub UpdateUI()
        ' Disabled comes first: the disabled image shows whatever IsLeft is, and OnEnabledChanged
        ' redraws when Enabled changes back.
        If Not Me.Enabled Then
            picSlider.Image = My.Resources.SliderDisabled
        ElseIf Me.IsLeft Then
            picSlider.Image = My.Resources.SliderLeft2
        Else
            picSlider.Image = My.Resources.SliderRight2
        End If
    End Sub

#End Region

#Region "Events"
    Private Sub picSlider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picSlider.Click
        Me.IsLeft = Not Me.IsLeft

        Me.OnClick(e)
    End Sub

#End Region 'Events


End Class
