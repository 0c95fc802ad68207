''' <summary>
''' Wizard step for a barrel purge in progress. Once it is placed in the wizard it disables Back,
''' and in new-simulator mode it moves the simulator's first screw to 0.1. Finishing the step writes
''' 21 to HmiChanged and commits pending values.
''' </summary>
Public Class wizPurgeBarrelProcess
    Inherits WizardForm.WizardStepControl    

    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_PurgeIMMBarrel
        End Get
    End Property

    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        ' Removal also raises this event, and without a parent there is no wizard whose buttons
        ' could be disabled.
        If Me.Parent Is Nothing Then Exit Sub
        DirectCast(TopLevelControl, WizardForm).DisableButtons( _
            WizardForm.ButtonFlags.BackButton)

        If Globals.TheRunMode = Globals.RunMode.NewSimulator Then
            Dim server As NetworkDeviceServer = DirectCast(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer)
            Dim screw = server.Simulator.Imm.Screws(0)
            screw.MoveTo(0.1)
        End If
    End Sub

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        If Not DesignMode Then
            BackColor = RALBETO.Framework.Core.UI.UiStyles.PaleBackgroundColor
            lblMessage.Text = LanguageI18N.I18N_msgPurgeBarrelProcess
        End If
    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)
        ' This is set before Commit so it goes out in the same commit, and it happens whatever
        ' action ended the step.
        Controller.HmiChanged.PendingIoValue = 21
        CommittableVarBase.Commit()
        MyBase.PerformAction(e)
    End Sub
End Class
