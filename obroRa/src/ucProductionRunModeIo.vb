' Shows a live table of machine signals, one row per signal, refreshed each time the controller
' poll completes. On load, the rows laid out in the designer are captured as templates keyed by
' their first-column label and then removed. Each signal is then given a cloned row, in the order
' the signals are created, and rows for optional features appear only when their setting is
' enabled. Each row object stores itself in its label's Tag; the poll handler copies the two screw
' positions into this control, then walks the table asking each tagged row to refresh. The header
' table's column widths are kept equal to the content table's so headers stay above their columns.
Imports RALBETO.Framework.Plotting

Partial Public Class ucProductionRunModeIo

#Region "ScrewPositions Property"
    ''' <summary>
    ''' Two slots, indices 0 and 1, one per screw. They are refreshed from the controller on each
    ''' poll before any row reads them, so screw rows always show the current poll's values.
    ''' </summary>
    Private _screwPositions(1) As Single
    ''' <summary>
    ''' Gets the screw position at the specified index.
    ''' </summary>
    ''' <param name="index">The required screw's index</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ScrewPositions(ByVal index As Integer) As Single
        Get
            ' An index other than 0 or 1 raises IndexOutOfRangeException.
            Return _screwPositions(index)
        End Get
        Private Set(ByVal value As Single)
            _screwPositions(index) = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Builds every signal row; the poll handler finds rows only through the label Tags set here.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        ' Skipping in design mode leaves the designer's template rows intact for editing.
        If DesignMode Then Exit Sub

        ' Places the content table 10 pixels below the border line and lines the header up with
        ' its left edge.
        Me.tlpContent.Location = New Point(tlpContent.Location.X, lineBorder.Location.Y + 10)
        Me.tlpHeader.Location = New Point(tlpContent.Location.X, tlpHeader.Location.Y)

        '-----------------------
        'Remove all signal rows
        '-----------------------

        'Since the controls are added to this table in the designer, we
        'have to take a 'template' type of approach to the rows and controls.


        Dim template As New ContentTemplate(tlpContent)
        ' Keeps references to the designer controls after they leave the table, so the loop at the
        ' end can dispose them.
        Dim designControls(tlpContent.Controls.Count - 1) As Control
        tlpContent.Controls.CopyTo(designControls, 0)
        tlpContent.Controls.Clear()
        tlpContent.RowStyles.Clear()
        ' With rows and styles cleared, AllocateRow starts again at row 0.
        tlpContent.RowCount = 0

        '------------------
        'Add signal rows
        '------------------

        'The order that signals appear on the grid is determined
        'by the order that they occur in the code below.

#Region "Add the columns"

        'eStop
        Dim r As Object = New BitSignal(template, Globals.Controller.eStopOK, LanguageI18N.I18N_ImmEstopPressed, Color.Green, Color.Red, True)
        'Gates Closed
        r = New BitSignal(template, Globals.Controller.SafetyGatesOK, LanguageI18N.I18N_ImmGatesClosed, Color.Red, Color.Green)
        'mold_closed
        If Globals.Controller.mold_clamp_enabled.UserValue Then
            ' Rows are created only when their feature is enabled, and a skipped signal leaves no
            ' gap: the next signal simply takes the next row.
            r = New BitSignal(template, Globals.Controller.mold_closed, LanguageI18N.I18N_OpenEvent_MC, Color.Black, Color.Yellow)
        End If
        'SOI 1
        r = New BitSignal(template, Globals.Controller.start_inj1, LanguageI18N.I18N_OpenEvent_SOI1, Color.Black, Color.Yellow)
        'SOI 2
        If Globals.Controller.inj_2_enabled.UserValue Then
            r = New BitSignal(template, Globals.Controller.start_inj2, LanguageI18N.I18N_OpenEvent_SOI2, Color.Black, Color.Yellow)
        End If
        'SOI 3
        If Globals.Imm._AdditionalIMMSignalType.UserValue <> 0 Then
            ' The label of this row comes from the additional-signal type setting rather than
            ' fixed text.
            r = New SOI3Signal(template, Globals.Controller.sop, Color.Black, Color.Yellow)
        End If
        'Screw Position
        If Globals.Imm._ScrewData(0).AnalogInputInstalled.UserValue Then
            ' Screw indices 0 and 1 match the slots in _screwPositions that the row reads on each
            ' poll.
            r = New ScrewPositionSignal(template, 0, LanguageI18N.I18N_ScrewPosition1)
        End If
        If Globals.Imm._ScrewData(1).AnalogInputInstalled.UserValue Then
            r = New ScrewPositionSignal(template, 1, LanguageI18N.I18N_ScrewPosition2)
        End If
        'mold temperature at setpoints
        If Globals.Controller.temp_sp_enabled.UserValue Then
            r = New BitSignal(template, Globals.Controller.temperature, LanguageI18N.I18N_MoldTempAtsetpoint, Color.Red, Color.Green, True)
        End If
        'ready
        r = New AlarmSignal(template, HardwareAlarm.AlarmType.SystemNotReady, LanguageI18N.I18N_eGateControllerReady, Color.Red, Color.Green, True)
        'error
        r = New AlarmSignal(template, HardwareAlarm.AlarmType.SystemOutputError, LanguageI18N.I18N_eGateControllerError, Color.Green, Color.Red)

