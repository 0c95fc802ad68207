' Adds a Clone extension for chart Series that builds a new Series and sets on it the source's
' appearance, label, legend, marker, axis and data-binding properties one by one. Data points are
' not among the properties it sets. The result therefore carries the source's settings but none of
' its plotted values, and callers that need the data must add the points themselves.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.DataVisualization.Charting

Public Module PlotExtensions
    ''' <summary>
    ''' Reads each listed property from plotSeries and sets it on a fresh Series. Called on Nothing,
    ''' it fails at the first property read with a NullReferenceException. Name is copied as well,
    ''' so the clone must be renamed before it is added to a chart that already holds the source,
    ''' because a chart's series collection rejects duplicate names.
    ''' </summary>
    <Extension()>
    Public Function Clone(ByVal plotSeries As Series) As Series
        ' Object initializer assignments run from top to bottom, so where two properties hold the
        ' same setting (ChartType and ChartTypeName, or CustomProperties and
        ' CustomPropertiesExtended), the later one is the value that stays. Both come from the
        ' same source here, so they agree. Legend and ChartArea are copied as names, so the clone
        ' attaches to a legend or area only if the chart it joins has ones with those names.
        Return New Series With { _
                            .AxisLabel = plotSeries.AxisLabel, _
                            .BackGradientStyle = plotSeries.BackGradientStyle, _
                            .BackHatchStyle = plotSeries.BackHatchStyle, _
                            .BackImage = plotSeries.BackImage, _
                            .BackImageAlignment = plotSeries.BackImageAlignment, _
                            .BackImageTransparentColor = plotSeries.BackImageTransparentColor, _
                            .BackImageWrapMode = plotSeries.BackImageWrapMode, _
                            .BackSecondaryColor = plotSeries.BackSecondaryColor, _
                            .BorderColor = plotSeries.BorderColor, _
                            .BorderDashStyle = plotSeries.BorderDashStyle, _
                            .BorderWidth = plotSeries.BorderWidth, _
                            .ChartArea = plotSeries.ChartArea, _
                            .ChartType = plotSeries.ChartType, _
                            .ChartTypeName = plotSeries.ChartTypeName, _
                            .Color = plotSeries.Color, _
                            .CustomProperties = plotSeries.CustomProperties, _
                            .CustomPropertiesExtended = plotSeries.CustomPropertiesExtended, _
                            .EmptyPointStyle = plotSeries.EmptyPointStyle, _
                            .Enabled = plotSeries.Enabled, _
                            .Font = plotSeries.Font, _
                            .IsValueShownAsLabel = plotSeries.IsValueShownAsLabel, _
                            .IsVisibleInLegend = plotSeries.IsVisibleInLegend, _
                            .IsXValueIndexed = plotSeries.IsXValueIndexed, _
                            .Label = plotSeries.Label, _
                            .LabelAngle = plotSeries.LabelAngle, _
                            .LabelBackColor = plotSeries.LabelBackColor, _
                            .LabelBorderColor = plotSeries.LabelBorderColor, _
                            .LabelBorderDashStyle = plotSeries.LabelBorderDashStyle, _
                            .LabelBorderWidth = plotSeries.LabelBorderWidth, _
                            .LabelForeColor = plotSeries.LabelForeColor, _
                            .LabelFormat = plotSeries.LabelFormat, _
                            .LabelToolTip = plotSeries.LabelToolTip, _
                            .Legend = plotSeries.Legend, _
                            .LegendText = plotSeries.LegendText, _
                            .LegendToolTip = plotSeries.LegendToolTip, _
                            .MarkerBorderColor = plotSeries.MarkerBorderColor, _
                            .MarkerBorderWidth = plotSeries.MarkerBorderWidth, _
                            .MarkerColor = plotSeries.MarkerColor, _
                            .MarkerImage = plotSeries.MarkerImage, _
                            .MarkerImageTransparentColor = plotSeries.MarkerImageTransparentColor, _
                            .MarkerSize = plotSeries.MarkerSize, _
                            .MarkerStep = plotSeries.MarkerStep, _
                            .MarkerStyle = plotSeries.MarkerStyle, _
                            .Name = plotSeries.Name, _
                            .Palette = plotSeries.Palette, _
                            .ShadowColor = plotSeries.ShadowColor, _
                            .ShadowOffset = plotSeries.ShadowOffset, _
                            .SmartLabelStyle = plotSeries.SmartLabelStyle, _
                            .Tag = plotSeries.Tag, _
                            .ToolTip = plotSeries.ToolTip, _
                            .XAxisType = plotSeries.XAxisType, _
                            .XValueMember = plotSeries.XValueMember, _
                            .XValueType = plotSeries.XValueType, _
                            .YAxisType = plotSeries.YAxisType, _
                            .YValueMembers = plotSeries.YValueMembers, _
                            .YValueType = plotSeries.YValueType, _
                            .YValuesPerPoint = plotSeries.YValuesPerPoint
                            }
    End Function
End Module
