''' <summary>
''' Manage errors generated in sequences
''' </summary>
Public Class SequenceErrorManager
  ' The selection of -1 for the index key has to do with how we plug error messages into the status bar process.
  ' At present, I'm not going to encode the motor index into the fault message
  Private ReadOnly _motorLookup As Dictionary(Of Integer, MotorErrors)

  Public Sub New()
    _motorLookup = New Dictionary(Of Integer, MotorErrors)
  End Sub

  Public Sub ValidateSequence()
    For iMotor As Integer = 0 To Globals.giNumMotorsMinusOne
      ValidateSequence(iMotor)
    Next
  End Sub

  ''' <summary>
  '''   Verify that a given motor's sequence is valid 
  ''' </summary>
  ''' <param name="iMotor">One of IMOT_*, NOT a constant (e.g. SAMPLE_STAGE, etc.)</param>
  ''' <remarks>
  '''   Because of how the status bar control works, we have to have the user
  '''   acknowledge changes one at a time.  
  ''' </remarks>
  Public Sub ValidateSequence(iMotor As Integer)
    ' A loop to handle motor named constants
    Dim motorIndices As Integer() = New Integer() {-1, iMotor}
    ' First, get the error status
    Dim nonOSItemErrors = Globals.Controller.ValidateSequenceSteps(iMotor)
    ' If there the motor has no errors, there's no need to compare the tables
    If nonOSItemErrors Is Nothing Then
      ' With no errors, the motor's entry and the shared -1 entry are both cleared, and their
      ' status bar messages are removed.
      For Each iMotorIndex In motorIndices
        If _motorLookup.ContainsKey(iMotorIndex) Then
          _motorLookup.Item(iMotorIndex).RemoveAllErrorMessages()
          _motorLookup.Remove(iMotorIndex)
        End If
      Next
    Else
      For Each iMotorIndex In motorIndices
        If _motorLookup.ContainsKey(iMotorIndex) Then
          ' Marks every posted error unvisited. TestAndAddErrorMessage re-marks the ones still
          ' reported, and PurgeOldAlarms removes the rest, so these three steps must run in this
          ' order.
          _motorLookup.Item(iMotorIndex).PrepareUpdate()
        End If
      Next

      For Each iStepErrors In nonOSItemErrors
        Dim iMot As Integer
        For Each itemErrors In iStepErrors.Value
          For Each errorCode In itemErrors.Value
            ' Errors reported under step key -1 are filed under the shared -1 entry instead of
            ' under this motor.
            iMot = If(iStepErrors.Key = -1, -1, iMotor)
            If Not _motorLookup.ContainsKey(iMot) Then
              _motorLookup.Add(iMot, New MotorErrors)
            End If
            _motorLookup.Item(iMot).TestAndAddErrorMessage(iStepErrors.Key, itemErrors.Key, errorCode, iMot)
          Next
        Next
      Next
      For Each iMotorIndex In motorIndices
        ' An entry that ends up empty is removed, so HasErrors depends only on key count.
        If _motorLookup.ContainsKey(iMotorIndex) AndAlso _motorLookup(iMotorIndex).PurgeOldAlarms() Then
          _motorLookup.Remove(iMotorIndex)
        End If
      Next
    End If
  End Sub

  Public Function HasErrors() As Boolean
    ' Entries are removed once empty, so any remaining key means at least one posted error.
    Return _motorLookup.Count > 0
  End Function

  Public Function HasStepError(iMotor As Integer, nStep As Integer) As Boolean
    ' Any error in the shared -1 entry marks every step of every motor as in error.
    If _motorLookup.ContainsKey(-1) Then Return True  ' Original code didn't look for motor index -1
    ' Return false if the motor is not in _motorLookup
    If Not _motorLookup.ContainsKey(iMotor) Then Return False
    Return _motorLookup(iMotor).HasError(nStep)
  End Function

  Public Sub RemoveAllErrorMessages()
    ' Starts at -1 so the shared entry is cleared too.
    For iMot As Integer = -1 To Globals.giNumMotorsMinusOne
      RemoveAllErrorMessages(iMot)
    Next
  End Sub

  Public Sub RemoveAllErrorMessages(iMotor As Integer)
    If _motorLookup.ContainsKey(iMotor) Then
      _motorLookup.Item(iMotor).RemoveAllErrorMessages()
      _motorLookup.Remove(iMotor)
    End If
  End Sub

  ''' <summary>
  '''   Find and cache problems with a given motor's sequence
  ''' </summary>
  Private Class MotorErrors
    ''' <summary>
    ''' Nested by step, then item class, then error code. Each leaf owns exactly one persistent
    ''' status bar message.
    ''' </summary>
    Private _postedErrorMessages As New Dictionary(Of Integer, Dictionary(Of SSE.ItemClass, Dictionary(Of MotorParameters.SSError, ErrorInfo)))

    Public Function HasError(nStep As Integer) As Boolean
      Return _postedErrorMessages.ContainsKey(nStep)
    End Function

    Public Sub PrepareUpdate()
      For Each iStep In _postedErrorMessages.Keys
        For Each itemCls In _postedErrorMessages.Item(iStep).Keys
          For Each info As ErrorInfo In _postedErrorMessages.Item(iStep).Item(itemCls).Values
            info.Visited = False
          Next
        Next
      Next
    End Sub

    ''' <summary>
    ''' Scan error list for removed errors
    ''' </summary>
    ''' <returns>true if no errors remain</returns>
    Public Function PurgeOldAlarms() As Boolean
      ' The keys are copied to arrays because removing from a Dictionary while enumerating its
      ' Keys throws InvalidOperationException.
      For Each iStep In _postedErrorMessages.Keys.ToArray()
        For Each itemCls In _postedErrorMessages.Item(iStep).Keys.ToArray()
          For Each errorCode In _postedErrorMessages.Item(iStep).Item(itemCls).Keys.ToArray()
            If Not _postedErrorMessages.Item(iStep).Item(itemCls).Item(errorCode).Visited Then
              ucStatusBar.RemovePersistentMessage(_postedErrorMessages.Item(iStep).Item(itemCls).Item(errorCode).ID)
              _postedErrorMessages.Item(iStep).Item(itemCls).Remove(errorCode)
            End If
          Next
          If _postedErrorMessages.Item(iStep).Item(itemCls).Count = 0 Then
            _postedErrorMessages.Item(iStep).Remove(itemCls)
          End If
        Next
        If _postedErrorMessages.Item(iStep).Count = 0 Then
          _postedErrorMessages.Remove(iStep)
        End If
      Next
      ' True tells the caller to drop this motor's entry.
      Return _postedErrorMessages.Count = 0
    End Function

    Public Sub RemoveAllErrorMessages()
      ' Nothing is removed inside the loops; Clear runs afterwards, so enumerating live keys is
      ' allowed here.
      For Each iStep In _postedErrorMessages.Keys
        For Each itemCls In _postedErrorMessages.Item(iStep).Keys
          For Each msg In _postedErrorMessages.Item(iStep).Item(itemCls).Keys
            ucStatusBar.RemovePersistentMessage(_postedErrorMessages.Item(iStep).Item(itemCls).Item(msg).ID)
          Next
        Next
      Next
      _postedErrorMessages.Clear()
    End Sub

    Private Class ErrorInfo

      Public Sub New(messageId As Integer)
        Me.ID = messageId
        ' New entries start as visited so the purge in the same pass keeps them.
        Me.Visited = True
      End Sub

      Public Visited As Boolean

      Public ReadOnly ID As Integer

    End Class

    ''' <summary>
    ''' Add an error message
    ''' </summary>
    Public Sub TestAndAddErrorMessage(iStep As Integer, itemCls As SSE.ItemClass, errorCode As MotorParameters.SSErrorWithParameters, iMotor As Integer)
      If Not _postedErrorMessages.ContainsKey(iStep) Then
        _postedErrorMessages.Add(iStep, New Dictionary(Of SSE.ItemClass, Dictionary(Of MotorParameters.SSError, ErrorInfo)))
      End If
      If Not _postedErrorMessages.Item(iStep).ContainsKey(itemCls) Then
        _postedErrorMessages.Item(iStep).Add(itemCls, New Dictionary(Of MotorParameters.SSError, ErrorInfo))
      End If
      ' Entries are keyed by SSError alone. A repeat with different parameters keeps the first
      ' message instead of posting a new one.
      If Not _postedErrorMessages.Item(iStep).Item(itemCls).ContainsKey(errorCode.SSError) Then
        Dim message = Globals.Controller.EncodeError(iStep, itemCls, errorCode, iMotor)
        ' The ID returned by the status bar is kept so the message can be removed later.
        _postedErrorMessages.Item(iStep).Item(itemCls).Add(errorCode.SSError, New ErrorInfo(ucStatusBar.PostPersistentMessage(message)))
      Else
        _postedErrorMessages.Item(iStep).Item(itemCls).Item(errorCode.SSError).Visited = True
      End If
    End Sub

    ''' <summary>
    ''' Remove the error message we created earlier if it exists
    ''' </summary>
    ''' <remarks>
    ''' At present, this function is never called
    ''' </remarks>
    Private Sub RemoveErrorMessage(iStep As Integer, itemCls As SSE.ItemClass, errorCode As MotorParameters.SSErrorWithParameters)
      If _postedErrorMessages.ContainsKey(iStep) Then
        If _postedErrorMessages.Item(iStep).ContainsKey(itemCls) Then
          If _postedErrorMessages.Item(iStep).Item(itemCls).ContainsKey(errorCode.SSError) Then
            ucStatusBar.RemovePersistentMessage(_postedErrorMessages.Item(iStep).Item(itemCls).Item(errorCode.SSError).ID)
            _postedErrorMessages.Item(iStep).Item(itemCls).Remove(errorCode.SSError)
          End If
        End If
      End If
    End Sub

  End Class

End Class