#End Region

        ' Disposed only after the last row is cloned, because Clone reads properties from these
        ' originals.
        For Each c As Control In designControls
            c.Dispose()
        Next

        lblHdrSignalName.Text = LanguageI18N.I18N_SignalName
        lblHdrValue.Text = LanguageI18N.I18N_Value

    End Sub

    ''' <summary>
    ''' Subscribes to the controller poll only while the control has a parent and unsubscribes when
    ''' it is removed, so a detached control stops receiving updates.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)

        MyBase.OnParentChanged(e)

        If Me.Parent Is Nothing Then
            RemoveHandler PMAC.PollCompleted, AddressOf OnPollCompleted
        Else
            AddHandler PMAC.PollCompleted, AddressOf OnPollCompleted
        End If

    End Sub

    ''' <summary>
    ''' Mirrors each content column's actual pixel width into the header as an absolute width, so
    ''' headers stay aligned whenever the content lays out again. An empty width array means nothing
    ''' has been laid out yet, so nothing is copied.
    ''' </summary>
    Private Sub tlpContent_Layout(ByVal sender As Object, ByVal e As EventArgs) Handles tlpContent.Layout
        Dim widths As Integer() = tlpContent.GetColumnWidths()

        If widths.Length = 0 Then Exit Sub

        For i As Integer = 0 To tlpContent.ColumnCount - 1
            Me.tlpHeader.ColumnStyles(i) = New ColumnStyle(SizeType.Absolute, CSng(widths(i)))
        Next

        Me.tlpHeader.PerformLayout()

    End Sub

    ''' <summary>
    ''' Runs on whatever thread raises PollCompleted. BeginInvoke re-enters on the UI thread without
    ''' blocking the poll thread, and the re-entered call sees InvokeRequired as False.
    ''' </summary>
    Private Sub OnPollCompleted(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New EventHandler(Sub() OnPollCompleted(sender, e)))
                Exit Sub
            End If

            ' Copies exactly two values before any row updates, because screw rows read positions
            ' through ScrewPositions rather than from the controller.
            Array.Copy(_pmac.ScrewPositions, _screwPositions, 2)

            ' Only column 0 is checked because each signal tags its label there.
            For row As Integer = 0 To tlpContent.RowCount - 1
                Dim ctrl As Control = tlpContent.GetControlFromPosition(0, row)
                ' Only labels tagged by a signal object are updated. The tag also keeps each
                ' signal object reachable after OnLoad returns. The handler is attached before OnLoad
                ' rebuilds the rows, so a poll can find a row that has no label yet (seen under Mono).
                If ctrl?.Tag IsNot Nothing Then
                    DirectCast(ctrl.Tag, IUpdate).Update()
                End If

            Next

        Catch ex As Exception
            ' Errors are always logged; the message box is shown only on the UI thread.
            DebugItNow(ex)
            If Me.InvokeRequired = False Then
                RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)
            End If
        End Try
    End Sub

#Region "Content Template & Rows"

