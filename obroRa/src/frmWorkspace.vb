' Hosts work screens inside the BaseWorkspaceForm shell. The constructor sets the icon, header,
' title label and language module. The overrides give the base class the user name, a keypad
' editor for numeric inputs and restriction tags built from controller settings. Controls added to
' MainPanel are watched for size changes so that oversized content is logged at debug level. On
' load the form adds the status bar footer and centres the first panel control.
Imports Splat
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Networking

Public Class frmWorkspace
    Inherits BaseWorkspaceForm
    Implements IEnableLogger

    Private _helper As StandardFormHelper = Nothing

    Public Property Helper As StandardFormHelper
        Get
            Return _helper
        End Get
        Private Set(value As StandardFormHelper)
            _helper = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        ' Skips form setup when the designer constructs the form.
        If DesignMode = False Then
            Me.Icon = My.Resources.eGate
            Me.Helper = New StandardFormHelper(Me, True)
            Me.HeaderExtraControl = New ucUserName
            Me.HeaderExtraControl.Anchor = AnchorStyles.Left
            Me.HeaderHeight = 120
            Me.LanguageModule = GetType(LanguageI18N)
            Me.TitleControl = New Label With {.AutoSize = True,
                                              .Font = New Font("Source Sans Pro", 26.25F, FontStyle.Bold),
                                              .Dock = DockStyle.Left,
                                              .TextAlign = ContentAlignment.MiddleLeft
                                              }
        End If

    End Sub

    Protected Overrides Function GetMenu(ByVal menuID As String) As UserFunction.Menu
        Return MyBase.GetMenu(menuID)
    End Function

    ''' <summary>
    ''' Builds tag strings from pending (not yet live) controller settings; a controller with HPU
    ''' and process monitoring on gives {its type name, "HPU", "UseProcessMonitoring"}.
    ''' </summary>
    Protected Overrides Function GetRestrictions() As String()
        Dim result As New List(Of String)

        result.Add(Globals.Controller._Type.ToString)

        If Globals.Controller.HPU_available.PendingUserValue Then
            result.Add("HPU")
        End If

        ' And and Or evaluate every operand, so each capability property is read even when an
        ' earlier one is False.
        If Globals.Controller.Capabilities.SupportsAnalogInput(ValueSelector.PendingValue) And
                (Globals.Controller.UseAi.PendingUserValue Or Globals.Controller.Capabilities.HasMotorAnalogInput(ValueSelector.PendingValue)) Then
            result.Add("AIAvailable")
        End If

        If Globals.Controller.Capabilities.SupportsDigitalInput(ValueSelector.PendingValue) And Globals.Controller.UseXdi.PendingUserValue Then
            result.Add("ExtraDigitalAvailable")
        End If

        If Globals.Controller.UseProcessMonitoring.PendingUserValue Then
            result.Add("UseProcessMonitoring")
        End If
        If Globals._pmac.MoldMgrState = Globals.FeatureState.Enabled Then result.Add("UseMoldMgr")

        ' AndAlso lets the CType run only after the exact-type check; a subclass of
        ' NetworkDeviceServer fails the Is comparison and adds no "sim" tag.
        If Globals.TheRunMode = Globals.RunMode.NewSimulator AndAlso
           ConnectionMgr.Current.DeviceServer.GetType Is GetType(NetworkDeviceServer) AndAlso
           CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator IsNot Nothing Then
            result.Add("sim")
        End If

        Return result.ToArray
    End Function

    Protected Overrides Function GetUserName() As String
        Return Globals.gActiveUserName
    End Function

    Protected Overrides Sub EditStdNumericInput(ByVal input As ucSTDNumericInput)
        KeyPadForm.ShowKeypad(input, input)
    End Sub

    Private Sub MainPanel_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles MainPanel.ControlAdded
        AddHandler e.Control.SizeChanged, AddressOf ContentSizeCheck
        ' Checked once right away because adding a control does not raise its SizeChanged event.
        ContentSizeCheck(e.Control, e)
        Me.Invalidate()
        Me.Update()
        Me.BringToFront()

    End Sub

    Private Sub MainPanel_ControlRemoved(ByVal sender As Object, ByVal e As ControlEventArgs) Handles MainPanel.ControlRemoved
        ' Detaching stops removed controls from calling back into this form.
        RemoveHandler e.Control.SizeChanged, AddressOf ContentSizeCheck
    End Sub

    Private Sub ContentSizeCheck(sender As Object, e As EventArgs)

        Dim ctl = CType(sender, Control)

        ' Only logs, and never resizes: a 1300x700 control in a 1280x800 panel is logged because
        ' its width is larger.
        If ctl.Width > MainPanel.Width Or ctl.Height > MainPanel.Height Then
            Me.Log.Debug($"{ctl.GetType} size {ctl.Size} is larger than {MainPanel.Size}")
        End If

    End Sub

    Private Sub frmWorkspace_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FooterControl = New ucStatusBar()
        FooterControl.Size = New Size(Me.Width, 45)
        FooterControl.Dock = DockStyle.Bottom
        ' Centres only the first panel control, and only if the panel has one.
        If MainPanel.Controls.Count > 0 AndAlso MainPanel.Controls(0) IsNot Nothing Then RALBETO.Framework.Core.UI.Helper.CenterInParent(MainPanel.Controls(0))
    End Sub

End Class
