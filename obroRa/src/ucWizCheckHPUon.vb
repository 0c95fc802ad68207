' Wizard page for actuator calibration that asks the operator to switch on the HPU. It hosts a
' ucHPUOnOff control and an instruction label. When the control raises HPUON, the page advances as
' if Next had been pressed. When parented at run time, it disables a button set chosen by whether
' the HPU motor is running, centers the control, and places the label centered above it. Any later
' change in the label's size places it again.
Imports RALBETO.Framework
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class ucWizCheckHPUon

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_ActuatorCalibration
        End Get
    End Property

    Private WithEvents HPUonOff As New ucHPUOnOff
    Private WithEvents lblInstructions As New Label

    Private Sub Updatelanguage()
        lblInstructions.Text = LanguageI18N.I18N_HPUmustON
        HPUonOff.UpdateUI()
    End Sub

    Private Sub HPUOn() Handles HPUonOff.HPUON
        ' Goes through this page's own PerformAction, so the wizard moves on without the operator
        ' pressing Next.
        PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.NextStep))
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)
        If Not Me.DesignMode Then
            If Me.Parent IsNot Nothing Then
                ' The disabled-button flag value depends on Globals.HPU.MotorRunning when the page
                ' is parented.
                DirectCast(Me.ParentForm, WizardForm).DisableButtons(CType(If(Globals.HPU.MotorRunning, 4, 5), WizardForm.ButtonFlags))
                Me.Controls.Add(HPUonOff)
                Me.Controls.Add(lblInstructions)
                ' Text is set before positioning, so the label's size used below reflects the
                ' localized text.
                Updatelanguage()
                Helper.CenterInParent(HPUonOff)
                With lblInstructions
                    .AutoSize = True
                    .BackColor = UiStyles.PaleBackgroundColor
                    .Font = New Font("Source Sans Pro", 25)
                    .ForeColor = Color.Black
                    .TextAlign = ContentAlignment.MiddleCenter
                    ' Uses HPUonOff's location, centered above; the label moves again only when
                    ' its own size changes.
                    Dim pos As Size = GetInstructionsSize()
                    .Location = New Point(pos.Width, pos.Height)
                End With
            End If
        End If
    End Sub

    Private Function GetInstructionsSize() As Size
        ' Returns a location packed in a Size. For example, a control at Left 300, Top 400 and
        ' Width 600, with a label 200 wide and 40 high, gives X = 200 + 300 = 500 and Y = 400 - 40
        ' - 50 = 310.
        Return New Size((HPUonOff.Width - lblInstructions.Width) \ 2 + HPUonOff.Left, HPUonOff.Top - lblInstructions.Height - 50)
    End Function
    Private Sub lblInstructions_SizeChanged(sender As Object, e As EventArgs) Handles lblInstructions.SizeChanged
        Dim pos As Size = GetInstructionsSize()
        lblInstructions.Location = New Point(pos.Width, pos.Height)
    End Sub

End Class
