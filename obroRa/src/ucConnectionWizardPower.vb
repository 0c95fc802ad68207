Imports RALBETO.Framework.Core.UI
Public Class ucConnectionWizardPower
    Inherits frmConnectionWizard.WizardPanel

#Region " Construction "
    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_CheckCommunicationCables
        End Get
    End Property

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If Not DesignMode Then
            lblPoweredOn.Text = LanguageI18N.I18N_ConnectCables
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs each time this step is entered, so the later steps always start with no open session.
    ''' </summary>
    Public Overrides Sub Initialize()
        ' Make sure the platform is disconnected
        ConnectionMgr.Current.Disconnect()
    End Sub

End Class
