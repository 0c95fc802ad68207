' Runs a simulated controller behind the PowerPMac device server interface. StartServerWithRecipe
' resolves a recipe, falling back to a default simulation written from resources, then starts a
' SimulatorServer and blocks until its StateChanged handler reports Running or Exited. On Running
' that handler starts an obroRaClient, and Connect waits on a second event until the client's own
' handler reports Running or Exited. Commands go through Transact, which serializes
' request/response pairs over the client under one lock and raises OnDisconnect on send, read or
' timeout failures. Gathered data is not read back in bulk; polled values are saved into a
' NetworkGatherDataSample and handed out from there.
Imports obroRa.Networking
Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Threading
Imports Splat

Public Class NetworkDeviceServer
	Inherits PowerPMacDeviceServer
	Implements Splat.IEnableLogger

    Private Const DefaultSimulation As String = "_DefaultSimulation"    ' do not append extension, it is added later
    Private Const DefaultImage As String = "_SimulationMold.png"


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Set only inside this class: replaced on each start and set to Nothing when the simulator
    ''' exits or the server stops, so callers must check for Nothing.
    ''' </summary>
    Public Property Simulator As SimulatorServer
        Get
            Return _simulator
        End Get
        Private Set(value As SimulatorServer)
            _simulator = value
        End Set
    End Property

    ''' <summary>
    ''' WithEvents lets the Handles clauses below follow whichever instance is assigned; assigning
    ''' Nothing detaches the handlers from the old one.
    ''' </summary>
    Private WithEvents _client As obroRaClient = Nothing
    Private WithEvents _simulator As SimulatorServer = Nothing
    ''' <summary>
    ''' Set by _server_StateChanged on Running or Exited and waited on by StartServerWithRecipe;
    ''' being an AutoResetEvent, each Set releases one waiter.
    ''' </summary>
    Private _serverStartupComplete As Threading.AutoResetEvent = New Threading.AutoResetEvent(False)
    ''' <summary>
    ''' Set by _client_StateChanged on Running or Exited and waited on by Connect.
    ''' </summary>
    Private _clientStartupComplete As Threading.AutoResetEvent = New Threading.AutoResetEvent(False)

    Private ReadOnly _transactLock As Object = New Object
    ''' <summary>
    ''' Cleared by the first failed GetValue, so only that first missing response is logged for this
    ''' object's lifetime.
    ''' </summary>
    Private _oopsOnlyOnce As Boolean = True
    ''' <summary>
    ''' Created by StartGathering and ClearGatherDataAvailable, filled by SavePolledData and
    ''' returned by CollectGatherData.
    ''' </summary>
    Private _gatherDataSample As NetworkGatherDataSample = Nothing

    ''' <summary>
    ''' Starts the recipe that WriteRecipeName last saved to the settings, with the simulation logic
    ''' running.
    ''' </summary>
    Public Overrides Function StartServer(Optional recipe As String = Nothing) As Boolean
        Return StartServerWithRecipe(My.Settings.SimulatorRecipe, True)
    End Function

    ''' <summary>
    ''' Returns True only if the new simulator reports Running after startup; False if even the
    ''' default simulation yields no controller type and axis count, or if Start fails.
    ''' </summary>
    Public Function StartServerWithRecipe(recipeName As String, Optional runLogic As Boolean = True) As Boolean
        If String.IsNullOrWhiteSpace(recipeName) OrElse Not Setup.Exists(recipeName) Then
            recipeName = RepairFiles()
        End If

        Dim [cType] As PMAC_Commands.ControllerType
        Dim cAxes As Integer

        ' GetSimulationInfo fills the controller type and axis count; a recipe that exists but
        ' cannot be read gets one retry with the default simulation.
        If Not Setup.GetSimulationInfo(recipeName, [cType], cAxes) Then
            recipeName = RepairFiles()
            If Not Setup.GetSimulationInfo(recipeName, [cType], cAxes) Then
                Return False
            End If
        End If

        ' A simulator a dropped connection left running is stopped first, or its threads outlive the program.
        Simulator?.Stop(-1)
        Simulator = New SimulatorServer()
        Simulator.Recipe = recipeName
        LogHost.Log(Me).Debug($"NetworkDeviceServer: starting with recipe {recipeName}")
        Simulator.RunLogic = runLogic
        ' Reset before Start so the wait below is for this start, not an earlier simulator's exit.
        _serverStartupComplete.Reset()
        If Not Simulator.Start() Then
            Return False
        End If

        LogHost.Log(Me).Debug($"StartServer {Simulator.State}")
        ' Waits up to 10 s (10 * 1000 ms); the result is not used because the state is checked
        ' below.
        _serverStartupComplete.WaitOne(10 * 1000)

        ' Re-read after the wait: if the simulator exited during startup, its Exited handler has
        ' already set Simulator to Nothing, and False is returned.
        If Simulator IsNot Nothing Then
            LogHost.Log(Me).Debug($"StartServer {Simulator.State}")
            Return Simulator.State = CoreThread.ThreadState.Running
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns the default simulation's name without extension, writing its XML and mold image from
    ''' resources on first use; exceptions are only logged, so the name is returned even if writing
    ''' failed.
    ''' </summary>
    Private Shared Function RepairFiles() As String
        Try
            Dim simFile As String = IO.Path.Combine(sSoftwareSetupPath, DefaultSimulation & ".xml")
            If Not IO.File.Exists(simFile) Then
                IO.File.Delete(simFile)
                IO.File.WriteAllText(simFile, My.Resources._DefaultSimulation)
                Dim moldFile As String = IO.Path.Combine(sMoldSetupPath, DefaultImage)
                If Not IO.File.Exists(moldFile) Then
                    My.Resources._SimulationMold.Save(moldFile)
                End If
            End If
        Catch ex As Exception
            DebugItNow(ex)
        End Try
        Return DefaultSimulation
    End Function

    ''' <summary>
    ''' Running starts the client and then releases StartServerWithRecipe; Exited disposes the
    ''' simulator and also releases it, so the waiter finds Simulator set to Nothing.
    ''' </summary>
    Private Sub _server_StateChanged(sender As Object, e As EventArgs) Handles _simulator.StateChanged
        Select Case Simulator.State
            Case CoreThread.ThreadState.Aborting
            Case CoreThread.ThreadState.Exiting
                ' yes, do nothing intentionally
            Case CoreThread.ThreadState.Starting

            Case CoreThread.ThreadState.Running
                If _client Is Nothing Then
                    _client = New obroRaClient()
                End If
                ' Reset before Start so a later Connect waits for this client start rather than an
                ' earlier signal.
                _clientStartupComplete.Reset()
                _client.Start()
                _serverStartupComplete.Set()
            Case CoreThread.ThreadState.Exited
                Simulator.Dispose()
                Simulator = Nothing
                _serverStartupComplete.Set()
        End Select
    End Sub
    ''' <summary>
    ''' When the client exits, the simulator is stopped too, so a lost client ends the whole
    ''' simulation; Connect is released either way and then rechecks the client state.
    ''' </summary>
    Private Sub _client_StateChanged(sender As Object, e As EventArgs) Handles _client.StateChanged

        Select Case _client.State
            Case CoreThread.ThreadState.Aborting
            Case CoreThread.ThreadState.Exiting
                ' yes, do nothing intentionally
            Case CoreThread.ThreadState.Starting

            Case CoreThread.ThreadState.Running
                _clientStartupComplete.Set()
            Case CoreThread.ThreadState.Exited
                _client.Dispose()
                _client = Nothing
                If Simulator IsNot Nothing Then
                    Simulator.Stop(-1)
                End If
                _clientStartupComplete.Set()
        End Select
    End Sub

    ''' <summary>
    ''' Only drops the reference, which detaches the handlers; the client is not stopped or disposed
    ''' here.
    ''' </summary>
    Private Sub _client_Disconnected(sender As Object, e As EventArgs) Handles _client.Disconnected
        LogHost.Log(Me).Debug("Simulator client disconnected")
        _client = Nothing
        OnDisconnect(e)
    End Sub

    ''' <summary>
    ''' Clears the controller's logged-in flag and pauses 1 s before stopping the client, then the
    ''' simulator.
    ''' </summary>
    Public Overrides Sub StopServer()
        If Controller IsNot Nothing Then
            LogHost.Log(Me).Debug("Stopping simulator device server")
            Controller.user_logged_in.PendingIoValue = False
            Threading.Thread.Sleep(1000)
        End If
        Close()

        ' Detaches the client's handlers before the simulator is stopped.
        _client = Nothing
        If Simulator IsNot Nothing Then
            Simulator.Stop(-1)
            Simulator?.Dispose() ' its Exited handler may have disposed and cleared it already
            Simulator = Nothing
        End If
    End Sub

    Public Overrides Sub Close()
        If _client IsNot Nothing Then
            _client.Stop(-1)
        End If
    End Sub

    ''' <summary>
    ''' An absent or running simulator both let the connect go ahead; only a simulator in some other
    ''' state returns NotConnected.
    ''' </summary>
    Public Overrides Function Connect() As ConnectionResult
        If Simulator IsNot Nothing AndAlso Simulator.State <> CoreThread.ThreadState.Running Then
            Return ConnectionResult.NotConnected
        End If

        If _client Is Nothing Then
            _client = New obroRaClient()
        End If

        ' Start is skipped while the client is already Starting, so the call only waits for the
        ' event that earlier start will set.
        If _client.State <> CoreThread.ThreadState.Running Then
            If _client.State <> CoreThread.ThreadState.Running AndAlso _client.State <> CoreThread.ThreadState.Starting Then
                _clientStartupComplete.Reset()
                If Not _client.Start() Then
                    Return ConnectionResult.NotConnected
                End If
            End If

            ' Up to 10 s; the handler also sets the event on Exited, so the state is checked again
            ' below.
            If Not _clientStartupComplete.WaitOne(10 * 1000) Then
                Return ConnectionResult.NotConnected
            End If
        End If

        ' _client can be Nothing here if it exited or disconnected during the wait.
        If _client Is Nothing OrElse _client.State <> CoreThread.ThreadState.Running Then
            Return ConnectionResult.NotConnected
        End If

        Return ConnectionResult.Connected
    End Function

    ''' <summary>
    ''' Saved so that StartServer picks this recipe on the next start.
    ''' </summary>
    Public Overrides Sub WriteRecipeName(name As String)
        MyBase.WriteRecipeName(name)
        My.Settings.SimulatorRecipe = name
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Sends the command as a GpAscii packet and reads packets until one carries the request's ID,
    ''' logging and skipping any other IDs. Returns True with the text only for a matching GpAscii
    ''' packet; a matching packet of another type returns False without OnDisconnect, while send,
    ''' read and timeout failures raise it.
    ''' </summary>
    Private Function Transact(command As String, ByRef response As String, Optional timeout As Integer = 1000) As Boolean
        If _client Is Nothing OrElse _client.State <> CoreThread.ThreadState.Running Then
            Return False
        End If

        ' The lock keeps a second caller from reading packets that answer the first caller's
        ' request.
        SyncLock _transactLock
            Dim request As GpAsciiPacket = Nothing
            If Not _client.Send(Of GpAsciiPacket, GpAsciiPacketData)(request, New GpAsciiPacketData(command)) Then
                LogHost.Log(Me).Debug($"Failed to post command {command}")
                OnDisconnect(EventArgs.Empty)
                Return False
            End If

            Dim lastPacket As Packet = Nothing
            ' The loop ends only when no packet arrives within 10 s of the previous one.
            While _client.WaitHandle.WaitOne(10000)
                lastPacket = Nothing
                If Not _client.Read(lastPacket) Then
                    LogHost.Log(Me).Debug($"Failed to read response for command {request.Text}")
                    OnDisconnect(EventArgs.Empty)
                    Return False
                End If

                If lastPacket.ID = request.ID Then
                    If lastPacket.Type = PacketTypeValues.GpAscii Then
                        response = CType(lastPacket, GpAsciiPacket).Text
                        Return True
                    End If

                    LogHost.Log(Me).Debug($"Unexpected response type {lastPacket.Type} on command {request.Text}")
                    Return False
                End If

                LogHost.Log(Me).Debug($"Received packet ID {lastPacket.ID}, expected {request.ID}, on command {request.Text}")
            End While

            If lastPacket Is Nothing Then
                LogHost.Log(Me).Debug($"Timed out {request.ID}, command = {command}, no packet received")
            Else
                LogHost.Log(Me).Debug($"Timed out {request.ID}, command = {command}, last received packet ID {lastPacket.ID}")
            End If

            OnDisconnect(EventArgs.Empty)
            Return False
        End SyncLock
    End Function


    ''' <summary>
    ''' Returns Nothing when the transaction fails; otherwise the text is parsed by ParseResponse
    ''' according to responseType.
    ''' </summary>
    Public Overrides Function GetValue(command As String, responseType As ResponseType) As Double()
        Dim response As String = String.Empty
        If Not Transact(command, response) Then
            If _oopsOnlyOnce Then
                _oopsOnlyOnce = False
                LogHost.Log(Me).Debug($"No response to {command}")
            End If
            Return Nothing
        End If
        Return ParseResponse(response, responseType)
    End Function

    ''' <summary>
    ''' The response and the result are discarded; failures show only through the OnDisconnect
    ''' raised in Transact.
    ''' </summary>
    Public Overrides Sub SendCommand(command As String, timeout As Integer)
        Dim response As String = String.Empty
        Transact(command, response, timeout)
    End Sub

    Public Overrides Function CollectGatherData() As GatherDataSample
        ' if the gather data has failed in the simulation, simply
        ' take the last collected data and use it anyway.

        Me._gatherDataSample.Success = True ' now that polling is complete, use whatever was collected
        Me._gatherDataSample.SetSampleCount()
        Return Me._gatherDataSample
    End Function

    ''' <summary>
    ''' Begins an empty sample; the gather list is not sent anywhere, and values arrive through
    ''' SavePolledData.
    ''' </summary>
    Public Overrides Sub StartGathering(gatherList As GatherDataList)
        _gatherDataSample = New NetworkGatherDataSample()
    End Sub

    ''' <summary>
    ''' Writes 0 to p662, the flag IsGatherDataAvailable reads, and discards collected values even
    ''' when the write fails.
    ''' </summary>
    Public Overrides Sub ClearGatherDataAvailable()
        Dim response As String = String.Empty
        If Not Transact("p662=0", response) Then
            LogHost.Log(Me).Debug("NetworkDeviceServer.IsGatherDataAvailable no reponse to p662")
        End If
        _gatherDataSample = New NetworkGatherDataSample
    End Sub

    Public Overrides Function GetGatherSamples(gatherList As GatherDataList, gatherSample As GatherDataSample, sourceType As GatherVariableType, sourceIndex As Integer) As Double()

        ' CType throws InvalidCastException unless the sample is a NetworkGatherDataSample, as
        ' CollectGatherData returns.
        Return CType(gatherSample, NetworkGatherDataSample).GetSamples(sourceType, sourceIndex)
    End Function

    ''' <summary>
    ''' Values are dropped while no sample exists, that is before StartGathering or
    ''' ClearGatherDataAvailable.
    ''' </summary>
    Public Overrides Sub SavePolledData(sourceType As GatherVariableType, sourceIndex As Integer, value As Double)
        If _gatherDataSample IsNot Nothing Then
            _gatherDataSample.SaveData(sourceType, sourceIndex, value)
        End If
    End Sub

    Public Overrides Function IsGatherDataAvailable() As Boolean

        Dim response As String = String.Empty
        If Not Transact("p662", response) Then
            LogHost.Log(Me).Debug("NetworkDeviceServer.IsGatherDataAvailable no reponse to p662")
            Return False
        End If

        ' A reply such as "p662=1" counts as available once trimmed; an empty reply or any other
        ' ending does not.
        Return Not String.IsNullOrEmpty(response) AndAlso response.Trim.EndsWith("=1")
    End Function
End Class

''' <summary>
''' Holds polled values per variable type and index, each list in the order SaveData received them.
''' </summary>
Public Class NetworkGatherDataSample
    Inherits GatherDataSample

    Private ReadOnly _dataCache As Dictionary(Of GatherVariableType, Dictionary(Of Integer, List(Of Double))) = New Dictionary(Of GatherVariableType, Dictionary(Of Integer, List(Of Double)))
    ''' <summary>
    ''' Takes Samples from the length of the first list found, which matches the others when every
    ''' polled variable gets one value per poll; e.g. three polls of two variables give Samples = 3,
    ''' and an empty cache gives 0.
    ''' </summary>
    Public Sub SetSampleCount()
        If _dataCache.Count = 0 Then
            Samples = 0
            Return
        End If

        Dim key = _dataCache.Keys(0)
        Dim incKey = _dataCache(key).Keys(0)
        Samples = _dataCache(key)(incKey).Count
    End Sub

    ''' <summary>
    ''' Returns a new array copied from the list, or Nothing when the type or index was never saved.
    ''' </summary>
    Public Function GetSamples(sourceType As GatherVariableType, sourceIndex As Integer) As Double()
        If _dataCache.Count = 0 Then
            Return Nothing
        End If

        If Not _dataCache.ContainsKey(sourceType) Then
            Return Nothing
        End If

        If Not _dataCache(sourceType).ContainsKey(sourceIndex) Then
            Return Nothing
        End If

        Return _dataCache(sourceType)(sourceIndex).ToArray
    End Function


    ''' <summary>
    ''' Creates the inner dictionary and list on first use of a type or index, then appends the
    ''' value.
    ''' </summary>
    Public Sub SaveData(sourceType As GatherVariableType, sourceIndex As Integer, value As Double)
        If Not _dataCache.ContainsKey(sourceType) Then
            _dataCache.Add(sourceType, New Dictionary(Of Integer, List(Of Double)))
        End If

        If Not _dataCache(sourceType).ContainsKey(sourceIndex) Then
            _dataCache(sourceType).Add(sourceIndex, New List(Of Double))
        End If

        _dataCache(sourceType)(sourceIndex).Add(value)
    End Sub

End Class