#Region "Nested Types"

    ''' <summary>
    ''' Refresh contract that the poll handler calls through each row label's Tag.
    ''' </summary>
    Private Interface IUpdate
        Sub Update()
    End Interface

    ''' <summary>
    ''' Round status lamp drawn as a filled ellipse over the client area, in OnColor when State is
    ''' True and OffColor otherwise.
    ''' </summary>
    Private Class OvalShape
        Inherits PictureBox

        ''' <summary>
        ''' Created lazily on first paint in each state and reused afterwards, then released in
        ''' Dispose.
        ''' </summary>
        Private _onBrush As Brush = Nothing
        Private _offBrush As Brush = Nothing

        ''' <summary>
        ''' Hidden from designer serialization, so ContentTemplate's reflection copy skips these
        ''' colours; each signal row sets them itself after cloning.
        ''' </summary>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public OffColor As Color = Color.Red
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public OnColor As Color = Color.Green

        ''' <summary>
        ''' Also hidden and not browsable, so a cloned lamp starts False instead of copying the
        ''' template's state.
        ''' </summary>
        Private _state As Boolean = False
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.ComponentModel.Browsable(False)> _
        Public Property State() As Boolean
            Get
                Return _state
            End Get
            Set(ByVal value As Boolean)
                ' Repaints only on a real change, so repeated writes of the same state cost no
                ' redraw.
                If _state <> value Then
                    _state = value
                    Me.Invalidate()
                End If
            End Set
        End Property

        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Color() As Color
            Get
                ' Read by the plot update so the graph fill matches the lamp.
                If Me.State Then
                    Return OnColor
                Else
                    Return OffColor
                End If
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(pe)

            Dim br As Brush
            ' Each brush keeps the colour in effect on the first paint in its state.
            If _state = True Then
                If _onBrush Is Nothing Then _onBrush = New SolidBrush(OnColor)
                br = _onBrush
            Else
                If _offBrush Is Nothing Then _offBrush = New SolidBrush(OffColor)
                br = _offBrush
            End If

            pe.Graphics.FillEllipse(br, Me.ClientRectangle)

        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If _onBrush IsNot Nothing Then _onBrush.Dispose()
                If _offBrush IsNot Nothing Then _offBrush.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' Panel subtype with no added members; Clone recreates it through its parameterless
    ''' constructor like any other non-graph control.
    ''' </summary>
    Private Class LineShape
        Inherits Panel
    End Class

    ''' <summary>
    ''' Holds the designer rows as originals, hands out fresh copies of a whole row on request, and
    ''' appends rows to the target table.
    ''' </summary>
    Private Class ContentTemplate

        Public ReadOnly Table As TableLayoutPanel
        Public ReadOnly RowHeight As Integer

        ''' <summary>
        ''' Maps column-0 label text to that row's cells, one entry per column, with Nothing for
        ''' empty cells so column indices keep their positions.
        ''' </summary>
        Private _templates As New Dictionary(Of String, Control())

        Public Sub New(ByVal table As TableLayoutPanel)
            Me.Table = table

            ' Every allocated row uses the first designer row's height.
            RowHeight = CInt(table.RowStyles(0).Height)

            'extract the template rows for future copies

            For row As Integer = 0 To table.RowCount - 1
                ' Each designer row needs a Label in column 0; its text becomes the key, and a
                ' duplicate text makes Dictionary.Add throw.
                Dim key As String = DirectCast(table.GetControlFromPosition(0, row), Label).Text
                Dim cells As New List(Of Control)
                For col As Integer = 0 To table.ColumnCount - 1
                    cells.Add(table.GetControlFromPosition(col, row))
                Next
                _templates.Add(key, cells.ToArray)
            Next

        End Sub

        ''' <summary>
        ''' Each read returns new clones, so two signals asking for the same key get independent
        ''' controls. An unknown key throws KeyNotFoundException.
        ''' </summary>
        Default Public ReadOnly Property Controls(ByVal key As String) As Control()
            Get
                Dim cells As New List(Of Control)
                For Each ctrl In _templates(key)
                    If ctrl Is Nothing Then
                        cells.Add(Nothing)
                        Continue For
                    End If

                    cells.Add(Clone(ctrl))

                Next
                Return cells.ToArray
            End Get
        End Property

        ''' <summary>
        ''' Appends an absolute-height row, resizes the table to fit, and returns the new row's
        ''' index. Example: with RowHeight 30 and two rows present, it returns 2 and sets Height to
        ''' 90.
        ''' </summary>
        Public Function AllocateRow() As Integer

            Table.RowStyles.Add(New RowStyle(SizeType.Absolute, RowHeight))
            Table.RowCount += 1
            Table.Height = Table.RowCount * RowHeight

            Return Table.RowCount - 1

        End Function

        ''' <summary>
        ''' Graphs are rebuilt by their own routine. Any other type is created through its
        ''' parameterless constructor and filled by reflection.
        ''' </summary>
        Private Function Clone(ByVal src As Control) As Control

            Dim ctrlType As Type = src.GetType()
            Dim result As Control = Nothing

            If ctrlType Is GetType(WaveformGraph) Then
                result = DuplicatePlot(DirectCast(src, WaveformGraph))
            Else
                result = DirectCast(Activator.CreateInstance(ctrlType), Control)
                DeepCopy(src, result)
            End If

            Return result

        End Function

        ''' <summary>
        ''' Builds a graph with one plot and one axis pair, copying the listed appearance settings
        ''' from the source's first plot and axes. Ranges are not copied: X is fixed at 0 to 50 and
        ''' Y at 0 to 1, matching the 0 or 1 samples that boolean rows append.
        ''' </summary>
        Private Function DuplicatePlot(ByVal src As WaveformGraph) As WaveformGraph

            Dim result As New WaveformGraph()
            Dim plot As New WaveformPlot()
            Dim xaxis As New XAxis()
            Dim yaxis As New YAxis()

            ' BeginInit and EndInit bracket all settings so they are applied together; EndInit
            ' runs in reverse order, innermost objects first.
            result.BeginInit()
            plot.BeginInit()
            xaxis.BeginInit()
            yaxis.BeginInit()

            With src
                result.Anchor = .Anchor
                result.Border = .Border
                result.Caption = .Caption
                result.CaptionBackColor = .CaptionBackColor
                result.CaptionFont = .CaptionFont
                result.CaptionForeColor = .CaptionForeColor
                result.CaptionVisible = .CaptionVisible
                result.Margin = .Margin
                result.PlotAreaBorder = .PlotAreaBorder
                result.PlotAreaColor = .PlotAreaColor
                result.Size = .Size
            End With

            result.Plots.Add(plot)
            result.XAxes.Add(xaxis)
            result.YAxes.Add(yaxis)

            With src.Plots(0)
                plot.FillMode = .FillMode
                plot.FillToBaseColor = .FillToBaseColor
                plot.LineColor = .LineColor
                plot.LineStyle = .LineStyle
                plot.LineWidth = .LineWidth
                plot.Visible = .Visible
            End With

            ' Binds the plot to the new axes, not to the source graph's axes.
            plot.XAxis = xaxis
            plot.YAxis = yaxis

            With src.XAxes(0)
                xaxis.AutoSpacing = .AutoSpacing
                xaxis.Caption = .Caption
                xaxis.CaptionFont = .CaptionFont
                xaxis.CaptionVisible = .CaptionVisible
                xaxis.MajorDivisions.LabelFont = .MajorDivisions.LabelFont
                xaxis.Mode = .Mode
                xaxis.Visible = .Visible
                xaxis.Range = New Range(0, 50)
            End With

            With src.YAxes(0)
                yaxis.Caption = .Caption
                yaxis.CaptionBackColor = .CaptionBackColor
                yaxis.CaptionFont = .CaptionFont
                yaxis.CaptionForeColor = .CaptionForeColor
                yaxis.MajorDivisions.LabelFont = .MajorDivisions.LabelFont
                yaxis.Mode = .Mode
                yaxis.Visible = .Visible
                yaxis.Range = New Range(0, 1)
            End With

            yaxis.EndInit()
            xaxis.EndInit()
            plot.EndInit()
            result.EndInit()

            Return result

        End Function

        ''' <summary>
        ''' Copies public instance fields, then public instance properties. Collections are filled
        ''' item by item into dest's existing collection. Other reference types get a new instance
        ''' copied recursively. Value types, strings, cursors and fonts are assigned directly.
        ''' </summary>
        Private Sub DeepCopy(ByVal src As Object, ByVal dest As Object)

            Dim t As Type = src.GetType()
            Dim v As Object
            Dim fields() As Reflection.FieldInfo = t.GetFields(System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance)

            For Each f As Reflection.FieldInfo In fields

                v = f.GetValue(src)

                If ShouldNotCopy(f, v) Then Continue For

                ' Collections are handled before the read-only check, so even a read-only
                ' collection member gets items appended to dest's instance, which must implement
                ' IList.
                If IsEnumerable(f.FieldType) Then
                    CopyArray(DirectCast(v, System.Collections.IEnumerable), DirectCast(f.GetValue(dest), System.Collections.IEnumerable))
                ElseIf f.IsInitOnly Then
                    Continue For 'readonly field
                ElseIf IsObject(f.FieldType) Then
                    If v Is Nothing Then
                        f.SetValue(dest, Nothing)
                    Else
                        ' Requires a public parameterless constructor on the field's type.
                        Dim child As Object = Activator.CreateInstance(f.FieldType)
                        DeepCopy(v, child)
                        f.SetValue(dest, child)
                    End If
                Else
                    f.SetValue(dest, v)
                End If

            Next

            Dim props() As Reflection.PropertyInfo = t.GetProperties(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public)

            For Each p As Reflection.PropertyInfo In props

                v = p.GetValue(src)

                If ShouldNotCopy(p, v) Then Continue For

                ' Same order as for fields: collection properties are filled even when they cannot
                ' be set.
                If IsEnumerable(p.PropertyType) Then
                    CopyArray(DirectCast(v, System.Collections.IEnumerable), DirectCast(p.GetValue(dest), System.Collections.IEnumerable))
                ElseIf p.CanWrite = False OrElse p.CanRead = False Then
                    Continue For
                ElseIf IsObject(p.PropertyType) Then
                    If v Is Nothing Then
                        p.SetValue(dest, Nothing)
                    Else
                        Dim child As Object = Activator.CreateInstance(p.PropertyType)
                        DeepCopy(v, child)
                        p.SetValue(dest, child)
                    End If
                Else
                    p.SetValue(dest, v)
                End If
            Next


        End Sub

        ''' <summary>
        ''' String implements IEnumerable but is treated as a single value.
        ''' </summary>
        Private Function IsEnumerable(ByVal memberType As Type) As Boolean

            If memberType Is GetType(String) Then Return False
            Return GetType(System.Collections.IEnumerable).IsAssignableFrom(memberType)

        End Function

        ''' <summary>
        ''' Appends to destArray rather than replacing its contents, so any items already there
        ''' remain. Object items are cloned recursively; others are added as they are.
        ''' </summary>
        Private Sub CopyArray(ByVal srcArray As System.Collections.IEnumerable, ByVal destArray As System.Collections.IEnumerable)

            For Each item In srcArray
                Dim clone As Object
                If IsObject(item.GetType()) Then
                    clone = Activator.CreateInstance(item.GetType())
                    DeepCopy(item, clone)
                Else
                    clone = item
                End If

                DirectCast(destArray, IList).Add(clone)

            Next

        End Sub

        ''' <summary>
        ''' Returns True for members marked not browsable, members hidden from designer
        ''' serialization, and members whose current value matches their DefaultValue; the fresh
        ''' instance then keeps its own value.
        ''' </summary>
        Private Function ShouldNotCopy(ByVal mi As System.Reflection.MemberInfo, ByVal obj As Object) As Boolean

            Dim attBrowsable As System.Attribute
            attBrowsable = Attribute.GetCustomAttribute(mi, GetType(System.ComponentModel.BrowsableAttribute))
            If attBrowsable Is Nothing = False Then
                If DirectCast(attBrowsable, System.ComponentModel.BrowsableAttribute).Browsable = False Then Return True
            End If

            Dim attSerializationVisibility As System.Attribute
            attSerializationVisibility = Attribute.GetCustomAttribute(mi, GetType(System.ComponentModel.DesignerSerializationVisibilityAttribute))
            If attSerializationVisibility Is Nothing = False Then
                If DirectCast(attSerializationVisibility, System.ComponentModel.DesignerSerializationVisibilityAttribute).Visibility = ComponentModel.DesignerSerializationVisibility.Hidden Then Return True
            End If

            Dim attDefaultValue As System.Attribute
            attDefaultValue = Attribute.GetCustomAttribute(mi, GetType(System.ComponentModel.DefaultValueAttribute))
            If attDefaultValue Is Nothing = False Then
                Dim av As System.ComponentModel.DefaultValueAttribute = DirectCast(attDefaultValue, System.ComponentModel.DefaultValueAttribute)
                If av.Match(obj) Then Return True
                If av.Equals(obj) Then Return True
                If obj Is av.Value Then Return True
            End If

            Return False

        End Function

        ''' <summary>
        ''' Decides which reference types are cloned recursively; value types, strings, Cursor and
        ''' Font are assigned directly instead.
        ''' </summary>
        Private Function IsObject(ByVal memberType As Type) As Boolean

            If memberType.IsValueType Then Return False
            If memberType Is GetType(String) Then Return False
            If memberType Is GetType(Cursor) Then Return False
            If memberType Is GetType(Font) Then Return False

            Return True

        End Function

    End Class

    ''' <summary>
    ''' Base for on/off rows: label, lamp, Yes/No text and a scrolling graph, all taken from the
    ''' "boolean" template row. Subclasses supply IsOn and must call UpdateControls themselves once
    ''' their own fields are set.
    ''' </summary>
    Private MustInherit Class BooleanSignal
        Implements IUpdate

        Private ReadOnly _inverted As Boolean
        Private ReadOnly _controls As Control()
        ''' <summary>
        ''' The raw IsOn value, before inversion, from the last full update; starts False.
        ''' </summary>
        Private _lastValue As Boolean

        Protected MustOverride ReadOnly Property IsOn() As Boolean

        Public Sub New(ByVal template As ContentTemplate, ByVal label As String, ByVal offColor As Color, ByVal onColor As Color, Optional ByVal inverted As Boolean = False)

            _inverted = inverted

            With template
                Dim row As Integer = .AllocateRow()
                ' Cells are used by index: 0 label, 2 lamp, 4 Yes/No label, 6 graph, so the
                ' template row must hold those types in those columns.
                _controls = .Controls("boolean")

                For i As Integer = 0 To _controls.Length - 1
                    If _controls(i) IsNot Nothing Then
                        .Table.Controls.Add(_controls(i), i, row)
                        _controls(i).BackColor = .Table.BackColor
                    End If
                Next

                _controls(0).Text = label
                _controls(0).Tag = Me

                With DirectCast(_controls(2), OvalShape)
                    .OffColor = offColor
                    .OnColor = onColor
                End With
            End With

        End Sub

