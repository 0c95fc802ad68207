Imports gCursorLib.Structures
Imports RALBETO.Framework.Core.HMI.Menus
Imports RALBETO.Framework.SequenceEngine.SerializableSequence
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.HMI
Imports RALBETO.Framework.Core.HMI.Graph
Imports RALBETO.Framework.Core.UI.Dialogs
Imports RALBETO.Framework.Plotting
Imports RALBETO.Framework.SequenceEngine
Imports RALBETO.Framework.SequenceEngine.SerializableSequence.SequenceStrings
Imports RALBETO.Framework.SequenceEngine.SystemConfig
Imports RALBETO.Framework.SequenceEngine.SystemConfig.Devices
Imports RALBETO.Framework.SequenceEngine.Validation
Imports System.Drawing.Drawing2D
Imports RALBETO.Framework.Core.Events
Imports System.Drawing.Imaging
Imports RALBETO.Framework.Core.Imaging

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(False)> _
Partial Public Class ucSetupRecipesDDEditor
    Inherits System.Windows.Forms.UserControl
    Implements Splat.IEnableLogger

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects such
            ' as the container must not be touched. The container stays Nothing if the designer
            ' added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base control is always released, even if disposing the
            ' component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Fields declared WithEvents can have their events handled through Handles clauses.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents navbarZones As RALBETO.Framework.Core.NavigationBar
    Friend WithEvents tlpDefaultSensitivity As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picSequencePID As System.Windows.Forms.PictureBox
    Friend WithEvents lblDefaultSensitivity As System.Windows.Forms.Label
    Friend WithEvents lblDragInstructions As System.Windows.Forms.Label
    Friend WithEvents lblPinSequenceSteps As System.Windows.Forms.Label
    Friend WithEvents lblTrash As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picTrash As System.Windows.Forms.PictureBox
    Friend WithEvents btDeleteAll As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents RevertButton As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents cwPlot As RALBETO.Framework.Plotting.WaveformGraph
    Friend WithEvents btApply As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents btCopy As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents btnSP As System.Windows.Forms.Button
    ''' <summary>
    ''' These menu fields are Private and not WithEvents, so no Handles clause can bind to them;
    ''' their events must be wired with AddHandler.
    ''' </summary>
    Private MenuPanel As MenuGroupPanel
    Private flpPresets As MenuGroup
    Private picPreset1 As MenuItem
    Private picPreset2 As MenuItem
    Private picPreset3 As MenuItem
    Private picPreset4 As MenuItem
    Private picPreset5 As MenuItem
    Private flpSensitivity As MenuGroup
    Private picSensitivityLow As MenuItem
    Private picSensitivityMedium As MenuItem
    Private picSensitivityHigh As MenuItem
    Private picSensitivityCustom As MenuItem
    Private flpVelocities As MenuGroup
    Private picVelocity_Slow1 As MenuItem
    Private picVelocity_Slow2 As MenuItem
    Private flpMoveTo As MenuGroup
    Private picMoveTo_FullyOpened As MenuItem
    Private picMoveTo As MenuItem
    Private picMoveTo_FullyClosed As MenuItem
    Private picPressureProfile As MenuItem
    Private picFullFlow As MenuItem
    Private flpTimers As MenuGroup
    Private picEvent_Timer As MenuItem
    Private flpTriggers As MenuGroup
    Private picEvent_MC As MenuItem
    Private picEvent_SOI As MenuItem
    Private picEvent_SP As MenuItem
    Private picEvent_SOP As MenuItem
    Private picEvent_Pressure As MenuItem
    Private picEvent_Temperature As MenuItem
    Private picEvent_EOI As MenuItem
    Private picEvent_MO As MenuItem
    Friend WithEvents lblTriggers As System.Windows.Forms.Label
    Friend WithEvents lblDelay As System.Windows.Forms.Label
    Friend WithEvents lblMoveTo As System.Windows.Forms.Label
    Friend WithEvents lblVelocities As System.Windows.Forms.Label
    Friend WithEvents lblSensitivity As System.Windows.Forms.Label
    Friend WithEvents lblPresets As System.Windows.Forms.Label
    Friend WithEvents lblBoost As System.Windows.Forms.Label
    Private flpBoost As MenuGroup
    Private picBoost As MenuItem

    Friend WithEvents Zone_1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents wfpPosBeforeProfile As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents wfpPosProfile As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents wfpPosAfterProfile As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents wfpScrew As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents TimeAxis As RALBETO.Framework.Plotting.XAxis
    Friend WithEvents PositionAxis As RALBETO.Framework.Plotting.YAxis
    Friend WithEvents SpAxis As RALBETO.Framework.Plotting.YAxis
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler may touch controls
    ''' directly.
    ''' </summary>
    Friend WithEvents tmrDelete As System.Windows.Forms.Timer
    Friend WithEvents GCursor1 As gCursorLib.gCursor
    Friend WithEvents Zone_1ViewPort As System.Windows.Forms.Panel
    Private picEvent_DigitalIn As MenuItem

#Region "Declarations"


    Private _processNavbarChange As Boolean
    Private _plotContext As PlotContext
    Private _zone1scroller As RALBETO.Framework.Core.UI.VerticalScroller
    Private _suppressTemplateUpdate As Boolean
    Private _allowEditing As Boolean
    Private _errorManager As SequenceErrorManager
    Private _defaultPID As SensitivityData
    Private _pidEditable As Boolean

    Private _currentDropZone As _DropZone
    Private _insertingFirst As Boolean
    Private _insertingLast As Boolean
    ''' <summary>
    ''' Shared, so the zone index survives from one instance to the next and is the same for all of
    ''' them.
    ''' </summary>
    Private Shared _currentZone As Integer = 0

    Public Shared Property CurrentZone As Integer
        Get
            Return _currentZone
        End Get
        Set(value As Integer)
            _currentZone = value
        End Set
    End Property

    ''' <summary>
    ''' Shared, so all instances of this control read and write the same reference.
    ''' </summary>
    Private Shared Editor As ucSetupRecipesDDEditor = Nothing
    ''' <summary>
    ''' Loaded once per process and shared by every instance, so Dispose above leaves it alone;
    ''' disposing it here would break the other editors.
    ''' </summary>
    Private Shared ReadOnly _hatchedImage As System.Drawing.Image = My.Resources.HatchPattern

#End Region

End Class
