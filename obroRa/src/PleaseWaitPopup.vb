' Shows a localized please-wait message and, once Delay milliseconds have passed after loading,
' closes the current popup through BaseWorkspaceForm with a Cancel result. Set Delay before the
' form loads, because the timer reads it only once, when it is created. The timer stops on its
' first tick and is disposed when the handle is destroyed.
Imports RALBETO.Framework.Core.UI

Public Class PleaseWaitPopup

#Region "member variables"
    ''' <summary>
    ''' Milliseconds; the default 10000 closes the popup after 10 seconds.
    ''' </summary>
    Public Delay As Integer = 10000
    Private WithEvents _delayTimer As Timer
#End Region

#Region "Constructors"

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public Sub New(delay As Integer)
        Me.New()
        Me.Delay = delay
    End Sub

#End Region

#Region "Coontrol events"

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' No timer is created in the designer, so design-time views never try to close a popup.
        If Not DesignMode Then
            lblPleaseWait.Text = LanguageI18N.I18N_PleaseWait

            _delayTimer = New Timer
            _delayTimer.Interval = Me.Delay
            _delayTimer.Start()
        End If
    End Sub

    Private Sub _delayTimer_Tick(sender As Object, e As EventArgs) Handles _delayTimer.Tick
        _delayTimer.Stop()
        BaseWorkspaceForm.ClosePopup(DialogResult.Cancel)
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        ' The timer is released with the popup so it cannot close another popup later.
        If Not RecreatingHandle AndAlso _delayTimer IsNot Nothing Then
            _delayTimer.Stop()
            _delayTimer.Dispose()
            _delayTimer = Nothing
        End If
        MyBase.OnHandleDestroyed(e)
    End Sub

#End Region

End Class
