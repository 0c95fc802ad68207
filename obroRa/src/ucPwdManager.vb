Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class ucPwdManager
#Region "region DECLARATIONS & PROPERTIES"
    ''' <summary>
    ''' Gate for the settings: it is created only outside design mode and set to Nothing once the
    ''' master password is accepted or KillMe runs.
    ''' </summary>
    Private WithEvents _keypad As KeyPad = Nothing
#End Region

#Region "region INTERFACE"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then
            'MANUALLY TRANSLATE DESIGNER CONTROLS - CAN NOT GET THEM TO TRANSLATE IN DESIGNER MODE
            lblProductionPwd.Text = LanguageI18N.I18N_ProductionPwd
            lblSetupPwd.Text = LanguageI18N.I18N_SetupPwd
            lblMasterPwd.Text = LanguageI18N.I18N_MasterPwd
            btnExitToWin.Text = LanguageI18N.I18N_ExitToWin
            _keypad = New KeyPad(CoreEnum.StdUnitsEnum.text, "", 0)
            _keypad.BorderStyle = BorderStyle.FixedSingle
            _keypad.BackColor = Color.LightGray
            ' The keypad is added over the form so a password must be typed before the hidden
            ' settings table is shown.
            Me.Controls.Add(_keypad)
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        If Not Me.DesignMode Then

            ' This handler is attached on each load and detached only in KillMe, so KillMe must
            ' run before the control is discarded or the handler stays attached.
            AddHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged

            'If not System Manager - ask for system Manager Password
            UI.Helper.CenterInParent(_keypad)
            'CHECK - KEYPAD ENTRY
            AddHandler _keypad.KeyPadValueChanged, Sub(aa As String)
                                                       ' The typed text is compared as a string with the
                                                       ' stored master password; on a mismatch the display
                                                       ' is cleared so the user can retry.
                                                       If aa <> My.Settings.MasterPwd Then
                                                           UI.MessageBox.Show(LanguageI18N.I18N_WrongPwd, MessageBoxButtons.OK, Me)
                                                           Me._keypad.Display = ""
                                                           Exit Sub
                                                       End If

                                                       'OTHERWISE LOAD SETTINGS
                                                       Me.Controls.Remove(_keypad)
                                                       _keypad = Nothing
                                                       Me.intProductionPwd.sValue = My.Settings.ProductionPwd.ToString
                                                       Me.intSetupPwd.sValue = My.Settings.SetupPwd.ToString
                                                       Me.intMasterPwd.sValue = My.Settings.MasterPwd.ToString
                                                       Me.tblSimSettings.Visible = True
                                                       Me.ShowButton()
                                                   End Sub
            ' Cancelling the keypad leaves this screen for the users/global settings tab.
            AddHandler _keypad.KeyPadCancel, Sub() BaseWorkspaceForm.LoadTab("ucSetupSettingsUsersGlobal")
        End If
    End Sub

    Private Sub ShowButton()
        ' The exit button appears only in LiveController mode, and only after the master password
        ' was accepted.
        If Globals.TheRunMode = Globals.RunMode.LiveController Then
            btnExitToWin.Visible = True
        End If
    End Sub

    Public Sub KillMe()
        RemoveHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged
        Me.Controls.Remove(_keypad)
        _keypad = Nothing
    End Sub
#End Region

#Region "region EVENT HANDLERS"

    Private Sub KeyPadValueChanged(ByRef ucSource As INumericInput)
        Try
            ' Parsing acts as a numeric check: "12a4" throws and nothing is saved, while "0042" is
            ' stored as the text "0042", not as the parsed number.
            Dim V As Single = Single.Parse(ucSource.Text)
            Dim rValue As String = ucSource.Text
            ' The sender is matched by reference, so an input that is none of these three still
            ' saves the settings and closes the popup.
            If ucSource Is intMasterPwd Then My.Settings.MasterPwd = rValue
            If ucSource Is intProductionPwd Then My.Settings.ProductionPwd = rValue
            If ucSource Is intSetupPwd Then My.Settings.SetupPwd = rValue
            My.Settings.Save()
            BaseWorkspaceForm.ClosePopup(Windows.Forms.DialogResult.OK)
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try
    End Sub

    Private Sub btnExitToWin_Click(sender As Object, e As EventArgs) Handles btnExitToWin.Click
        ' This assumes the parent form is a frmWorkspace, since the cast has no other branch.
        CType(ParentForm, frmWorkspace).Helper.ExitToWindows(False)
    End Sub
#End Region

End Class
