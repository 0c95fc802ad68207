' Holds the setup of up to 48 analog inputs as parallel arrays of committable variables for type,
' span, offset and description, indexed from 0, with 1-based IDs made by adding one. Values come
' in from the controller through LoadAiConfigurationFromController, which binds each variable to a
' numbered process parameter and reads them in blocks of four inputs, or from setup XML through
' Recall. Values go out through Save and the HTML report. Most queries take a ValueSelector:
' LiveValue reads IoValue, and any other selector reads the pending user values. Whether an input
' is active, optional or mandatory is worked out from the motor enable flags and dependencies held
' by Controller.
Imports System.ComponentModel
Imports System.IO
Imports obroRa.XML
Imports Splat

Public Class AiObject
    Implements XML.IRecallSave, IEnableLogger

    Public Const DefaultPressureSpan As Single = 43500  'psi

#Region " Nested Types "

    ''' <summary>
    ''' Type codes are stored as integers in the type variables and the DataSet. NotUsed is 0, so
    ''' the truthiness tests on a type value elsewhere count any other code as active.
    ''' </summary>
    Public Enum AiType
        NotUsed
        Pressure
        Temperature
    End Enum

    ''' <summary>
    ''' Only the member names matter to the DataSet code, which uses them as column names through
    ''' Enum.GetName. Save writes just AiID, description, type, span and Offset.
    ''' </summary>
    Public Enum AiColumn

        ID = 0                'Datatype=system.int32
        AiID = 2              'Datatype=system.int32
        description = 3       'Datatype=system.string
        type = 4              'Datatype=system.int32
        IsEnable = 7          'Datatype=system.int32
        span = 8              'Datatype=system.string
        Offset = 9            'Datatype=system.string
        ZoneNumber = 10       'Datatype=system.int32

    End Enum

    ''' <summary>
    ''' Changing the process name registers the variable for update. Assigning the name it already
    ''' has does nothing, so LoadAiConfigurationFromController can rebind the same names on every
    ''' call without queuing them again.
    ''' </summary>
    Public Class AiIoVar(Of T As IComparable)
        Inherits IoVar(Of T)
        Public Overrides Property ProcessName As String
            Get
                Return MyBase.ProcessName
            End Get
            Set(value As String)
                If value <> ProcessName Then
                    MyBase.ProcessName = value
                    AddToUpdateList()
                End If
            End Set
        End Property
    End Class

    Public Class AiSpanVar
        Inherits PressureVar

        ''' <summary>
        ''' Span variables report Integer.MinValue here instead of a real input number.
        ''' </summary>
        Protected Overrides ReadOnly Property AiID As Integer
            Get
                Return Integer.MinValue
            End Get
        End Property
    End Class

#End Region

#Region " Analog Input Data "

    Public Const MaxCount As Integer = 48
    Public Const MaxIndex As Integer = MaxCount - 1

#End Region

#Region " C'tor "

    ''' <summary>
    ''' Every slot of each array is filled before any property reads it. The description array goes
    ''' to the non-generic overload, and the variable arrays go to the generic one.
    ''' </summary>
    Public Sub New()
        InitAiArray(_span)
        InitAiArray(_offset)
        InitAiArray(_type)
        InitAiArray(_description)
    End Sub

#End Region

