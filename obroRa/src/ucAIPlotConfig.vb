' Loads the analog-input plot options from My.Settings into this control's checkboxes and numeric
' fields, then writes them back when KillMe is called. The stored min and max range values are in
' counts, so they are converted to pressure in the user's units on load and back to counts on
' save, each time with -1 as the second argument. The _isloaded flag links the two steps, so
' KillMe saves only after Load has reached the point where every field holds a value.
Imports RALBETO.Framework.Core


Public Class ucAIPlotConfig
    Implements UI.BaseWorkspaceForm.IAmSpecial
    Private Sub UpdateLanguage()
        gbScale.Text = I18N_zScale
        ChkOffset.Text = I18N_zoffset
        chkDisplayDetailedXaxis.Text = I18N_zDisplayX
        chkDisplayDetailedYaxes.Text = I18N_Display & " " & I18N_zAnalogInput & " " & I18N_Axes
        chkInj.Text = I18N_Displayinj
        lblAIScale.Text = I18N_zAnalogInput & " " & I18N_zScale
        TimeScaleLabel.Text = I18N_time & " " & I18N_zScale
    End Sub
#Region "Validation"
    Private Sub _SetupValidation()
        sngAiPlottingTimeScaleRange.Tag = "_ss_boost_delay"
        sngPressureMax.Tag = "sngPlotAIRealMaxRange"
        sngPressureMin.Tag = "sngPlotAIRealMinRange"

        ControlsHelpers.GetChildren(Me).SetupNumericLimits()


    End Sub
#End Region
    ''' <summary>
    ''' Becomes True only after all settings are copied into the controls, so KillMe does not save
    ''' defaults if Load threw before then.
    ''' </summary>
    Dim _isloaded As Boolean = False
    Private Sub dlgConfigPlot_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            UpdateLanguage()
            chkDisplayDetailedXaxis.Checked = My.Settings.bPlotAIRealHasX
            chkDisplayDetailedYaxes.Checked = My.Settings.bPlotAIRealHasY
            ChkOffset.Checked = My.Settings.bPlotAIRealHasOffSet
            chkInj.Checked = My.Settings.bPlotAIRealHasInj


            Dim DisplayType As PressureUnitsType = My.Settings.PressureUnits

            ' Set min values.
            sngPressureMin.sValue = CountsToPressure(My.Settings.sngPlotAIRealMinRange, -1, DisplayType).ToString()

            ' Set max values.
            sngPressureMax.sValue = CountsToPressure(My.Settings.sngPlotAIRealMaxRange, -1, DisplayType).ToString()

            ' If the converted pair fails IsValidRange, it is replaced by a range from 0 to the
            ' PSIToeShopUnit result for 43500.
            If IsValidRange(sngPressureMin.sValue, sngPressureMax.sValue) = False Then
                sngPressureMin.sValue = "0"
                sngPressureMax.sValue = PSIToeShopUnit(43500).ToString()
            End If

            sngAiPlottingTimeScaleRange.sValue = My.Settings.AiPlottingTimeScaleRange.ToString()

            ' This is set before the unit and validation setup, so an exception in those later
            ' steps still leaves KillMe able to save.
            _isloaded = True

            sngPressureMax.setPressureUnits = GetPressureUnits()
            sngPressureMax.iUnits = CoreEnum.StdUnitsEnum.Pressure
            sngPressureMin.setPressureUnits = GetPressureUnits()
            sngPressureMin.iUnits = CoreEnum.StdUnitsEnum.Pressure
            _SetupValidation()

        Catch ex As Exception
            UI.MessageBox.WillContinue(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same PressureUnits setting as Load, so values that were not edited convert back to
    ''' the same counts.
    ''' </summary>
    Public Sub KillMe()
        If _isloaded Then

            My.Settings.bPlotAIRealHasX = chkDisplayDetailedXaxis.Checked
            My.Settings.bPlotAIRealHasY = chkDisplayDetailedYaxes.Checked
            My.Settings.bPlotAIRealHasOffSet = ChkOffset.Checked
            My.Settings.bPlotAIRealHasInj = chkInj.Checked

            Dim DisplayType As PressureUnitsType = My.Settings.PressureUnits

            ' Set min values.
            My.Settings.sngPlotAIRealMinRange = PressureToCounts(CSng(sngPressureMin.sValue), -1, DisplayType)

            ' Set max values.
            My.Settings.sngPlotAIRealMaxRange = PressureToCounts(CSng(sngPressureMax.sValue), -1, DisplayType)


            ' Set time scale values.
            My.Settings.AiPlottingTimeScaleRange = CDbl(sngAiPlottingTimeScaleRange.sValue)
            ' Without Save, the new values would last only for the current session.
            My.Settings.Save()
        End If
    End Sub
#Region "Interface"


    Function WantFill() As Boolean Implements UI.BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function
#End Region
End Class
