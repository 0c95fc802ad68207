' Runs a two-step nozzle purge wizard: the start step leads to the process step, which ends it.
Imports RALBETO.Framework.Core.UI

Public Class frmWizPurgeNozzle
    Inherits WizardForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Function GetWizardSteps() As WizardStep
        Dim startPurge As New WizardStep(Of wizPurgeNozzleStart)
        Dim processPurge As New WizardStep(Of wizPurgeNozzleProcess)

        startPurge.NextStep = processPurge

        processPurge.NextStep = Nothing

        Return startPurge
    End Function

    Protected Overrides Sub OnClosed(e As System.EventArgs)
        MyBase.OnClosed(e)
        If Globals.TheRunMode = Globals.RunMode.NewSimulator Then
            CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm.InjectionInhibit = False
        End If
    End Sub

    Protected Overrides Sub OnShown(e As System.EventArgs)
        MyBase.OnShown(e)

        ' Only in the new simulator run mode is the simulated machine's injection inhibited once
        ' the form is shown. OnClosed lifts the inhibit again, so injection is blocked only while
        ' the purge form is open.
        If Globals.TheRunMode = Globals.RunMode.NewSimulator Then
            CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm.InjectionInhibit = True
        End If
    End Sub

    Protected Overrides Sub LocalizeControls()

    End Sub
End Class