#Region " Helper Functions "

    Private Shared Function FromPSI(span As Single, aiNum As Int32) As Single
        Dim res = Globals.PSIToeShopUnit(span)

        If res = Nothing Then
            Return 1
        End If

        Return res
    End Function

    ''' <summary>
    ''' Each new element gets MajorIndex equal to its slot, so element 5 knows it is input index 5.
    ''' </summary>
    Private Shared Sub InitAiArray(Of T As {CommittableVarBase, New})(array As T())
        For index As Integer = 0 To array.GetLength(0) - 1
            Dim obj As New T
            obj.MajorIndex = index
            array(index) = obj
        Next
    End Sub

    ''' <summary>
    ''' Slots below start are left untouched. The constructor uses the default start of 0, which
    ''' fills all 48.
    ''' </summary>
    Private Shared Sub InitAiArray(array As QParameters.AiDescription(), Optional start As Integer = 0)
        For index As Integer = start To array.Length - 1
            array(index) = New QParameters.AiDescription(index, True)
        Next
    End Sub

    ''' <summary>
    ''' Registering for update applies the pending IO value at once through Initialize, with nothing
    ''' queued. Removing from the update list does nothing.
    ''' </summary>
    Public Class AnalogInputIdVar
        Inherits CommittableVar(Of Integer)

        Public Sub New()
            MyBase.New(False)
        End Sub

        Protected Overrides Sub AddToUpdateList()
            Initialize(Me.PendingIoValue)
        End Sub

        Protected Overrides Sub RemoveFromUpdateList()
        End Sub
    End Class

    ''' <summary>
    ''' IDs are 1-based: index 0 is ID 1 and index 47 is ID 48. GetAnalogIndexFromID does the
    ''' reverse.
    ''' </summary>
    Public ReadOnly Property AiID(index As Integer) As Integer
        Get
            Return index + 1
        End Get
    End Property

    Public Property Description(AiNum As Integer) As String
        Get
            Return _description(AiNum).PendingValue
        End Get
        Set(value As String)
            _description(AiNum).PendingValue = value
        End Set
    End Property
#End Region

#Region " Configuration "

    Private Const SetupName As String = "Active Extra Analog Input"

    ''' <summary>
    ''' Only the pending, user-side configuration is checked, and only inputs that GetActiveIndices
    ''' reports for it.
    ''' </summary>
    Public ReadOnly Property HasTemperature As Boolean
        Get
            For Each iAi In GetActiveIndices(ValueSelector.PendingValue)
                If _type(iAi).PendingUserValue = AiType.Temperature Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    Public _description(MaxIndex) As QParameters.AiDescription
    Public _type(MaxIndex) As AiIoVar(Of Integer)
    Public _span(MaxIndex) As AiSpanVar ' in psi but remember to convert
    Public _offset(MaxIndex) As AiIoVar(Of Single)

    ''' <summary>
    ''' Binds every input to its controller parameters, then reads the values in blocks of four
    ''' inputs. Type uses P148 onward, offset P196 onward and span P244 onward, so index 5 binds to
    ''' P153, P201 and P249. Returns False when no device server is available or any step throws.
    ''' Blocks read before that point keep their values.
    ''' </summary>
    Public Function LoadAiConfigurationFromController() As Boolean

        Try

            Dim activeCount = 0
            For index = 0 To MaxIndex
                _type(index).ProcessName = "P" & 148 + index
                _offset(index).ProcessName = "P" & 196 + index
                _span(index).ProcessName = "P" & 244 + index
            Next

            ' Each pass reads inputs iAi to iAi+3. The live input count therefore has to keep
            ' iAi+3 within MaxIndex, and a count that is not a multiple of four still reads the
            ' whole last block.
            For iAi = 0 To Controller.Capabilities.aiCount(ValueSelector.LiveValue) - 1 Step 4

                If ConnectionMgr.Current.DeviceServer Is Nothing Then
                    Return False
                End If

                ' Twelve names are requested per call, in the order type, offset, span for each of
                ' the four inputs. The values array is unpacked in that same order.
                Dim paramNames(11) As String
                Dim index = 0
                For i = 0 To 3
                    paramNames(index + 0) = _type(iAi + i).ProcessName
                    paramNames(index + 1) = _offset(iAi + i).ProcessName
                    paramNames(index + 2) = _span(iAi + i).ProcessName
                    index += 3
                Next

                Dim values As Double() = ConnectionMgr.Current.DeviceServer.GetValue(paramNames.AsEnumerable)

                Dim valIndex = 0
                For i = 0 To 3
                    _type(iAi + i).Initialize(values(valIndex + 0))
                    _offset(iAi + i).Initialize(values(valIndex + 1))
                    _span(iAi + i).Initialize(values(valIndex + 2))
                    If _type(iAi + i).IoValue Then
                        activeCount = iAi + i + 1
                    End If
                    valIndex += 3
                Next
            Next

            Return True

        Catch ex As Exception
            DebugItNow(ex)
            RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clears every type to NotUsed first, so any input missing from the file ends up inactive.
    ''' Each row then fills the slot named by its AiID column. A row with AiID 3 fills index 2. An
    ''' AiID outside 1 to 48, or a missing column, throws, and the method returns False.
    ''' </summary>
    Private Function ReadFileProcessData(AiDs As DataSet, pressureUnits As Globals.PressureUnitsType) As Boolean

        Try

            For Index = 0 To MaxIndex
                _type(Index).PendingUserValue = AiType.NotUsed
            Next

            If Not AiDs Is Nothing Then
                If AiDs.Tables.Count > 0 Then
                    ' At most MaxCount rows are read, however many the table holds.
                    For iRow As Integer = 0 To Math.Min(MaxCount, AiDs.Tables(0).Rows.Count) - 1
                        Dim rowAiNumber As Int32 = AiDs.Tables(0).Rows(iRow)(System.Enum.GetName(GetType(AiColumn), AiColumn.AiID))

                        Dim index = rowAiNumber - 1

                        _description(index).PendingValue = CStr(AiDs.Tables(0).Rows(iRow)(System.Enum.GetName(GetType(AiColumn), AiColumn.description)))
                        _type(index).PendingUserValue = CInt(AiDs.Tables(0).Rows(iRow)(System.Enum.GetName(GetType(AiColumn), AiColumn.type)))
                        ' Span goes through SetPendingUserValue with the file's pressure units, so
                        ' the value is converted from the units it was saved in.
                        _span(index).SetPendingUserValue(CSng(AiDs.Tables(0).Rows(iRow)(System.Enum.GetName(GetType(AiColumn), AiColumn.span))), pressureUnits)
                        _offset(index).PendingUserValue = CSng(AiDs.Tables(0).Rows(iRow)(System.Enum.GetName(GetType(AiColumn), AiColumn.Offset)))

                    Next
                End If
            End If

            Return True

        Catch ex As Exception
            DebugItNow(ex)
            Return False
        End Try

    End Function

    Private Sub SaveDataSet(writer As System.Xml.XmlWriter)
        Me.GenerateDataSet().WriteXml(writer)
    End Sub

    ''' <summary>
    ''' Builds one table named AnalogInput with untyped columns. It holds one row per input whose
    ''' pending type is not NotUsed, over the pending input count. ReadFileProcessData reads this
    ''' same layout back.
    ''' </summary>
    Private Function GenerateDataSet() As DataSet
        Dim returnDs As DataSet = New DataSet

        Dim dt As DataTable = New DataTable("AnalogInput")
        dt.Columns.Add(System.Enum.GetName(GetType(AiColumn), AiColumn.AiID))
        dt.Columns.Add(System.Enum.GetName(GetType(AiColumn), AiColumn.description))
        dt.Columns.Add(System.Enum.GetName(GetType(AiColumn), AiColumn.type))
        dt.Columns.Add(System.Enum.GetName(GetType(AiColumn), AiColumn.span))
        dt.Columns.Add(System.Enum.GetName(GetType(AiColumn), AiColumn.Offset))

        For i = 0 To Controller.Capabilities.aiCount(ValueSelector.PendingValue) - 1
            If _type(i).PendingUserValue Then

                Dim dr As DataRow = dt.NewRow

                dr.Item(System.Enum.GetName(GetType(AiColumn), AiColumn.AiID)) = AiID(i)
                dr.Item(System.Enum.GetName(GetType(AiColumn), AiColumn.description)) = _description(i).PendingValue
                dr.Item(System.Enum.GetName(GetType(AiColumn), AiColumn.type)) = _type(i).PendingUserValue
                dr.Item(System.Enum.GetName(GetType(AiColumn), AiColumn.span)) = _span(i).PendingUserValue
                dr.Item(System.Enum.GetName(GetType(AiColumn), AiColumn.Offset)) = _offset(i).PendingUserValue

                dt.Rows.Add(dr)

            End If
        Next

        returnDs.Tables.Add(dt)

        Return returnDs

    End Function

    ''' <summary>
    ''' Writes one table row per pending active input: ID, type text, description, span, offset and
    ''' the IDs of the motors that depend on it.
    ''' </summary>
    Private Class AiReportGenerator
        Inherits ReportGenerator

        Protected Overrides ReadOnly Property DirectoryPath() As String
            Get
                Return Globals.sSystemActiveReports
            End Get
        End Property

        Public Overrides ReadOnly Property FileName() As String
            Get
                Return "LastAnalogInputReport"
            End Get

        End Property

        Protected Overrides Sub GenerateReport(setup As Setup)
            WriteHtmlHeader(LanguageI18N.I18N_rptAiSetup, False)

            WriteHtmlBodyStart()

            WriteStdReportHeader(setup, LanguageI18N.I18N_rptAiSetup)

            WriteTableStart(New String() {LanguageI18N.I18N_AnalogInputId, LanguageI18N.I18N_Type, LanguageI18N.I18N_Description, AppendUnitsText(LanguageI18N.I18N_span, setup.PressureUnits, False), LanguageI18N.I18N_zoffset, LanguageI18N.I18N_UsedByMotors}, 1)

            Writer.Write($"<caption>{LanguageI18N.I18N_AiParms}</caption>")
            For Each iAi In setup.AnalogInputSetup.GetActiveIndices(ValueSelector.PendingValue)
                WriteRowStart()
                WriteNormalCell(setup.AnalogInputSetup.AiID(iAi).ToString)
                ' Any active type other than Pressure is printed as Temperature.
                If setup.AnalogInputSetup._type(iAi).PendingUserValue = AiType.Pressure Then
                    WriteNormalCell(LanguageI18N.I18N_Pressure)
                Else
                    WriteNormalCell(LanguageI18N.I18N_Temperature)
                End If
                WriteNormalCell(setup.AnalogInputSetup.Description(iAi))
                WriteNormalCell(setup.AnalogInputSetup._span(iAi).PendingUserValue.ToString)
                WriteNormalCell(setup.AnalogInputSetup._offset(iAi).PendingUserValue.ToString)

                ' Get the IDs of all motors that depend on iAi.
                Dim motorIDs = setup.AnalogInputSetup.GetDependentMotorIDs(iAi, ValueSelector.PendingValue)

                ' Motor IDs are joined with the culture's list separator plus a space, for example
                ' "1, 3" when the separator is a comma.
                WriteNormalCell(String.Join(String.Concat(System.Globalization.CultureInfo.DefaultThreadCurrentCulture.TextInfo.ListSeparator, " "), motorIDs))

                WriteRowEnd()
            Next
            WriteTableEnd()

            WriteHtmlBodyEnd()

        End Sub

    End Class

    ''' <summary>
    ''' A fresh generator is built for each report.
    ''' </summary>
    Public Shared Function GenerateReport(setupName As String) As ReportWriter
        Return New AiReportGenerator().Generate(setupName)
    End Function

    Public Shared ReadOnly Property ReportFileName As String
        Get
            Return New AiReportGenerator().FileName
        End Get
    End Property

