' Defers hardware saving: RequestHardwareSave sets a flag, and SaveHardware later saves once if a
' device object exists and the connection is up.
Imports gCursor
Imports obroRa.Networking
Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Configuration

Module MainModule

    Private _saveSetupRequired As Boolean = False

    Public Sub RequestHardwareSave()
        _saveSetupRequired = True
    End Sub

    Public Sub SaveHardware()
        If _saveSetupRequired Then
            ' Clearing the flag first means a skipped or failed save is not retried until
            ' requested again.
            _saveSetupRequired = False
            Try
                If Globals._pmac Is Nothing Then Exit Sub
                If Not ConnectionMgr.Current.IsConnected Then Exit Sub
                If Not Globals._pmac.SaveChanges Then RALBETO.Framework.Core.UI.MessageBox.Show(LanguageI18N.I18N_msgErrSavingChangesToeGate)
            Catch ex As Exception
                RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)
            End Try
        End If
    End Sub

    ReadOnly Property IsInDesignMode As Boolean
        Get
            ' Treats a missing managed entry assembly as design mode.
            Return Reflection.Assembly.GetEntryAssembly Is Nothing
        End Get
    End Property

End Module
