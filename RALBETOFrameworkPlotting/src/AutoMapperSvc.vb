' Builds one shared AutoMapper instance that converts between the plotting types (WaveformPlot,
' YAxis, LineStyle, Border) and the WinForms chart types (Series, ChartDashStyle, BorderStyle,
' AxisEnabled). CreateMappings must run before Mapper is read. _MapPlotToSeries calls Mapper
' itself for the dash style, so WaveformPlot to Series conversion only works once Mapper is
' assigned. The self-maps for WaveformPlot and YAxis give each copy a fresh GUID name, so clones
' never share the source's name.
Imports AutoMapper
Imports System.Windows.Forms.DataVisualization.Charting

Public Class AutoMapperSvc
    Public Shared Property Mapper As IMapper

    Public Shared Sub CreateMappings()
        Try
            Dim config = _GetConfiguration()
            ' Validation runs before the mapper is built, so a configuration error surfaces here
            ' rather than at the first Map call.
            config.AssertConfigurationIsValid()
            AutoMapperSvc.Mapper = config.CreateMapper
        Catch ex As Exception
            ' Any failure from validation or mapper creation comes out as this one generic
            ' exception.
            Throw New Exception("Error creating plot mappings!")
        End Try
    End Sub

    Private Shared Function _GetConfiguration() As MapperConfiguration
        Return New MapperConfiguration(
            Sub(config As IMapperConfigurationExpression)
                ' AfterMap runs after member copying, so the copied Name is overwritten with a new
                ' GUID.
                config.CreateMap(Of WaveformPlot, WaveformPlot).AfterMap(
                    Sub(src, dest)
                        dest.Name = Guid.NewGuid.ToString
                    End Sub)


                config.CreateMap(Of YAxis, YAxis).AfterMap(
                   Sub(src, dest)
                       dest.Name = Guid.NewGuid.ToString
                   End Sub)

                ' ConvertUsing replaces member matching entirely, so only the properties set in
                ' _MapPlotToSeries reach the Series.
                config.CreateMap(Of WaveformPlot, Series).ConvertUsing(Function(wp) _MapPlotToSeries(wp))

                config.CreateMap(Of ChartDashStyle, LineStyle).ConvertUsing(Function(v) _MapChartToLine(v))
                config.CreateMap(Of LineStyle, ChartDashStyle).ConvertUsing(Function(v) _MapLineToChart(v))

                config.CreateMap(Of BorderStyle, Border).ConvertUsing(Function(v) _MapBorderStyleToBorder(v))
                config.CreateMap(Of Border, BorderStyle).ConvertUsing(Function(v) _MapBorderToBorderStyle(v))

                ' Only True and False are produced; AxisEnabled.Auto never comes from this map.
                config.CreateMap(Of Boolean, AxisEnabled).ConvertUsing(Function(v) _BoolToAxisEnabled(v))
            End Sub)
    End Function

    Private Shared Function _BoolToAxisEnabled(enabled As Boolean) As AxisEnabled
        If Not enabled Then Return AxisEnabled.False
        Return AxisEnabled.True
    End Function

    Private Shared Function _MapBorderStyleToBorder(value As BorderStyle) As Border
        Select Case value
            Case BorderStyle.Fixed3D
                Return Border.Raised
            Case BorderStyle.FixedSingle
                Return Border.Solid
            Case BorderStyle.None
                Return Border.None
        End Select
        Return Border.None
    End Function

    ''' <summary>
    ''' Sunken also maps to Fixed3D, which maps back to Raised, so a Sunken border does not survive
    ''' a round trip.
    ''' </summary>
    Private Shared Function _MapBorderToBorderStyle(value As Border) As BorderStyle
        Select Case value
            Case Border.Raised, Border.Sunken
                Return BorderStyle.Fixed3D
            Case Border.Solid
                Return BorderStyle.FixedSingle
            Case Border.None
                Return BorderStyle.None
        End Select
        Return BorderStyle.None
    End Function

    ''' <summary>
    ''' Always builds a line-chart series named after the plot, so the name must suit Series naming.
    ''' </summary>
    Private Shared Function _MapPlotToSeries(value As WaveformPlot) As Series
        Dim s As New Series With {
        .Name = value.Name,
        .ChartType = SeriesChartType.Line,
        .Color = value.LineColor,
        .BorderWidth = CInt(value.LineWidth),
        .BorderDashStyle = Mapper.Map(Of ChartDashStyle)(value.LineStyle)
        }
        Return s
    End Function

    ''' <summary>
    ''' Conversion loses detail: None, Invisible and Empty all become NotSet, which maps back to
    ''' None, and DottedWidthAdjusted becomes Dot. Values outside these cases fall back to Solid.
    ''' </summary>
    Private Shared Function _MapLineToChart(value As LineStyle) As ChartDashStyle
        Select Case value
            Case LineStyle.Dash
                Return ChartDashStyle.Dash
            Case LineStyle.DashDot
                Return ChartDashStyle.DashDot
            Case LineStyle.DashDotDot
                Return ChartDashStyle.DashDotDot
            Case LineStyle.Dot
                Return ChartDashStyle.Dot
            Case LineStyle.None
                Return ChartDashStyle.NotSet
            Case LineStyle.Invisible, LineStyle.Empty
                Return ChartDashStyle.NotSet
            Case LineStyle.DottedWidthAdjusted
                Return ChartDashStyle.Dot
            Case LineStyle.Solid
                Return ChartDashStyle.Solid
        End Select
        Return ChartDashStyle.Solid
    End Function

    ''' <summary>
    ''' Every named ChartDashStyle is handled, so the Solid fallback is reached only by values
    ''' outside the listed members.
    ''' </summary>
    Private Shared Function _MapChartToLine(value As ChartDashStyle) As LineStyle
        Select Case value
            Case ChartDashStyle.Dash
                Return LineStyle.Dash
            Case ChartDashStyle.DashDot
                Return LineStyle.DashDot
            Case ChartDashStyle.DashDotDot
                Return LineStyle.DashDotDot
            Case ChartDashStyle.Dot
                Return LineStyle.Dot
            Case ChartDashStyle.NotSet
                Return LineStyle.None
            Case ChartDashStyle.Solid
                Return LineStyle.Solid
        End Select
        Return LineStyle.Solid
    End Function
End Class
