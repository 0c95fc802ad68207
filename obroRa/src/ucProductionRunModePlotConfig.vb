' A settings panel that lets the user pick which motor zones and signals to plot, set axis ranges,
' and choose the plot layout. Load builds one checkbox per motor from the `sSelectedMotors`
' character mask, fills every control from My.Settings and the Detail* values, and subscribes to
' the KeyPadForm open and close events. When a numeric input's keypad opens, its text is recorded;
' when it closes, the value is validated and then either stored, saved and committed, or the old
' text is put back. KillMe enforces the minimum selections, writes the remaining controls back to
' My.Settings, saves, removes the keypad handlers added in Load and disposes the control.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class ucProductionRunModePlotConfig : Implements BaseWorkspaceForm.IAmSpecial

#Region "Private fields"

    ''' <summary>
    ''' Holds the scroller returned when scrolling is enabled on zoneViewPort; it is assigned once
    ''' in Load.
    ''' </summary>
    Private _verticalScroller As VerticalScroller

    ''' <summary>
    ''' Text of the numeric input whose keypad was opened last; _KeyPadClosed restores it when
    ''' validation fails.
    ''' </summary>
    Private _originalValue As String

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Applies defaults first, so the saved settings have at least one zone and at least one
    ''' plotted signal. Any exception skips the remaining steps, including Save, handler removal and
    ''' Dispose, and is reported through DebugItNow and WillContinue.
    ''' </summary>
    Public Sub KillMe()
        Try
            'At least one zone must be Checked, so if no zones are checked, select all zones
            Dim blnZoneChecked As Boolean = False
            For Me_index As Integer = 0 To zonePanel.Controls.Count - 1
                If CType(zonePanel.Controls(Me_index), CheckBox).Checked Then
                    blnZoneChecked = True
                End If
            Next
            ' PerformClick runs btnSelectAll_Click, which checks every checkbox in zonePanel.
            If blnZoneChecked = False Then
                btSelectAll.PerformClick()
            End If
            ' chkCurrent is not one of the tested boxes, so a selection of only Current still gets
            ' Position switched on.
            If (chkPosition.Checked = False And chkVelocity.Checked = False And chkFollowingError.Checked = False And chkSP.Checked = False And chkPressure.Checked = False) Then
                chkPosition.Checked = True
            End If

            With My.Settings
                ' The stored mask is copied and only indices 0 to giNumMotorsMinusOne are
                ' overwritten; any characters beyond keep their stored values. Example: stored
                ' "11110000", four motors, zone 2 unchecked gives "10110000". Zone checkbox order
                ' matches motor index because Load adds them in that order.
                Dim sSetting As New System.Text.StringBuilder(.sSelectedMotors)
                For Me_index As Integer = 0 To CInt(giNumMotorsMinusOne)
                    sSetting(Me_index) = If(CType(zonePanel.Controls(Me_index), CheckBox).Checked, "1"c, "0"c)
                Next
                .sSelectedMotors = sSetting.ToString
                .bPltActualPosition = chkPosition.Checked
                .bPltCurrent = chkCurrent.Checked
                .bPltActualVelocity = chkVelocity.Checked
                .bPltFollowingError = chkFollowingError.Checked
                .bPltSP = chkSP.Checked
                .bDisplayYAxes = chkDisplayDetailedYaxes.Checked
                .bDisplayXAxis = chkDisplayDetailedXaxis.Checked
                .DisplayPlotGrid = DisplayPlotGrid.Checked
                .ShowAllPlots = ShowAllPlotsCheckBox.Checked
                ' These values come from each input's sValue; CDbl or CInt throws on non-numeric
                ' text, which the Catch reports.
                .ZoomHeight = CDbl(ZoomHeightNumericInput.sValue)
                .NumberOfPlotsPerRow = CInt(NumberOfPlotsPerRowNumericInput.sValue)
                .bPltPressure = chkPressure.Checked
                .DisplayOptionalAi = DisplayOptionalAi.Checked
                .PlotOverlayEnabled = PlotOverlayEnabledCheckBox.Checked
                .PlotOverlayNumberOfPlots = CInt(PlotOverlayNumberOfPlotsNumericInput.sValue)
            End With
            My.Settings.Save()
            ' Removing the handlers before disposing stops the keypad events from calling into
            ' this control after it is gone; Load is the only place they are added.
            RemoveHandler KeyPadForm.KeyPadClosed, AddressOf _KeyPadClosed
            RemoveHandler KeyPadForm.KeyPadOpened, AddressOf _KeyPadOpened
            MyBase.Dispose()
        Catch ex As Exception
            DebugItNow(ex)
            MessageBox.WillContinue(ex)
        End Try
    End Sub
#End Region

#Region "Private methods"

    ''' <summary>
    ''' The current checkbox and its min/max inputs are shown only when the controller reports
    ''' current capability.
    ''' </summary>
    Private Sub _DisplayCurrentControls()
        chkCurrent.Visible = Controller.Capabilities.HasCurrent
        sngCurrentMax.Visible = Controller.Capabilities.HasCurrent
        sngCurrentMin.Visible = Controller.Capabilities.HasCurrent
    End Sub

    ''' <summary>
    ''' Each numeric input is tagged with a settings name before SetupNumericLimits receives every
    ''' child control from GetChildren(Me), so the tags are present when that call runs. Velocity
    ''' has only a maximum input.
    ''' </summary>
    Private Sub _SetupValidation()
        With My.Settings
            sngCurrentMax.Tag = "sngDetailCurrentMax"
            sngCurrentMin.Tag = "sngDetailCurrentMin"
            sngFeMax.Tag = "sngDetailFeMax"
            sngFeMin.Tag = "sngDetailFeMin"
            sngPosMax.Tag = "sngDetailPosMax"
            sngPosMin.Tag = "sngDetailPosMin"
            sngSpMax.Tag = "sngDetailSpMax"
            sngSpMin.Tag = "sngDetailSpMin"
            sngVelMax.Tag = "sngDetailVelMax"
            sngPressureMax.Tag = "sngPlotAIRealMaxRange"
            sngPressureMin.Tag = "sngPlotAIRealMinRange"
            NumberOfPlotsPerRowNumericInput.Tag = "NumberOfPlotsPerRow"
            PlotOverlayNumberOfPlotsNumericInput.Tag = "PlotOverlayNumberOfPlots"
            ZoomHeightNumericInput.Tag = "ZoomHeight"

        End With
        SetupNumericLimits(GetChildren(Me))

    End Sub

    ''' <summary>
    ''' Chooses a rule by comparing object references with the input that closed its keypad. For a
    ''' min/max pair, editing either side checks both current values. Example: PosMin 5 and PosMax 5
    ''' fails because the lower value must be strictly less. An unlisted input throws
    ''' NotImplementedException, which the Catch turns into False. A failed conversion is handled
    ''' the same way.
    ''' </summary>
    Private Function _Validate(ByRef ucSource As RALBETO.Framework.Core.INumericInput) As Boolean
        Try
            Dim rtn As Boolean
            If ucSource Is sngPosMin OrElse ucSource Is sngPosMax Then
                rtn = ValidateRangePair(CSng(sngPosMin.sValue), CSng(sngPosMax.sValue), Single.MinValue, Single.MaxValue)
            ElseIf ucSource Is sngCurrentMin OrElse ucSource Is sngCurrentMax Then
                rtn = ValidateRangePair(CSng(sngCurrentMin.sValue), CSng(sngCurrentMax.sValue), Single.MinValue, Single.MaxValue)
            ElseIf ucSource Is sngVelMax Then
                Dim velMax As Single = CSng(sngVelMax.sValue)
                rtn = (velMax > 0) AndAlso (velMax <= Single.MaxValue)
            ElseIf ucSource Is sngFeMin OrElse ucSource Is sngFeMax Then
                rtn = ValidateRangePair(CSng(sngFeMin.sValue), CSng(sngFeMax.sValue), Single.MinValue, Single.MaxValue)
            ElseIf ucSource Is sngSpMin OrElse ucSource Is sngSpMax Then
                rtn = ValidateRangePair(CSng(sngSpMin.sValue), CSng(sngSpMax.sValue), Single.MinValue, Single.MaxValue)
            ElseIf ucSource Is NumberOfPlotsPerRowNumericInput Then
                rtn = CInt(NumberOfPlotsPerRowNumericInput.sValue) > 0
            ElseIf ucSource Is ZoomHeightNumericInput Then
                ' CInt rounds before the inclusive 10–200 test, so "9.6" becomes 10 and passes,
                ' while "9.4" becomes 9 and fails.
                rtn = CInt(ZoomHeightNumericInput.sValue) >= 10 And CInt(ZoomHeightNumericInput.sValue) <= 200
            ElseIf ucSource Is sngPressureMin OrElse ucSource Is sngPressureMax Then
                rtn = ValidateRangePair(CSng(sngPressureMin.sValue), CSng(sngPressureMax.sValue), Single.MinValue, Single.MaxValue)
            ElseIf ucSource Is PlotOverlayNumberOfPlotsNumericInput Then
                ' Accepts overlay counts from 1 through 99.
                rtn = CInt(PlotOverlayNumberOfPlotsNumericInput.sValue) > 0 AndAlso CInt(PlotOverlayNumberOfPlotsNumericInput.sValue) < 100
            Else
                Throw New NotImplementedException
            End If
            If Not rtn Then
                ' The range message appears only on a rule failure. Exceptions go through
                ' WillContinue instead.
                MessageBox.Show(I18N_dlgIMMInvalidRange, MessageBoxButtons.OK, Me)
            End If
            Return rtn
        Catch ex As Exception
            MessageBox.WillContinue(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Requires low strictly below high and both inside the bounds. Every caller passes the full
    ''' Single range, so in practice the ordering alone decides.
    ''' </summary>
    Private Function ValidateRangePair(lowValue As Single, highValue As Single, minimum As Single, maximum As Single) As Boolean
        Return (lowValue < highValue) AndAlso (lowValue >= minimum) AndAlso (highValue <= maximum)
    End Function

    Private Sub _KeyPadOpened(ByRef ucSource As RALBETO.Framework.Core.INumericInput)
        _originalValue = ucSource.Text
    End Sub
    ''' <summary>
    ''' When the value passes, only the matching destination is written, then settings are saved and
    ''' pending values committed. When it fails, the text reverts. The overlay count has no branch
    ''' here and reaches settings only through KillMe.
    ''' </summary>
    Private Sub _KeyPadClosed(ByRef ucSource As RALBETO.Framework.Core.INumericInput)
        Try
            If _Validate(ucSource) Then
                If ucSource Is sngPosMin Then
                    ' Values are parsed from Text here, while _Validate read sValue. A parse
                    ' exception shows its message and leaves the text unreverted.
                    DetailPosMin = Single.Parse(ucSource.Text)
                ElseIf ucSource Is sngPosMax Then
                    DetailPosMax = Single.Parse(ucSource.Text)
                ElseIf ucSource Is sngCurrentMin Then
                    DetailCurrentMin = Single.Parse(ucSource.Text)
                ElseIf ucSource Is sngCurrentMax Then
                    DetailCurrentMax = Single.Parse(ucSource.Text)
                ElseIf ucSource Is sngVelMax Then
                    DetailVelMax = Single.Parse(ucSource.Text)
                ElseIf ucSource Is sngFeMin Then
                    DetailFeMin = Single.Parse(ucSource.Text)
                ElseIf ucSource Is sngFeMax Then
                    DetailFeMax = Single.Parse(ucSource.Text)
                ElseIf ucSource Is sngSpMin Then
                    DetailSpMin = Single.Parse(ucSource.Text)
                ElseIf ucSource Is sngSpMax Then
                    DetailSpMax = Single.Parse(ucSource.Text)
                ElseIf ucSource Is NumberOfPlotsPerRowNumericInput Then
                    My.Settings.NumberOfPlotsPerRow = Integer.Parse(ucSource.Text)
                ElseIf ucSource Is ZoomHeightNumericInput Then
                    My.Settings.ZoomHeight = Double.Parse(ucSource.Text)
                ElseIf ucSource Is sngPressureMin Then
                    ' Pressure is stored as counts: the entered value in the configured units is
                    ' converted by PressureToCounts and then rounded by CInt. Load performs the
                    ' reverse with CountsToPressure.
                    My.Settings.sngPlotAIRealMinRange = CInt(PressureToCounts(CSng(sngPressureMin.sValue), -1, CType(My.Settings.PressureUnits, PressureUnitsType)))
                ElseIf ucSource Is sngPressureMax Then
                    My.Settings.sngPlotAIRealMaxRange = CInt(PressureToCounts(CSng(sngPressureMax.sValue), -1, CType(My.Settings.PressureUnits, PressureUnitsType)))
                End If
                My.Settings.Save()
                CommittableVarBase.Commit()
            Else
                ucSource.Text = _originalValue
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Every child of zonePanel is cast to CheckBox; Load adds only checkboxes there.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSelectAll.Click
        For Me_index As Integer = 0 To zonePanel.Controls.Count - 1
            CType(zonePanel.Controls(Me_index), CheckBox).Checked = True
        Next
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btClear.Click
        For Me_index As Integer = 0 To zonePanel.Controls.Count - 1
            CType(zonePanel.Controls(Me_index), CheckBox).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Order matters here: zone checkboxes exist before scrolling is enabled on their viewport, and
    ''' tags and limits are set only after all values are filled in.
    ''' </summary>
    Private Sub ucProductionRunModePlotConfig_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        AddHandler KeyPadForm.KeyPadClosed, AddressOf _KeyPadClosed
        AddHandler KeyPadForm.KeyPadOpened, AddressOf _KeyPadOpened

        CommittableVarBase.ResetPendingUserValues()
        UpdateLanguage()

        With My.Settings

            Dim chkbox As CheckBox

            ' One checkbox per motor index, labelled "number:description". Example: index 0
            ' described as "Core" shows "1:Core". A box is checked when the mask character at that
            ' index is '1', so the mask needs at least one character per motor.
            For Me_index As Integer = 0 To CInt(giNumMotorsMinusOne)
                chkbox = New CheckBox
                chkbox.Text = String.Format("{0}:{1}", Me_index + 1, gActiveSetup.MoldSetup(Me_index).Description.UserValue)
                chkbox.Checked = CStr(.sSelectedMotors(Me_index)) = "1"
                zonePanel.Controls.Add(chkbox)
            Next
        End With

        _verticalScroller = VerticalScroller.EnableScrolling(zoneViewPort)
        With My.Settings
            chkPosition.Checked = .bPltActualPosition
            chkCurrent.Checked = .bPltCurrent
            chkVelocity.Checked = .bPltActualVelocity
            chkFollowingError.Checked = .bPltFollowingError
            ' Screw position is offered only when the first screw reports an analog input. Its
            ' range inputs follow the checkbox's visibility, and when it is hidden its Checked
            ' state is left as is.
            If Imm._ScrewData(0).AnalogInputInstalled.UserValue Then
                chkSP.Visible = True
                chkSP.Checked = .bPltSP
            Else
                chkSP.Visible = False
            End If
            sngSpMax.Visible = chkSP.Visible
            sngSpMin.Visible = chkSP.Visible
            ' A single analog-input capability check controls the visibility of the pressure
            ' checkbox, the optional AI display box and the pressure range inputs.
            Dim blnSupportsAnalogInput As Boolean = Controller.Capabilities.HasAnalogInputDefined(ValueSelector.LiveValue)
            chkPressure.Visible = blnSupportsAnalogInput
            chkPressure.Checked = .bPltPressure
            DisplayOptionalAi.Visible = blnSupportsAnalogInput
            DisplayOptionalAi.Checked = .DisplayOptionalAi

            sngPressureMax.Visible = blnSupportsAnalogInput
            sngPressureMin.Visible = blnSupportsAnalogInput

            chkDisplayDetailedYaxes.Checked = .bDisplayYAxes
            chkDisplayDetailedXaxis.Checked = .bDisplayXAxis
            DisplayPlotGrid.Checked = .DisplayPlotGrid
            ' The handler is attached first, but assigning Checked does not raise Click, so the
            ' enabled state is set explicitly on the next lines. When "show all" is on, the zoom
            ' height and plots-per-row inputs are disabled.
            AddHandler ShowAllPlotsCheckBox.Click, Sub() _EnableShowPlots(Not ShowAllPlotsCheckBox.Checked)
            ShowAllPlotsCheckBox.Checked = .ShowAllPlots
            _EnableShowPlots(Not ShowAllPlotsCheckBox.Checked)
            ZoomHeightNumericInput.sValue = .ZoomHeight.ToString()
            NumberOfPlotsPerRowNumericInput.sValue = .NumberOfPlotsPerRow.ToString
            PlotOverlayEnabledCheckBox.Checked = .PlotOverlayEnabled
            PlotOverlayNumberOfPlotsNumericInput.sValue = .PlotOverlayNumberOfPlots.ToString()
            PlotOverlayNumberOfPlotsNumericInput.Enabled = .PlotOverlayEnabled
        End With
        ' "F3" gives three decimals, for example 12.5 becomes "12.500".
        sngPosMin.sValue = DetailPosMin.ToString("F3")
        sngPosMax.sValue = DetailPosMax.ToString("F3")
        sngCurrentMin.sValue = DetailCurrentMin.ToString("F3")
        sngCurrentMax.sValue = DetailCurrentMax.ToString("F3")
        sngVelMax.sValue = DetailVelMax.ToString("F3")
        sngFeMin.sValue = DetailFeMin.ToString("F3")
        sngFeMax.sValue = DetailFeMax.ToString("F3")
        sngSpMin.sValue = DetailSpMin.ToString("F3")
        sngSpMax.sValue = DetailSpMax.ToString("F3")

        Dim pcd As PressureUnitsType = CType(My.Settings.PressureUnits, PressureUnitsType)
        ' Stored counts are converted to the configured pressure units for display.
        sngPressureMin.sValue = CountsToPressure(My.Settings.sngPlotAIRealMinRange, -1, pcd).ToString
        sngPressureMax.sValue = CountsToPressure(My.Settings.sngPlotAIRealMaxRange, -1, pcd).ToString
        sngPressureMin.setPressureUnits = GetPressureUnits()
        sngPressureMax.setPressureUnits = GetPressureUnits()

        ' When IsValidRange rejects the stored pair, the inputs show 0 and the unit-converted
        ' 43500 PSI. Settings change only if a keypad edit later commits a value.
        If Not IsValidRange(sngPressureMin.sValue, sngPressureMax.sValue) Then
            sngPressureMin.sValue = "0"
            sngPressureMax.sValue = PSIToeShopUnit(43500.0F).ToString
        End If

        _SetupValidation()
        _DisplayCurrentControls()
    End Sub

    ''' <summary>
    ''' Keeps the overlay count input usable only while overlay is enabled, matching the state set
    ''' at load.
    ''' </summary>
    Private Sub _PlotOverlayEnableHandler(s As Object, e As EventArgs) Handles PlotOverlayEnabledCheckBox.Click
        PlotOverlayNumberOfPlotsNumericInput.Enabled = Me.PlotOverlayEnabledCheckBox.Checked
    End Sub

    Private Sub _EnableShowPlots(enable As Boolean)
        ZoomHeightNumericInput.Enabled = enable
        NumberOfPlotsPerRowNumericInput.Enabled = enable
    End Sub

    ''' <summary>
    ''' Applies the localized captions. The zone group title gets a leading space.
    ''' </summary>
    Private Sub UpdateLanguage()
        Text = I18N_Configure
        gbDataDisplayMode.Text = I18N_DataDisplayMode
        gbSelectZones.Text = " " + I18N_WhichZones
        btClear.Text = I18N_btClearAll
        btSelectAll.Text = I18N_btSelectAll
        chkPosition.Text = I18N_Position
        chkVelocity.Text = I18N_Velocity
        chkFollowingError.Text = I18N_FollowingError
        chkSP.Text = I18N_ScrewPosition
        chkPressure.Text = I18N_Pressure
        chkCurrent.Text = I18N_Current
        chkDisplayDetailedYaxes.Text = I18N_zDisplayY
        chkDisplayDetailedXaxis.Text = I18N_zDisplayX
        DisplayPlotGrid.Text = I18N_DisplayPlotGrid
        DisplayOptionalAi.Text = I18N_DisplayOptionalAi
        gbAxes.Text = I18N_Axes
        lblMinimum.Text = I18N_Minimum
        lblMaximum.Text = I18N_Maximum
        ShowAllPlotsCheckBox.Text = I18N_ShowAllPlots
        ZoomHeightLabel.Text = I18N_ZoomHeight
        NumberOfPlotsPerRowLabel.Text = I18N_NumberOfPlotsPerRow
        PlotOverlayEnabledCheckBox.Text = I18N_PlotOverlayEnabled
        PlotOverlayNumberOfPlotsLabel.Text = I18N_PlotOverlayNumberOfPlots
    End Sub
#End Region

#Region "Interfaces Implementations for IAmSpecial"
    ''' <summary>
    ''' Answers the IAmSpecial query with True, with no conditions.
    ''' </summary>
    Public Function WantFill() As Boolean Implements BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function

#End Region
End Class
