' Hosts a trace master file name control and relays its close result. The constructor loads the
' given file info into the control before the design-mode check, so that load also runs in the
' designer. The settings service is stored only outside design mode. On load, the control's
' CloseDialog is re-raised with its result and file info, then the form closes.
Imports RALBETO.Framework.Core

Public Class TraceMasterOptionsForm
    Public Event CloseDialog(result As DialogResult, traceMasterDetails As TraceMasterFileInfo)
    Dim _SettingsSvc As ISettingsSvc
    Dim _traceMasterFileInfo As TraceMasterFileInfo
    Dim _captures As List(Of PlottingCapture)

    Public Sub New(ByVal settingsSvc As ISettingsSvc, ByVal traceMasterFileInfo As TraceMasterFileInfo, captures As List(Of PlottingCapture))
        _captures = captures
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _traceMasterFileInfo = traceMasterFileInfo
        TraceMasterFileNameControl.LoadTraceMasterFileInfo(traceMasterFileInfo)

        If UI.Helper.DesignMode Then Return
        Me._SettingsSvc = settingsSvc
    End Sub
    Private Sub TraceMasterOptionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If UI.Helper.DesignMode Then Return
        ' The file info passed on is the control's event argument, not the _traceMasterFileInfo
        ' field.
        AddHandler TraceMasterFileNameControl.CloseDialog, Sub(result As DialogResult, traceMasterFileInfo As TraceMasterFileInfo)
                                                                RaiseEvent CloseDialog(result, traceMasterFileInfo)
                                                                Close()
                                                            End Sub
    End Sub

End Class
