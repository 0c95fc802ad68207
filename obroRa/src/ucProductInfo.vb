''' <summary>
''' A user control that shows the product version, firmware version, controller type and controller
''' IP. The labels are filled on load, whenever the control gains focus, and whenever the current
''' connection manager raises ConnectionStarted. Load and focus also store that manager in a
''' WithEvents field so its event is handled, and destroying the handle clears the field again. In
''' design mode no styling or text is applied.
''' </summary>
Public Class ucProductInfo

    Private ReadOnly _myDesignMode As Boolean

    Private WithEvents _connectionMgr As ConnectionMgr = Nothing

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _myDesignMode = (System.ComponentModel.LicenseManager.CurrentContext.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime)
        If Not _myDesignMode Then
            Me.BackColor = RALBETO.Framework.Core.UI.UiStyles.DarkBackgroundColor
        End If
    End Sub

    Public Sub UpdateText()

        If _myDesignMode Then Return

        Dim ProductVersionSplit() = Me.ProductVersion.Split("."c)

        Me.ProductVersionLabel.Text = $"{Me.ProductName} {LanguageI18N.I18N_Version}: {ProductVersionSplit(0)}.{ProductVersionSplit(1)}.{ProductVersionSplit(2)}"
        Me.FirmwareVersionLabel.Text = $"{LanguageI18N.I18N_FirmwareVersion} {LanguageI18N.I18N_Version}: {ConnectionMgr.Current.GetFirmwareVersion()}"
        Me.ControllerTypeLabel.Text = $"{LanguageI18N.I18N_Controller} {LanguageI18N.I18N_Type}: {ConnectionMgr.Current.ControllerName()}"

        Dim ci = ConnectionSvc.Current.Connection
        Me.ControllerIPLabel.Text = $"{LanguageI18N.I18N_ControllerIP}: {ci.IpAddress}"
        Me.ControllerIPLabel.ForeColor = Color.FromArgb(138, 176, 211)

        Dim updater = Splat.Locator.Current.GetService(Of RALBETO.Framework.Core.IUpdateManager)
        Dim isBadFirmware = ConnectionMgr.Current.FirmwareNeedsUpdate(updater.PackageVersion)

        ' Red when the firmware needs an update relative to the updater's package version,
        ' otherwise the product label's color.
        Me.FirmwareVersionLabel.ForeColor = If(isBadFirmware, Color.Red, Me.ProductVersionLabel.ForeColor)

    End Sub

    Private Sub ucProductInfo_LostFocus(sender As Object, e As EventArgs) Handles Me.GotFocus, MyBase.Load
        If _myDesignMode Then Return
        _connectionMgr = ConnectionMgr.Current
        UpdateText()
    End Sub

    ''' <summary>
    ''' Setting the WithEvents field to Nothing unhooks its handler, so the connections after this
    ''' header's form has closed (a Log Out) no longer reach it.
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        _connectionMgr = Nothing
        MyBase.OnHandleDestroyed(e)
    End Sub

    Private Sub connectionMgr_Connected(sender As Object, e As EventArgs) Handles _connectionMgr.ConnectionStarted

        ' ConnectionStarted may arrive off the UI thread, so BeginInvoke queues the same call onto
        ' the UI thread without blocking the caller.
        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub() connectionMgr_Connected(sender, e))
        Else
            UpdateText()
        End If

    End Sub

End Class