#Region "IUpdate Interface"
        ''' <summary>
        ''' A changed value redraws the lamp and text, which also appends a sample; an unchanged
        ''' value only appends a sample. Either way the graph advances once per poll.
        ''' </summary>
        Public Sub Update() Implements IUpdate.Update
            If IsOn <> _lastValue Then
                UpdateControls()
            Else
                UpdatePlot()
            End If
        End Sub
#End Region

        Protected Sub UpdateControls()

            Dim isOn As Boolean = Me.IsOn

            ' Inversion affects only what is shown; Update compares raw values.
            If _inverted Then isOn = Not isOn

            DirectCast(_controls(2), OvalShape).State = isOn

            With DirectCast(_controls(4), Label)
                If isOn Then
                    .Text = LanguageI18N.I18N_Yes
                Else
                    .Text = LanguageI18N.I18N_No
                End If
            End With

            UpdatePlot()

            ' Stores the raw value, which is what Update compares against.
            _lastValue = Me.IsOn

        End Sub

        ''' <summary>
        ''' Appends 1 when the lamp is on and 0 when off, and sets the base line to the opposite
        ''' value, so the fill spans 0 to 1 in both cases. Example: on gives sample 1 with base 0;
        ''' off gives sample 0 with base 1. The fill always uses the lamp's current colour.
        ''' </summary>
        Private Sub UpdatePlot()
            Dim on_control = DirectCast(_controls(2), OvalShape)
            Dim hasSignal = on_control.State
            Dim plt = DirectCast(_controls(6), WaveformGraph)
            Dim state = If(hasSignal, 1, 0)
            DirectCast(plt.Plots(0), XYPlot).BaseYValue = 1 - state
            plt.Plots(0).FillToBaseColor = on_control.Color
            plt.PlotYAppend(state)
        End Sub

    End Class

    ''' <summary>
    ''' Row driven by a controller bitmask bit.
    ''' </summary>
    Private Class BitSignal
        Inherits BooleanSignal

        Private ReadOnly _bit As Bitmask.BitmaskBit

        Protected Overrides ReadOnly Property IsOn() As Boolean
            Get
                Return _bit.UserValue
            End Get
        End Property

        Public Sub New(ByVal template As ContentTemplate, ByVal bit As Bitmask.BitmaskBit, ByVal label As String, ByVal offColor As Color, ByVal onColor As Color, Optional ByVal inverted As Boolean = False)

            MyBase.New(template, label, offColor, onColor, inverted)

            _bit = bit
            ' Must follow the assignment of _bit, because IsOn reads it and the base constructor
            ' does not update the controls.
            UpdateControls()

        End Sub

    End Class

    ''' <summary>
    ''' Row that is on while the given hardware alarm is active.
    ''' </summary>
    Private Class AlarmSignal
        Inherits BooleanSignal

        Private _alarm As HardwareAlarm.AlarmType

        Protected Overrides ReadOnly Property IsOn() As Boolean
            Get
                ' Queried on every update, so the row follows the alarm manager's current state.
                Return HardwareAlarmManager.Current.IsInAlarm(_alarm)
            End Get
        End Property

        Public Sub New(ByVal template As ContentTemplate, ByVal alarm As HardwareAlarm.AlarmType, ByVal label As String, ByVal offColor As Color, ByVal onColor As Color,
                       Optional ByVal inverted As Boolean = False)

            MyBase.New(template, label, offColor, onColor, inverted)

            _alarm = alarm
            UpdateControls()

        End Sub

    End Class

    ''' <summary>
    ''' Row for the additional machine signal, labelled according to the configured signal type.
    ''' </summary>
    Private Class SOI3Signal
        Inherits BooleanSignal

        Private ReadOnly _bit As Bitmask.BitmaskBit
        Protected Overrides ReadOnly Property IsOn() As Boolean
            Get
                Return _bit.UserValue
            End Get
        End Property

        Public Sub New(ByVal template As ContentTemplate, ByVal offColor As Color, ByVal onColor As Color)

            MyBase.New(template, GetLabel(), offColor, onColor, False)

            UpdateControls()

        End Sub

        ''' <summary>
        ''' The overload OnLoad calls, with the bit that drives the row.
        ''' </summary>
        Public Sub New(ByVal template As ContentTemplate, ByVal bit As Bitmask.BitmaskBit, ByVal offColor As Color, ByVal onColor As Color, Optional ByVal inverted As Boolean = False)

            MyBase.New(template, GetLabel(), offColor, onColor, inverted)

            _bit = bit
            UpdateControls()

        End Sub

        ''' <summary>
        ''' Shared because it runs inside the MyBase.New argument list, before the instance exists.
        ''' Example: SOP_Only yields the stage text followed by "(", the injection word and "1)".
        ''' </summary>
        Private Shared Function GetLabel() As String
            Select Case Globals.Imm._AdditionalIMMSignalType.UserValue
                Case eAddIMMSignalType.SOI_2_Only
                    Return LanguageI18N.I18N_OpenEvent_SOI3
                Case eAddIMMSignalType.Purge_DO
                    Return LanguageI18N.I18N_AutomaticPurgeSignal
                Case eAddIMMSignalType.SOP_Only
                    Return LanguageI18N.I18N_gssGhStage1Sop & String.Format("({0}1)", LanguageI18N.I18N_Injection)
                Case eAddIMMSignalType.SOP_Stage_1
                    Return LanguageI18N.I18N_gssGhStage1Sop & String.Format("({0}2)", LanguageI18N.I18N_Injection)
                Case Else
                    Return LanguageI18N.I18N_AdditioalIMMSignal
            End Select

        End Function

    End Class

    ''' <summary>
    ''' Row showing one screw's position, built from the "screwPosition" template row: label in
    ''' column 0, a checkbox in column 4 and the value text in column 6. The checkbox switches the
    ''' display between raw counts and calibrated units.
    ''' </summary>
    Private Class ScrewPositionSignal
        Implements IUpdate

        Private ReadOnly _screwIndex As Integer
        Private ReadOnly _controls As Control()
        Private _lastValue As Single = Single.NaN
        ''' <summary>
        ''' Declared WithEvents so the CheckedChanged handler below attaches whenever the field is
        ''' assigned.
        ''' </summary>
        Private WithEvents _calibratedValue As RALBETO.Framework.Core.UI.CheckBox

        Public Sub New(ByVal template As ContentTemplate, ByVal screwIndex As Integer, ByVal label As String)

            _screwIndex = screwIndex

            With template
                Dim row As Integer = .AllocateRow()
                _controls = .Controls("screwPosition")

                For i As Integer = 0 To _controls.Length - 1
                    If _controls(i) IsNot Nothing Then
                        .Table.Controls.Add(_controls(i), i, row)
                        _controls(i).BackColor = .Table.BackColor
                    End If
                Next

                _controls(0).Text = label
                _controls(0).Tag = Me

                _calibratedValue = DirectCast(_controls(4), RALBETO.Framework.Core.UI.CheckBox)
                _calibratedValue.Text = LanguageI18N.I18N_zCalibratedValue
            End With

        End Sub

        Public Sub Update() Implements IUpdate.Update
            UpdateControls(False)
        End Sub

        ''' <summary>
        ''' Forces a redraw even when the position has not changed.
        ''' </summary>
        Private Sub calibratedValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _calibratedValue.CheckedChanged

            UpdateControls(True)

        End Sub

#Region "ValueLabel control methods"

        Private Sub UpdateControls(ByVal force As Boolean)

            ' Reaches the owning control through the label's parent (the content table) and that
            ' table's parent, so the row must already sit in the table.
            Dim sp As Single = CType(_controls(0).Parent.Parent, ucProductionRunModeIo).ScrewPositions(_screwIndex)

            ' Identical positions skip the redraw. Toggling the checkbox forces one so the unit
            ' change shows at once. _lastValue starts at NaN, which equals no reading, so the first
            ' reading is always shown.
            If force = False AndAlso sp = _lastValue Then Exit Sub

            If _calibratedValue.Checked Then
                ' Calibrated text gets position units appended; raw text shows only the number.
                ' Both use three decimals.
                _controls(6).Text = Globals.AppendUnitsText(String.Format("{0:0.000}", GetCalibratedSpValue(sp)), Globals.EnumUnitsType.UnitsTypePosition, False)
            Else
                _controls(6).Text = String.Format("{0:0.000}", sp)
            End If

            _lastValue = sp

        End Sub

        ''' <summary>
        ''' Linear conversion: stroke × (counts − forward counts) / range counts, plus the minimum
        ''' offset for screw 0 only. Example: stroke 100, forward 200, range 1000 and 700 counts
        ''' give 50. A zero range returns 0 instead of dividing.
        ''' </summary>
        Private Function GetCalibratedSpValue(ByVal rawCounts As Single) As Single

            If Imm._ScrewData(_screwIndex).AnalogInputSpRangeCntsUserValue = 0 Then Return 0

            Dim calibSp As Single = Imm._ScrewData(_screwIndex).AnalogInputSPstroke.UserValue * (rawCounts - Imm._ScrewData(_screwIndex).AnalogInputSpFwdCnts.UserValue) / Imm._ScrewData(_screwIndex).AnalogInputSpRangeCntsUserValue
            If _screwIndex = 0 Then
                calibSp += Imm._ScrewData(_screwIndex).AnalogInputSPMin.UserValue
            End If
            Return calibSp

        End Function
#End Region

    End Class

#End Region


#End Region

End Class
