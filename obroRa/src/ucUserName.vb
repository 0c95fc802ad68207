' Displays the active user's name in a label when the control loads, skipping that lookup when a
' designer hosts the control.
Imports System.ComponentModel
Imports RALBETO.Framework.Networking.Peer

Public Class ucUserName
    Private ReadOnly _myDesignMode As Boolean

    Public Sub New()
        InitializeComponent()
        ' Design time is captured here because DesignMode is not yet reliable inside a
        ' constructor.
        _myDesignMode = LicenseManager.CurrentContext.UsageMode = LicenseUsageMode.Designtime
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        If Not _myDesignMode Then
            lblUserName.Text = Globals.gActiveUserName
        End If
    End Sub


End Class