#End Region

#Region " Type Helpers "

    ''' <summary>
    ''' Returns the current user type of the analog input.
    ''' </summary>
    Public Function GetAiType(index As Int32) As AiType
        ' Reads UserValue, not the pending value, so edits not yet committed are not seen.
        Return CType(_type(index).UserValue, AiType)
    End Function

#End Region

#Region " Array Index to ID and vice versa "

    ''' <summary>
    ''' Motor i is paired with analog input i, so the index is returned unchanged.
    ''' </summary>
    Public Function GetMotorAiIndex(iMotor As Integer) As Integer
        Return iMotor
    End Function

    Public Function GetAnalogIndexFromID(aiID As Integer) As Integer
        Return aiID - 1
    End Function
#End Region

#Region " Active Indices "

    ''' <summary>
    ''' Can this analog input be removed from the setup?
    ''' </summary>
    Public Function IsOptional(index As Int32, selector As ValueSelector) As Boolean
        ' Derived on each call from GetOptionalIndices, so it reflects the current motor
        ' dependencies.
        Return GetOptionalIndices(selector).Contains(index)
    End Function

    ''' <summary>
    ''' If the value of numMotorsigm is such that some motors are no longer
    ''' used, no analog inputs can be dedicated to those motors. They may,
    ''' however, be shared with other motors that are still in use.
    ''' </summary>
    Public Function GetOptionalIndices(selector As ValueSelector) As IEnumerable(Of Integer)
        ' Starts from all active inputs and removes every input that an enabled motor within the
        ' motor count depends on. For example, active {0,1,2} with enabled motor 0 depending on
        ' {1} leaves {0,2}. The loop stops early once nothing is left to remove.
        Dim returnValue = New List(Of Integer)
        returnValue.AddRange(GetActiveIndices(selector))

        Dim numMotors = If(selector = ValueSelector.LiveValue, giNumMotors.IoValue, giNumMotors.PendingUserValue)
        For iMotor = 0 To numMotors - 1
            With Controller._enabled(iMotor)
                If Not If(selector = ValueSelector.LiveValue, .IoValue, .PendingUserValue) Then Continue For
                For Each item In Controller.GetDependentAiIndices(iMotor, selector)
                    If returnValue.Contains(item) Then
                        returnValue.Remove(item)
                    End If
                Next
            End With
            If returnValue.Count = 0 Then Exit For
        Next

        Return returnValue
    End Function

    ''' <summary>
    ''' Same set as GetOptionalIndices, as 1-based IDs in ascending order.
    ''' </summary>
    Public Function GetOptionalIDs(selector As ValueSelector) As IEnumerable(Of Integer)
        Dim returnValue = New List(Of Integer)
        For Each index In GetOptionalIndices(selector)
            returnValue.Add(Me.AiID(index))
        Next
        returnValue.Sort()
        Return returnValue
    End Function

    ''' <summary>
    ''' Only motors below the selected motor count that are enabled under the same selector are
    ''' considered.
    ''' </summary>
    Public Function GetDependentMotorIndices(index As Integer, selector As ValueSelector) As IEnumerable(Of Integer)
        Dim returnValue = New List(Of Integer)

        Dim numMotors = If(selector = ValueSelector.LiveValue, giNumMotors.IoValue, giNumMotors.PendingUserValue)
        For iMotor = 0 To numMotors - 1
            With Controller._enabled(iMotor)
                If Not If(selector = ValueSelector.LiveValue, .IoValue, .PendingUserValue) Then Continue For
                Dim analogInputs = Controller.GetDependentAiIndices(iMotor, selector)
                If analogInputs.Contains(index) Then
                    returnValue.Add(iMotor)
                End If
            End With
        Next

        Return returnValue
    End Function

    ''' <summary>
    ''' Motor indices are turned into 1-based motor IDs, so index 0 becomes 1.
    ''' </summary>
    Public Function GetDependentMotorIDs(index As Integer, selector As ValueSelector) As IEnumerable(Of Integer)
        Dim returnValue = New List(Of Integer)
        For Each iMotor In GetDependentMotorIndices(index, selector)
            returnValue.Add(iMotor + 1)
        Next
        Return returnValue
    End Function

    ''' <summary>
    ''' Return true if the analog input is a mandatory resource for the smart device motor of
    ''' the same index.
    ''' </summary>
    Public Function IsMandatory(iAi As Int32, selector As ValueSelector) As Boolean
        ' Without motor analog input support, no input is mandatory. Otherwise, the first
        ' maxMotors inputs are mandatory. With maxMotors of 4, indices 0 to 3 are mandatory.
        If Not Controller.Capabilities.HasMotorAnalogInput(selector) Then Return False
        Dim maxMotors = If(selector = ValueSelector.LiveValue, giMaxMotors.IoValue, giMaxMotors.PendingUserValue)
        Return iAi < maxMotors
    End Function

    ''' <summary>
    ''' Count all analog inputs whose type is other than not used.
    ''' </summary>
    Public ReadOnly Property ActiveAiCount(selector As ValueSelector) As Integer
        Get
            ' Counts over the selector's input count. LiveValue tests IoValue, and any other
            ' selector tests PendingUserValue. A non-zero type counts as active.
            Dim returnValue = 0
            For iAi = 0 To Controller.Capabilities.aiCount(selector) - 1
                Select Case selector
                    Case ValueSelector.LiveValue
                        If _type(iAi).IoValue Then
                            returnValue += 1
                        End If
                    Case Else
                        If _type(iAi).PendingUserValue Then
                            returnValue += 1
                        End If
                End Select
            Next
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Indices come in ascending order, using the same active test as ActiveAiCount.
    ''' </summary>
    Public Function GetActiveIndices(selector As ValueSelector) As IEnumerable(Of Integer)
        Dim returnValue = New List(Of Integer)
        For iAi = 0 To Controller.Capabilities.aiCount(selector) - 1
            Select Case selector
                Case ValueSelector.LiveValue
                    If _type(iAi).IoValue Then
                        returnValue.Add(iAi)
                    End If
                Case Else
                    If _type(iAi).PendingUserValue Then
                        returnValue.Add(iAi)
                    End If
            End Select
        Next
        Return returnValue
    End Function

    ''' <summary>
    ''' The indices are already ascending, so the sort only keeps the ID order explicit.
    ''' </summary>
    Public Function GetActiveIDs(selector As ValueSelector) As IEnumerable(Of Integer)
        Dim returnValue = New List(Of Integer)
        For Each index In GetActiveIndices(selector)
            returnValue.Add(Me.AiID(index))
        Next
        returnValue.Sort()
        Return returnValue
    End Function

#End Region

#Region " Recover "

    ''' <summary>
    ''' Plain copy of the editable values. Its sizes match the outer arrays, so indices line up one
    ''' for one.
    ''' </summary>
    Public Class AiBackup
        Public Const MaxCount As Integer = 48
        Public Const MaxIndex As Integer = MaxCount - 1

        Public _description(MaxIndex) As String
        Public _type(MaxIndex) As Int32
        Public _span(MaxIndex) As Single ' in psi but remember to convert
        Public _offset(MaxIndex) As Single
    End Class

    ''' <summary>
    ''' Snapshots the pending values for the pending input count. Slots beyond that count keep their
    ''' default values.
    ''' </summary>
    Public Function RecoverCalibration() As AiBackup
        Dim returnValue As New AiBackup
        ' save param values

        For Index = 0 To Controller.Capabilities.aiCount(ValueSelector.PendingValue) - 1
            returnValue._description(Index) = _description(Index).PendingValue
            returnValue._type(Index) = _type(Index).PendingUserValue
            returnValue._span(Index) = _span(Index).PendingUserValue
            returnValue._offset(Index) = _offset(Index).PendingUserValue
        Next

        Return returnValue
    End Function

    ''' <summary>
    ''' Writes back only the offsets from the backup, then commits every pending change through
    ''' CommittableVarBase.Commit.
    ''' </summary>
    Public Sub RecallOldCalibration(AiBackupobj As AiBackup)
        ' reload saved parameters

        For Index = 0 To Controller.Capabilities.aiCount(ValueSelector.PendingValue) - 1
            _offset(Index).PendingUserValue = AiBackupobj._offset(Index)
        Next

        CommittableVarBase.Commit()

    End Sub

#End Region

#Region " Recall/Save "

    ''' <summary>
    ''' Parses the element's inner XML as a DataSet in the layout that Save writes. A False result
    ''' from ReadFileProcessData is turned into an exception named after SetupName, so it follows
    ''' the same log-and-prompt path as a parse error. suppressPrompt keeps the message box from
    ''' showing, but the debug log is always written.
    ''' </summary>
    Public Sub Recall(elem As System.Xml.XmlElement, suppressPrompt As Boolean, owner As Object, pressureUnits As Globals.PressureUnitsType) Implements XML.IRecallSave.Recall
        Dim stringReader As StringReader = New System.IO.StringReader(elem.InnerXml)
        Try
            Dim ds As DataSet = New DataSet
            ds.ReadXml(stringReader)
            If Not Me.ReadFileProcessData(ds, pressureUnits) Then
                Throw New InvalidDataException(SetupName)
            End If
        Catch ex As Exception
            Globals.DebugItNow(ex)
            If Not suppressPrompt Then
                RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)
            End If
        End Try
    End Sub

    Public Sub Save(writer As System.Xml.XmlWriter, owner As Object) Implements XML.IRecallSave.Save
        SaveDataSet(writer)
    End Sub

    ''' <summary>
    ''' Only the three defined codes have text. Any other integer cast to AiType throws.
    ''' </summary>
    Public Shared Function GetTypeText(type As AiType) As String
        Select Case type
            Case AiType.NotUsed : Return LanguageI18N.I18N_NONE
            Case AiType.Pressure : Return LanguageI18N.I18N_Pressure
            Case AiType.Temperature : Return LanguageI18N.I18N_Temperature
            Case Else : Throw New NotImplementedException
        End Select
    End Function

#End Region


End Class
