' Holds plot display toggles and axis-scale limits as plain auto-implemented properties, with a
' ToString that renders them as an indented text block of one "Name = value" entry per line. The
' class has no logic beyond that: whatever code owns an instance reads and writes these values,
' and nothing here checks that a minimum stays below its matching maximum.
Imports System.Text

Public Class PlotOptions
    'Adding new options can be troublesome since UserSettings persists to xml between release versions.
    'If UserSettings.xml does not have an entry for every field in the class
    'method UserSettings.check() will default to 0 and the user's setting will be lost

    Public Property DisplayPosition As Boolean
    Public Property DisplayScrewPosition As Boolean
    Public Property DisplayVelocity As Boolean
    Public Property DisplayYAxes As Boolean
    Public Property DisplayXAxes As Boolean
    Public Property DisplayFollowingError As Boolean
    Public Property DisplayPressure As Boolean

    Public Property DisplayShowTraceStatistics As Boolean
    Public Property DisplayShowPlotGrid As Boolean
    ''' <summary>
    ''' Nothing in this class links this flag to the two custom limits below; each is read and
    ''' written on its own.
    ''' </summary>
    Public Property ScalePositionDefault As Boolean
    Public Property ScalePositionCustomMaximum As Double
    Public Property ScalePositionCustomMinimum As Double
    ''' <summary>
    ''' Both report-format values are Integers, so a new instance reports zero images per row and
    ''' zero scale until they are assigned.
    ''' </summary>
    Public Property ScaleReportFormatNumberOfImagesPerRow As Integer
    Public Property ScaleReportFormatImageScale As Integer

    Public Property ScalePressureMaximum As Double

    Public Property ScaleFollowingErrorMaximum As Double
    Public Property ScaleScrewPositionMaximum As Double

    Public Property ScalePressureMinimum As Double

    Public Property ScaleFollowingErrorMinimum As Double
    Public Property ScaleScrewPositionMinimum As Double

    ''' <summary>
    ''' The velocity range is Integer while the other ranges are Double, so velocity limits hold
    ''' whole numbers only.
    ''' </summary>
    Public Property ScaleVelocityMinimum As Integer
    Public Property ScaleVelocityMaximum As Integer
    Public Property ScaleTimeMinimum As Double
    Public Property ScaleTimeMaximum As Double
    ''' <summary>
    ''' AutoScale is stored beside the explicit limits; no code here chooses between them.
    ''' </summary>
    Public Property AutoScale As Boolean
    Public Property DisplayOptionalAi As Boolean
    Public Property DisplayCurrent As Boolean


    ''' <summary>
    ''' Interpolated values use the current culture, so a ScaleTimeMaximum of 2.5 prints as "2.5" or
    ''' "2,5" depending on the decimal separator, and Booleans print as True or False.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim strBuilder As New StringBuilder

        strBuilder.AppendLine("PlotOptions:")
        strBuilder.AppendLine($"  DisplayPosition = {DisplayPosition}")
        strBuilder.AppendLine($"  DisplayScrewPosition = {DisplayScrewPosition}")
        strBuilder.AppendLine($"  DisplayVelocity = {DisplayVelocity}")
        strBuilder.AppendLine($"  DisplayYAxes = {DisplayYAxes}")
        strBuilder.AppendLine($"  DisplayXAxes = {DisplayXAxes}")
        strBuilder.AppendLine($"  DisplayFollowingError = {DisplayFollowingError}")
        strBuilder.AppendLine($"  DisplayPressure = {DisplayPressure}")
        strBuilder.AppendLine($"  DisplayShowTraceStatistics = {DisplayShowTraceStatistics}")
        strBuilder.AppendLine($"  DisplayShowPlotGrid = {DisplayShowPlotGrid}")
        strBuilder.AppendLine($"  ScalePositionDefault = {ScalePositionDefault}")
        strBuilder.AppendLine($"  ScalePositionCustomMaximum = {ScalePositionCustomMaximum}")
        strBuilder.AppendLine($"  ScalePositionCustomMinimum = {ScalePositionCustomMinimum}")
        strBuilder.AppendLine($"  ScaleReportFormatNumberOfImagesPerRow = {ScaleReportFormatNumberOfImagesPerRow}")
        strBuilder.AppendLine($"  ScaleReportFormatImageScale = {ScaleReportFormatImageScale}")
        strBuilder.AppendLine($"  ScalePressureMaximum = {ScalePressureMaximum}")
        strBuilder.AppendLine($"  ScaleFollowingErrorMaximum = {ScaleFollowingErrorMaximum}")
        strBuilder.AppendLine($"  ScaleScrewPositionMaximum = {ScaleScrewPositionMaximum}")
        strBuilder.AppendLine($"  ScalePressureMinimum = {ScalePressureMinimum}")
        strBuilder.AppendLine($"  ScaleFollowingErrorMinimum = {ScaleFollowingErrorMinimum}")
        strBuilder.AppendLine($"  ScaleScrewPositionMinimum = {ScaleScrewPositionMinimum}")
        strBuilder.AppendLine($"  ScaleVelocityMinimum = {ScaleVelocityMinimum}")
        strBuilder.AppendLine($"  ScaleVelocityMaximum = {ScaleVelocityMaximum}")
        strBuilder.AppendLine($"  ScaleTimeMinimum = {ScaleTimeMinimum}")
        strBuilder.AppendLine($"  ScaleTimeMaximum = {ScaleTimeMaximum}")
        strBuilder.AppendLine($"  AutoScale = {AutoScale}")
        strBuilder.AppendLine($"  DisplayOptionalAi = {DisplayOptionalAi}")

        ' Every entry goes through AppendLine, so the returned text ends with a line break after
        ' its last entry.
        Return strBuilder.ToString()
    End Function
End Class
