Imports RALBETO.Framework.Core.UI

''' <summary>
''' The IMM interface signals of the setup: which IMM signals are wired, what the additional
''' signal means and whether an HPU is used. UpdateUI shows the pending values; KillMe stores the
''' choices as pending values.
''' </summary>
Public Class ucSetupSettingsImmOpts
    Inherits UserControl

    Private ReadOnly chkMoldClamped As New Windows.Forms.CheckBox
    Private ReadOnly chkMoldTempSp As New Windows.Forms.CheckBox
    Private ReadOnly chkInjSignal2 As New Windows.Forms.CheckBox
    Private ReadOnly chkScrew1 As New Windows.Forms.CheckBox
    Private ReadOnly chkScrew2 As New Windows.Forms.CheckBox
    Private ReadOnly lblAdditional As New Label
    Private ReadOnly cboAdditional As New ComboBox
    Private ReadOnly chkHPU As New Windows.Forms.CheckBox

    Public Sub New()
        Dim font As New Font("Source Sans Pro", 16)
        ' Controls are stacked in array order in 40-pixel rows, 50 pixels apart from y = 10. The
        ' eighth control, chkHPU, lands at 10 + 7 * 50 = 360.
        Dim y = 10
        For Each ctl As Control In {chkMoldClamped, chkMoldTempSp, chkInjSignal2, chkScrew1, chkScrew2, lblAdditional, cboAdditional, chkHPU}
            ctl.Font = font
            ctl.SetBounds(10, y, 600, 40)
            y += 50
            Controls.Add(ctl)
        Next
        ' DropDownList allows only listed items, so SelectedIndex always corresponds to an entry
        ' that KillMe can store.
        cboAdditional.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If Not DesignMode Then UpdateUI()
    End Sub

    ''' <summary>
    ''' UpdateUI can run again at any time. It re-reads the pending values, overwriting unsaved
    ''' choices on screen, and rebuilds the texts and combo items in the current language.
    ''' </summary>
    Public Sub UpdateUI()
        chkMoldClamped.Text = LanguageI18N.I18N_mcInstalled
        chkMoldTempSp.Text = LanguageI18N.I18N_mtInstalled
        chkInjSignal2.Text = LanguageI18N.I18N_soi2Installed
        chkScrew1.Text = LanguageI18N.I18N_Sp1Installed
        chkScrew2.Text = LanguageI18N.I18N_Sp2Installed
        lblAdditional.Text = LanguageI18N.I18N_AdditioalIMMSignal
        chkHPU.Text = LanguageI18N.I18N_UseJaldenexHPU
        ' Shown under the condition the IMM report lists the HPU choice.
        chkHPU.Visible = Globals.Controller.Capabilities.SupportsHPU(ValueSelector.PendingValue)
        ' Clearing first keeps repeated calls from appending duplicates, which would break the
        ' rule that item index equals value.
        cboAdditional.Items.Clear()
        ' Item index = AdditionalIMMSignal value.
        cboAdditional.Items.AddRange({LanguageI18N.I18N_NONE, LanguageI18N.I18N_ThirdInjectionSignal, LanguageI18N.I18N_AutomaticPurgeSignal,
                                      LanguageI18N.I18N_gssGhStage1Sop & String.Format("({0}1)", LanguageI18N.I18N_Injection),
                                      LanguageI18N.I18N_gssGhStage1Sop & String.Format("({0}2)", LanguageI18N.I18N_Injection)})

        Dim setup = Globals.gActiveSetup
        chkMoldClamped.Checked = setup.MoldClamped.PendingUserValue
        chkMoldTempSp.Checked = setup.MoldTempSp.PendingUserValue
        chkInjSignal2.Checked = setup.InjSignal2.PendingUserValue
        chkScrew1.Checked = setup.AnalogInput1.PendingUserValue
        chkScrew2.Checked = setup.AnalogInput2.PendingUserValue
        chkHPU.Checked = setup.HPUAvailable.PendingUserValue
        ' A hidden HPU checkbox still gets its pending value here, and KillMe writes it back
        ' unchanged.
        Dim additional = setup.AdditionalIMMSignalType.PendingUserValue
        ' A value outside the list falls back to 0, the first item. For example, 7 with five items
        ' gives 0, and so does -1; KillMe then stores 0.
        cboAdditional.SelectedIndex = If(additional >= 0 AndAlso additional < cboAdditional.Items.Count, additional, 0)
    End Sub

    ''' <summary>
    ''' All seven pending values are written every time, whether or not they changed. Only pending
    ''' values are touched.
    ''' </summary>
    Public Sub KillMe()
        If cboAdditional.Items.Count = 0 Then Return ' UpdateUI never ran
        Dim setup = Globals.gActiveSetup
        setup.MoldClamped.PendingUserValue = chkMoldClamped.Checked
        setup.MoldTempSp.PendingUserValue = chkMoldTempSp.Checked
        setup.InjSignal2.PendingUserValue = chkInjSignal2.Checked
        setup.AnalogInput1.PendingUserValue = chkScrew1.Checked
        setup.AnalogInput2.PendingUserValue = chkScrew2.Checked
        setup.HPUAvailable.PendingUserValue = chkHPU.Checked
        ' The stored value is the item index, from 0 to 4 when set by UpdateUI.
        setup.AdditionalIMMSignalType.PendingUserValue = cboAdditional.SelectedIndex
    End Sub
End Class
