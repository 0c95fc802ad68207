''' <summary>
''' Holds one signal-type variable and two screw data sets, each tied to a device process name in
''' the constructor. ReadImmParameters reads the signal type and then each screw's five values from
''' the device server, and shows a message if any of these reads throws. The nested
''' ImmReportGenerator builds an HTML table from a Setup's pending user values and is reached
''' through the shared GenerateReport and ReportFileName members. ImmGatherIoVar raises the
''' controller's HMI-changed flag when its pending I/O value is set to something new.
''' </summary>
Public Class ImmParameters

#Region "public Vars"
    ''' <summary>
    ''' Its process name p403 is set in the constructor, and ReadImmParameters reads it with a
    ''' single GetValue call.
    ''' </summary>
    Public _AdditionalIMMSignalType As New AdditionalIMMSignalToVar
    ''' <summary>
    ''' Upper bound 1 gives two elements, index 0 and index 1, and the constructor fills both.
    ''' </summary>
    Public _ScrewData(1) As ScrewData
#End Region

    Public Sub New()
        Try
            _AdditionalIMMSignalType.ProcessName = "p403"
            ' Both elements must exist before their variables get process names, so creation comes
            ' first. Each screw 1 name is 8 above the matching screw 0 name, for example p404 and
            ' p412 for AnalogInputInstalled.
            _ScrewData(0) = New ScrewData()
            _ScrewData(1) = New ScrewData()
            _ScrewData(0).AnalogInputInstalled.ProcessName = "p404"
            _ScrewData(0).AnalogInputSpBackCnts.ProcessName = "p406"
            _ScrewData(0).AnalogInputSpFwdCnts.ProcessName = "p407"
            _ScrewData(0).AnalogInputSPstroke.ProcessName = "p408"
            _ScrewData(0).AnalogInputSPMin.ProcessName = "p409"
            _ScrewData(1).AnalogInputInstalled.ProcessName = "p412"
            _ScrewData(1).AnalogInputSpBackCnts.ProcessName = "p414"
            _ScrewData(1).AnalogInputSpFwdCnts.ProcessName = "p415"
            _ScrewData(1).AnalogInputSPstroke.ProcessName = "p416"
            _ScrewData(1).AnalogInputSPMin.ProcessName = "p417"
        Catch ex As Exception
        End Try
    End Sub

#Region "Methods"

    ''' <summary>
    ''' The reads run in order, so an exception from the signal-type read skips both screw reads.
    ''' </summary>
    Public Sub ReadImmParameters()
        Try
            ConnectionMgr.Current.DeviceServer.GetValue(_AdditionalIMMSignalType)
            _ScrewData(0).ReadImmParameters()
            _ScrewData(1).ReadImmParameters()
        Catch ex As Exception
            ' Every exception from the three reads ends here, and values read before the failure
            ' keep what they got.
            RALBETO.Framework.Core.UI.MessageBox.Show(I18N_msgErrorSavingImmParameters & System.Environment.NewLine & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Each call creates a new generator and returns whatever its Generate gives back for the setup
    ''' name.
    ''' </summary>
    Public Shared Function GenerateReport(setupName As String) As ReportWriter
        Return New ImmReportGenerator().Generate(setupName)
    End Function

    Public Shared ReadOnly Property ReportFileName() As String
        Get
            ' A throwaway generator is created only to read its fixed file name, "LastImmReport".
            Return (New ImmReportGenerator()).FileName
        End Get
    End Property
#End Region

#Region "Structures and Classes"
    Public Class AdditionalIMMSignalToVar
        Inherits IoVar(Of Integer)

        <XML.MemberPersists(IsWriteOnly:=True, IsAttribute:=True)> _
        Public ReadOnly Property AdditionalIMMSignalText() As String
            Get
                ' The pending integer is cast to the enum, and ToString gives the member name, so
                ' 1 gives "ThirdInjection". A value with no matching member prints as digits, so 7
                ' gives "7".
                Return CType(PendingUserValue, AdditionalIMMSignal).ToString
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Members take the values 0 to 4 in the order listed.
    ''' </summary>
    Public Enum AdditionalIMMSignal
        None
        ThirdInjection
        Purge
        SOPForInj1
        SOPForInj2
    End Enum
    Public Class ScrewData
        Public AnalogInputInstalled As New IoVar(Of Boolean)
        Public AnalogInputSpBackCnts As New IoVar(Of Integer)
        Public AnalogInputSpFwdCnts As New IoVar(Of Integer)
        Public AnalogInputSPMin As New IoVar(Of Single)
        Public AdditionalIMMSignal As New IoVar(Of AdditionalIMMSignal)
        Public AnalogInputSPstroke As New IoVar(Of Single)

        Public ReadOnly Property AnalogInputSpRangeCntsUserValue() As Integer
            Get
                ' For example, back 3000 and forward 500 give 2500. The result is negative when
                ' the forward count is larger.
                Return AnalogInputSpBackCnts.UserValue - AnalogInputSpFwdCnts.UserValue
            End Get
        End Property

        Sub ReadImmParameters()

            ' The order of this array sets the index that each value arrives at in the Select Case
            ' below, so both must change together.
            Dim varNames As String() = {AnalogInputInstalled.ProcessName, _
                                        AnalogInputSpBackCnts.ProcessName, _
                                        AnalogInputSpFwdCnts.ProcessName, _
                                        AnalogInputSPstroke.ProcessName, _
                                        AnalogInputSPMin.ProcessName}

            Dim iovarValues As Double() = ConnectionMgr.Current.DeviceServer.GetValue(varNames)
            ' On a missing or short result the method returns early and leaves all five variables
            ' as they were.
            If iovarValues Is Nothing OrElse iovarValues.Length <> varNames.Length Then Return

            For i As Integer = 0 To iovarValues.Length - 1
                Dim v As Double = iovarValues(i)
                Select Case i
                    ' Any nonzero reading counts as installed, so 1.0 gives True and 0.0 gives
                    ' False.
                    Case 0 : AnalogInputInstalled.Initialize(v <> 0)
                    ' CInt rounds half to even, so 2.5 gives 2 and 3.5 gives 4. A value outside
                    ' the Integer range throws OverflowException.
                    Case 1 : AnalogInputSpBackCnts.Initialize(CInt(v))
                    Case 2 : AnalogInputSpFwdCnts.Initialize(CInt(v))
                    Case 3 : AnalogInputSPstroke.Initialize(CSng(v))
                    Case 4 : AnalogInputSPMin.Initialize(CSng(v))
                    ' The length check above limits i to 0 to 4, so this branch is never reached.
                    Case Else : Throw New NotImplementedException
                End Select
            Next

        End Sub
    End Class

    Public Class ImmGatherIoVar(Of T As IComparable)
        Inherits IoVar(Of T)
        Public Overrides Property PendingIoValue() As T
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(value As T)
                ' The first check skips the write when nothing changes. The second check runs
                ' after the base setter, so the HMI flag is raised only if IoValue still differs
                ' from the new value.
                If IsDifferent(IoValue, value) Then
                    MyBase.PendingIoValue = value
                    If IsDifferent(IoValue, value) Then Controller.HmiChanged.PendingIoValue = k_HMI_New_Parameters.k_New_Gather_Parameters
                End If
            End Set
        End Property
    End Class

    Private Class ImmReportGenerator
        Inherits ReportGenerator

        Protected Overrides ReadOnly Property DirectoryPath() As String
            Get
                Return sSystemActiveReports
            End Get
        End Property

        Public Overrides ReadOnly Property FileName() As String
            Get
                Return "LastImmReport"
            End Get
        End Property

        ''' <summary>
        ''' All rows go inside one table that opens below and closes after the last section, so any
        ''' new row must be written between the two.
        ''' </summary>
        Protected Overrides Sub GenerateReport(ByVal setup As Setup)
            WriteHtmlHeader(I18N_dlgImmConfig, False)
            WriteHtmlBodyStart()
            WriteStdReportHeader(setup, I18N_dlgImmConfig)

            Writer.Write("<table class='ralbetoTable'>")

            Writer.Write("<tr>")
            Writer.Write(String.Format("<th>{0}</th>", I18N_Parameter))
            Writer.Write(String.Format("<th>{0}</th>", I18N_Value))
            Writer.Write("</tr>")

            ' The section header is written inside the table, before the option rows.
            WriteContentHeader(2, String.Format("{0}", I18N_zOptions), False)
            WriteLine(I18N_mcInstalled, setup.MoldClamped.PendingUserValue)
            WriteLine(I18N_mtInstalled, setup.MoldTempSp.PendingUserValue)
            WriteLine(I18N_soi2Installed, setup.InjSignal2.PendingUserValue)
            ' Any other value prints as none. IIf evaluates every branch, even the ones it does not return.
            WriteLine(I18N_AdditioalIMMSignal, IIf(setup.AdditionalIMMSignalType.PendingUserValue = AdditionalIMMSignal.ThirdInjection, I18N_ThirdInjectionSignal, IIf(setup.AdditionalIMMSignalType.PendingUserValue = AdditionalIMMSignal.Purge, I18N_AutomaticPurgeSignal, IIf(setup.AdditionalIMMSignalType.PendingUserValue = AdditionalIMMSignal.SOPForInj1, I18N_gssGhStage1Sop & String.Format("({0}1)", I18N_Injection), IIf(setup.AdditionalIMMSignalType.PendingUserValue = AdditionalIMMSignal.SOPForInj2, I18N_gssGhStage1Sop & String.Format("({0}2)", I18N_Injection), I18N_NONE)))))
            ' A screw that is not installed gets only its installed row. The count and stroke rows
            ' appear only when it is installed.
            If setup.AnalogInput1.PendingUserValue = False Then
                WriteLine(I18N_Sp1Installed, False)
            Else
                WriteLine(I18N_Sp1Installed, True)
                WriteLine(I18N_rptCntScrewRetract, setup.AnalogInput1SpBackCnts.PendingUserValue)
                WriteLine(I18N_rptCntScrewExtend, setup.AnalogInput1SpFwdCnts.PendingUserValue)
                ' The stroke is turned into a string first, and then the position units are added
                ' to it.
                WriteLine(I18N_rptMaxStroke, AppendUnitsText(setup.AnalogInput1SPstroke.PendingUserValue.ToString, EnumUnitsType.UnitsTypePosition, False))
            End If

            If setup.AnalogInput2.PendingUserValue = False Then
                WriteLine(I18N_Sp2Installed, False)
            Else
                WriteLine(I18N_Sp2Installed, True)
                WriteLine(I18N_rptCntScrewRetract, setup.AnalogInput2SpBackCnts.PendingUserValue)
                WriteLine(I18N_rptCntScrewExtend, setup.AnalogInput2SpFwdCnts.PendingUserValue)
                WriteLine(I18N_rptMaxStroke, AppendUnitsText(setup.AnalogInput2SPstroke.PendingUserValue.ToString, EnumUnitsType.UnitsTypePosition, False))
            End If
            ' The HPU rows are written only when the controller supports HPU for the selected
            ' value. The four signal flags come from Controller, not from the setup.
            If Controller.Capabilities.SupportsHPU(ValueSelector.PendingValue) Then
                Dim hpuChecked As Boolean = setup.HPUAvailable.PendingUserValue
                WriteLine(I18N_UseJaldenexHPU, hpuChecked)
                If hpuChecked Then
                    WriteContentHeader(2, String.Format("{0}", I18N_HPUSetting), False)
                    WriteLine(I18N_Oillevelsignalavailable, Controller.HPU_oil_level_enabled.PendingUserValue)
                    WriteLine(I18N_OilTemperaturesignalavailable, Controller.HPU_oil_temp_enabled.PendingUserValue)
                    WriteLine(I18N_Filtersignalavailable, Controller.HPU_oil_filter_enabled.PendingUserValue)
                    WriteLine(I18N_Accumulatorcharged, Controller.HPU_acc_charged_enabled.PendingUserValue)
                End If
            End If
            Writer.Write("</table>")
            WriteHtmlBodyEnd()
        End Sub

        ''' <summary>
        ''' Boolean values take this overload and are turned into the user's true or false text. All
        ''' other values go to the Object overload.
        ''' </summary>
        Private Sub WriteLine(ByVal label As String, ByVal value As Boolean)
            WriteLine(label, TrueOrFalseToUser(value))
        End Sub

        Private Sub WriteLine(ByVal label As String, ByVal value As Object)
            Writer.Write("<tr>")
            Writer.Write(String.Format("<td>{0}</td>", label))
            ' String.Format prints a Nothing value as an empty cell.
            Writer.Write(String.Format("<td>{0}</td>", value))
            Writer.Write("</tr>")
        End Sub


    End Class

#End Region

End Class
