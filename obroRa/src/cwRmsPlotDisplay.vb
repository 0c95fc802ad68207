Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Plotting
Imports RALBETO.Framework.Core.UI
Imports Splat

''' <summary>
''' designed to interact with ActiveSetup and PMC2REPORT 
''' clients only worry about showing the right content for the INCOMING report data and getting the raw data needed.
''' </summary>
Public Class cwRmsPlotDisplay
    Inherits UserControl
    Implements IEnableLogger
    Private _settingsSvc As ISettingsSvc

    Private _motorIndex As Integer

    Private _monitorTypes As List(Of PM_MonitorType)
    Public ReadOnly Property MotorIndex As Integer
        Get
            Return _motorIndex
        End Get
    End Property
    ''' <summary>
    ''' Scales the axis to four times the largest tolerance over the given monitor types, or 1 when
    ''' there are none. For example, a largest tolerance of 2.5 gives an axis maximum of 10.
    ''' </summary>
    Public Shared Function MaxAxisValue(motorIdx As Integer, monitorTypes As List(Of PM_MonitorType)) As Double
        If Not monitorTypes.Any Then Return 1
        Return monitorTypes.Select(Function(mt As PM_MonitorType) PmShare.MaxTolerance(motorIdx, mt)).Max * 4
    End Function

    ''' <summary>
    ''' Keeps shown values at 96% of the axis maximum, so an axis of 10 gives 9.6.
    ''' </summary>
    Public Shared Function MaxDisplayValue(motorIdx As Integer, monitorTypes As List(Of PM_MonitorType)) As Double
        Return MaxAxisValue(motorIdx, monitorTypes) * 0.96
    End Function

    Public Sub New(motorIdx As Integer, monitorTypes As IEnumerable(Of PM_MonitorType))
        ' ToList copies the sequence, so later changes to the caller's collection don't reach this
        ' control.
        _monitorTypes = monitorTypes.ToList
        ' This call is required by the designer.
        InitializeComponent()
        ' This sets a value on PmShare, not on this control, so each new display overwrites it for
        ' everyone.
        PmShare.NumCyclesInRmsHistory = gActiveSetup.ProcessMonitoring.NumCyclesToDisplay.PendingUserValue
        ' Add any initialization after the InitializeComponent() call.
        If gActiveSetup.ProcessMonitoring.UseHistory.PendingUserValue Then
            _RmsReporting = RmsReporting.AllReportsInQueue
        Else
            _RmsReporting = RmsReporting.LastReportOnly
        End If

        _motorIndex = motorIdx


        Me.DoubleBuffered = True        ' reduce flicker while the Plot data is changing
    End Sub

    Private Sub _UpdateCaption()
        PlotHelper.updateCaption(cwPlot, MotorIndex)

    End Sub
    Public ShowCycleCounts As Boolean = False  ' if true we'll draw the color behind the Cycle Count with one color or another

    Private Sub ccwRmsPlotDisplay_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Stop before the service lookup and the event hookup so the designer never runs them.
        If IsInDesignMode Then Exit Sub
        _settingsSvc = Locator.Current.GetService(Of ISettingsSvc)()

        If cwPlot Is Nothing OrElse cwPlot.IsDisposed Then Exit Sub

        If ShowCycleCounts Then
            cwPlot.CaptionBackColor = Color.LightGray
            cwPlot.CaptionForeColor = Color.Black
            _UpdateCaption()
        End If

        UpdateAxes()
        _LastCyclePlotData()        ' Draw!

        ' This handler stays attached to the PMAC event until KillMe removes it.
        AddHandler PMAC.DataGatheringFinished, AddressOf _DataGatheringFinishedHandler

        ConnectDoublClickHandler(cwPlot)

    End Sub
    Private Sub UpdateAxes()

        ' The x range runs from 0 to one past the target cycle count, so 50 cycles gives 0 to 51.
        ' It is reassigned only when that maximum changes.
        If xCycleAxis.Range.Maximum <> PmShare.PmRmsFile.TargetCycleCount + 1 Then
            xCycleAxis.Range = New Range(0, PmShare.PmRmsFile.TargetCycleCount + 1)
        End If
        Dim threeSigmaMax As Double = MaxAxisValue(MotorIndex, _monitorTypes)
        If yRmsAxis.Range.Minimum <> 1 Or yRmsAxis.Range.Maximum <> threeSigmaMax Then
            yRmsAxis.Range = New Range(0, threeSigmaMax)
        End If
    End Sub

    Private Sub ConnectDoublClickHandler(waveformGraph As WaveformGraph)
        AddHandler waveformGraph.DoubleClick,
                Sub(s As [Object], ev As EventArgs)
                    ' Set before the popup is built, so anything it reads while being created
                    ' already sees this motor.
                    ucSetupRecipesDDEditor.CurrentZone = MotorIndex
                    Dim plot As New ucProductionRunModeSinglePlot With {.ShowCloseButton = True}
                    BaseWorkspaceForm.ShowPopup(plot,
                                                Sub(popup As UserControl, result As DialogResult, context As Object)
                                                End Sub)
                End Sub
    End Sub

    Public _RmsReporting As RmsReporting = RmsReporting.LastReportOnly
    Private Sub _LastCyclePlotData()
        Try
            ' reset the plots

            If ShowCycleCounts Then _UpdateCaption()
            ' Old points are cleared first so the new history is not drawn over them.
            cwPlot.ClearData()
            PmShare.PlotOutOfToleranceHistory(cwPlot, MotorIndex, Me._RmsReporting, True)

        Catch ex As Exception
            DebugItNow(ex)
        End Try
    End Sub

    ''' <summary>
    ''' should be only called by the owner of the motor doing the new RMS readings from PMC2REPORT
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _DataGatheringFinishedHandler()
        ' The event can fire off the UI thread. BeginInvoke queues a re-entry on the UI thread
        ' without blocking the caller, and that call takes the Else branch.
        If Me.InvokeRequired Then
            BeginInvoke(New VoidFunc(
                        Sub()
                            _DataGatheringFinishedHandler()
                        End Sub))
        Else


            Try

                _LastCyclePlotData()

            Catch ex As Exception
                DebugItNow(ex)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Dispose does not remove the PMAC handler, so owners must call this to stop later passes from
    ''' reaching a disposed plot.
    ''' </summary>
    Public Sub KillMe()     ' FORCE CHILDREN TO DISCONNECT EVENT MONITORING

        RemoveHandler PMAC.DataGatheringFinished, AddressOf _DataGatheringFinishedHandler
        cwPlot.Dispose()
        MyBase.Dispose()
    End Sub

End Class
