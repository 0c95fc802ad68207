' Shows an embedded plot options control as a form and localizes it. The constructor fills the
' control's captions from LanguageI18N. On load, the form relays the control's CloseDialog as its
' own event and then closes. It also wires the control's language button to a language dialog,
' which stores the choice in settings. DisplayLanguageOption passes straight through to the
' control.
Imports RALBETO.Framework.Core

''' <summary>
''' PlotOptionsForm form
''' </summary>
Public Class PlotOptionsForm

    Public Sub New(ByVal traces As IEnumerable(Of PlottingTrace), captures As IEnumerable(Of PlottingCapture))
        InitializeComponent()
        ' In design mode the constructor returns right after InitializeComponent and keeps the
        ' designer captions; _UpdateI18N needs RecallTracesPlotOptions1, which InitializeComponent
        ' creates, so this order must hold.
        If UI.Helper.DesignMode Then Return
        _UpdateI18N()
        ' Null traces end the constructor early, but by then the captions are already set.
        If traces Is Nothing Then Return
        Dim traceCount As Integer = traces.Count()
    End Sub
    Private Sub PlotOptionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If UI.Helper.DesignMode Then Return
        ' This form's CloseDialog is raised before Close, so listeners get the result while the
        ' form is still open.
        AddHandler Me.RecallTracesPlotOptions1.CloseDialog, Sub(result As DialogResult)
                                                                 RaiseEvent CloseDialog(result)
                                                                 Close()
                                                             End Sub
        ' The language button opens the language choice; Done keeps the language in the settings.
        AddHandler Me.RecallTracesPlotOptions1.Controls.Find("LanguageButton", True).First().Click,
            Sub()
                ' The language dialog opens over this form at the same location and size, modal
                ' and owned by Me; Using disposes it once ShowDialog returns.
                Using languageForm As New LanguageOptionsForm With {.Location = Location, .Size = Size}
                    languageForm.ShowDialog(Me)
                End Using
                ' Runs whatever the dialog returned: the active language is written as its integer
                ' value under the "Language" key of the ISettingsSvc that Splat's locator
                ' resolves.
                CType(Splat.Locator.Current.GetService(GetType(ISettingsSvc)), ISettingsSvc)("Language") = CInt(Language.ActiveLanguage)
            End Sub
    End Sub
    ''' <summary>
    ''' No state is kept in the form; reads and writes go to the embedded control.
    ''' </summary>
    Public Property DisplayLanguageOption As Boolean
        Get
            Return Me.RecallTracesPlotOptions1.DisplayLanguageOption
        End Get
        Set(value As Boolean)
            Me.RecallTracesPlotOptions1.DisplayLanguageOption = value
        End Set
    End Property
    ''' <summary>
    ''' Copies the LanguageI18N strings into the control's I18N caption slots; some strings fill two
    ''' slots, for example I18N_Position feeds both the display text and the scale position label.
    ''' </summary>
    Private Sub _UpdateI18N()
        RecallTracesPlotOptions1.I18N.DisplayGroupText = LanguageI18N.I18N_Display
        RecallTracesPlotOptions1.I18N.DisplayPositionText = LanguageI18N.I18N_Position
        RecallTracesPlotOptions1.I18N.DisplayScrewPositionText = LanguageI18N.I18N_ScrewPosition
        RecallTracesPlotOptions1.I18N.DisplayVelocityText = LanguageI18N.I18N_Velocity
        RecallTracesPlotOptions1.I18N.DisplayYAxesText = LanguageI18N.I18N_DisplayYAxes
        RecallTracesPlotOptions1.I18N.DisplayXAxesText = LanguageI18N.I18N_DisplayXAxes
        RecallTracesPlotOptions1.I18N.DisplayFollowingErrorText = LanguageI18N.I18N_FollowingError
        RecallTracesPlotOptions1.I18N.DisplayPressureText = LanguageI18N.I18N_Pressure
        RecallTracesPlotOptions1.I18N.DisplayShowTraceStatsText = LanguageI18N.I18N_ShowTraceStatistics
        RecallTracesPlotOptions1.I18N.DisplayShowPlotGridText = LanguageI18N.I18N_ShowPlotGrid
        RecallTracesPlotOptions1.I18N.ScaleGroupText = LanguageI18N.I18N_Scale
        RecallTracesPlotOptions1.I18N.PositionLabelText = LanguageI18N.I18N_Position
        RecallTracesPlotOptions1.I18N.MaximumLabelText = LanguageI18N.I18N_Maximum
        RecallTracesPlotOptions1.I18N.MinimumLabelText = LanguageI18N.I18N_Minimum
        RecallTracesPlotOptions1.I18N.ScalePositionCustomText = LanguageI18N.I18N_Custom
        RecallTracesPlotOptions1.I18N.ScalePositionDefaultText = LanguageI18N.I18N_Default
        RecallTracesPlotOptions1.I18N.ReportFormatText = LanguageI18N.I18N_ReportFormat
        RecallTracesPlotOptions1.I18N.NumberOfImagesPerRowText = LanguageI18N.I18N_NumberOfImagesPerRow
        RecallTracesPlotOptions1.I18N.ImageScaleLabelText = LanguageI18N.I18N_ImageScale
        RecallTracesPlotOptions1.I18N.PressureLabelText = LanguageI18N.I18N_Pressure
        RecallTracesPlotOptions1.I18N.FollowingErrorLabelText = LanguageI18N.I18N_FollowingError
        RecallTracesPlotOptions1.I18N.ScrewPositionLabelText = LanguageI18N.I18N_ScrewPosition
        RecallTracesPlotOptions1.I18N.VelocityLabelText = LanguageI18N.I18N_Velocity
        RecallTracesPlotOptions1.I18N.CancelButtonText = LanguageI18N.I18N_Cancel
        RecallTracesPlotOptions1.I18N.DoneButtonText = LanguageI18N.I18N_btDone
        RecallTracesPlotOptions1.I18N.TimeLabelText = LanguageI18N.I18N_time
        RecallTracesPlotOptions1.I18N.AutoScaleText = LanguageI18N.I18N_AutoScale
        RecallTracesPlotOptions1.I18N.LanguageText = LanguageI18N.I18N_Language
        RecallTracesPlotOptions1.I18N.DisplayOptionalAiText = LanguageI18N.I18N_DisplayOptionalAi
        RecallTracesPlotOptions1.I18N.DisplayCurrentText = LanguageI18N.I18N_Current
    End Sub

    ''' <summary>
    ''' Raised by the Load handler when the embedded control closes, just before this form calls
    ''' Close.
    ''' </summary>
    Public Event CloseDialog(result As DialogResult)


End Class
