' Wizard step for purging selected nozzles. When placed in the wizard it disables Back, loads the
' active setup into the mold map as live nozzles and preselects nozzles from Controller; in
' new-simulator mode it also moves the first screw to 0.1. On removal it detaches the mold map.
' Finishing commits 21 to HmiChanged, selects all nozzles and closes the gate.
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Core
Imports System.ComponentModel

Public Class wizPurgeNozzleProcess
    Inherits WizardForm.WizardStepControl    

    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_PurgeSelectedNozzle
        End Get
    End Property

    ''' <summary>
    ''' Replaced each time the step gains a parent.
    ''' </summary>
    Private _nozzleHelper As LiveNozzle.Helper = Nothing
    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        If Not Me.Parent Is Nothing Then
            DirectCast(TopLevelControl, WizardForm).DisableButtons( _
                WizardForm.ButtonFlags.BackButton)
            ucMoldMap.NozzleType = GetType(LiveNozzle)
            ucMoldMap.Source = gActiveSetup
            _nozzleHelper = New LiveNozzle.Helper(ucMoldMap)

            For Each zn As LiveNozzle In ucMoldMap.Nozzles
                ' Disabled nozzles, and nozzles whose pending control mode is 3, keep whatever
                ' selection they had.
                If zn.Enabled AndAlso Controller._control_mode(zn.ID).PendingUserValue <> 3 Then
                    zn.Selected = Controller(zn.ID)
                End If
            Next

            If Globals.TheRunMode = Globals.RunMode.NewSimulator Then
                Dim server As NetworkDeviceServer = DirectCast(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer)
                Dim screw = server.Simulator.Imm.Screws(0)
                screw.MoveTo(0.1)
            End If
        Else
            ' Takes the mold map out of whichever control holds it once this step leaves the
            ' wizard.
            If Not ucMoldMap.Parent Is Nothing Then ucMoldMap.Parent.Controls.Remove(ucMoldMap)
        End If
    End Sub

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        If Not DesignMode Then
            BackColor = RALBETO.Framework.Core.UI.UiStyles.PaleBackgroundColor
            lblMessage.Text = LanguageI18N.I18N_msgPurgeNozzleProcess
        End If
    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)
        Controller.HmiChanged.PendingIoValue = 21
        CommittableVarBase.Commit()
        ' These run after Commit, so the nozzle selection and gate close follow the committed HMI
        ' value.
        Controller.SelectAllNozzles(True)
        Controller.CloseGate()
        MyBase.PerformAction(e)
    End Sub
End Class
