' Tracks process values in three forms: the value confirmed by the device (IoValue), the value
' waiting to be written (PendingIoValue), and a user-facing pair (UserValue and PendingUserValue)
' that differ while an edit is uncommitted. Every instance registers itself in one shared list
' guarded by one shared lock. The static HasUserChanges, HasSetupChanges, ResetPendingUserValues
' and Commit methods walk that list. Commit pushes each edited PendingUserValue into
' PendingIoValue, whose setter queues the variable on the setup updater and on a subclass update
' list. When the device later reports back, Initialize (directly or through UpdateToCurrent) moves
' the value into IoValue.
imports RALBETO.Framework.Core.Core
Imports RALBETO.Framework.Core.Extensions
Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Core.UI

Imports System
Imports System.Collections.Generic
Imports System.Reflection
Imports Splat
Imports obroRa.XML

Public MustInherit Class CommittableVarBase
	Implements Splat.IEnableLogger

	Public Enum UpdateClass
		CanConcatenate = 0
		CannotConcatenate = 1
		MustBeLast = 2
	End Enum

	''' <summary>
	''' Shared by every variable and by the delayed updaters. SyncLock is reentrant, so a setter
	''' called on the same thread from a locked static method does not deadlock.
	''' </summary>
	Friend Shared _committableVarLock As New Object
	''' <summary>
	''' Holds every constructed instance until Disengage removes it, so registered variables stay
	''' reachable through this list.
	''' </summary>
	Private Shared _committableVarList As New List(Of CommittableVarBase)
       ''' <summary>
       ''' Read only by Initialize. When False, the first value received sets UserValue but leaves
       ''' PendingUserValue untouched, so an earlier loaded pending value shows up as a user change.
       ''' </summary>
       Public Shared RegularUpdate As Boolean = True

	Public UpdateType As UpdateClass = UpdateClass.CanConcatenate

	Private _processName As String = String.Empty
	Public Overridable Property ProcessName() As String
		Get
			Return _processName
		End Get
		Set(ByVal value As String)
			_processName = value
		End Set
	End Property

	''' <summary>
	''' Returns True if any registered variable has an uncommitted edit. The loop does not stop at
	''' the first hit, so every difference gets a debug line. Current and pending values are read by
	''' reflection because the base class has no typed access to them.
	''' </summary>
	Public Shared Function HasUserChanges() As Boolean
		SyncLock _committableVarLock
			Dim result As Boolean = False

			For Each cv As CommittableVarBase In _committableVarList
				If cv.HasUserChange Then
					Dim cvType As Type = cv.GetType

					Dim objectName As String
					If String.IsNullOrWhiteSpace(cv.ProcessName) Then
						objectName = String.Format("unnamed {0} variable", cvType)
					Else
						objectName = cv.ProcessName
					End If

					Dim valueString As String
					Dim propInfoValue As PropertyInfo = cvType.GetProperty("UserValue")
					Dim piPendingValue As PropertyInfo = cvType.GetProperty("PendingUserValue")
					If propInfoValue Is Nothing OrElse piPendingValue Is Nothing Then
						valueString = "values unknown"
					Else
						valueString = String.Format("current = {0}", propInfoValue.GetValue(cv))
						valueString &= String.Format(", pending = {0}", piPendingValue.GetValue(cv))
					End If

                       cv.Log.Debug(String.Format("Difference detected on {0}, {1}", objectName, valueString))
					result = True
				End If
			Next

			Return result
		End SyncLock
	End Function

       ''' <summary>
       ''' Classifies uncommitted edits: None if there are none, HasIoChange as soon as one belongs
       ''' to an IoVar or AiDescription type, and otherwise HasNonIoChange. For example, an edited
       ''' non-IO variable followed by an edited IoVar(Of Integer) gives HasIoChange. The loop exits
       ''' there, so later variables are neither checked nor logged.
       ''' </summary>
       Public Shared Function HasSetupChanges(ByVal setup As Setup) As SetupChange
           Dim result As SetupChange = SetupChange.None
           Dim ioVarTypeBase As Type = GetType(IoVar(Of ))
           Dim aiDescriptionTypeBase As Type = GetType(QParameters.AiDescription)
           SyncLock _committableVarLock

               For Each cv As CommittableVarBase In _committableVarList
                   If cv.HasUserChange = False Then
                       Continue For
                   End If

                   Dim cvType As Type = cv.GetType

                   Dim objectName As String
                   Dim cvTypeLocal As Type = cv.GetType

                   If String.IsNullOrWhiteSpace(cv.ProcessName) Then
                       objectName = String.Format("unnamed {0} variable", cvTypeLocal)
                   Else
                       objectName = cv.ProcessName
                   End If

                   Dim valueString As String
                   Dim propInfoValue As PropertyInfo = cvTypeLocal.GetProperty("UserValue")
                   Dim piPendingValue As PropertyInfo = cvTypeLocal.GetProperty("PendingUserValue")
                   If propInfoValue Is Nothing OrElse piPendingValue Is Nothing Then
                       valueString = "values unknown"
                   Else
                       valueString = String.Format("current = {0}", propInfoValue.GetValue(cv))
                       valueString &= String.Format(", pending = {0}", piPendingValue.GetValue(cv))
                   End If

                   cv.Log.Debug(String.Format("Difference detected on {0} object {1}, {2}", cvType, objectName, valueString))

                   If IsSubclassOfRawGeneric(ioVarTypeBase, cvType) OrElse aiDescriptionTypeBase.IsAssignableFrom(cvType) Then
                       result = SetupChange.HasIoChange
                       Exit For
                   Else
                       result = SetupChange.HasNonIoChange
                   End If
               Next
           End SyncLock

           Return result
       End Function

       ''' <summary>
       ''' Walks test's base-type chain, using the element type for arrays, and compares each open
       ''' generic definition with generic. A class inheriting IoVar(Of Single) matches IoVar(Of )
       ''' at its first base type. The walk stops at Object or Nothing.
       ''' </summary>
       Private Shared Function IsSubclassOfRawGeneric(ByVal generic As Type, ByVal test As Type) As Boolean
           If test.IsArray Then
               test = test.GetElementType
           End If

           While test IsNot Nothing AndAlso test <> GetType(Object)
               Dim cur As Type = If(test.IsGenericType, test.GetGenericTypeDefinition(), test)

               If generic = cur Then
                   Return True
               End If

               test = test.BaseType
           End While

           Return False
       End Function

       Public Enum SetupChange
           None
           HasNonIoChange
           HasIoChange
       End Enum

	Public Shared ReadOnly Property VarCount() As Integer
		Get
			Return _committableVarList.Count
		End Get
	End Property

	Public Shared Sub ResetPendingUserValues()
		SyncLock _committableVarLock
               ' The early return also avoids indexing element 0 of an empty list just to get a
               ' logger.
               If _committableVarList.Count = 0 Then Return

               _committableVarList(0).Log.Debug(String.Format("Resetting {0} variables", _committableVarList.Count))
               ' Enumerates a snapshot because setters and event handlers run by this loop can
               ' change the list on this thread. The Contains check skips variables disengaged in
               ' the meantime.
               For Each cv In New List(Of CommittableVarBase)(_committableVarList)
                   If _committableVarList.Contains(cv) Then
                       cv.ResetPendingUserValue()
                   End If
               Next
		End SyncLock
	End Sub

	''' <summary>
	''' When False, a changed pending IO value neither marks the recipe for saving nor goes to the
	''' setup updater, but it is still added to the update list.
	''' </summary>
	Public Overridable Property TriggerSave As Boolean = True

	Public Shared Sub Commit()
		SyncLock _committableVarLock
			' Uses the same snapshot-and-Contains pattern as ResetPendingUserValues, since
			' CommitValue runs setters that raise events.
			For Each cv In New List(Of CommittableVarBase)(_committableVarList)
				If _committableVarList.Contains(cv) Then
					cv.CommitValue()
				End If
			Next
		End SyncLock
	End Sub

	Public MajorIndex As Integer = -1
	Public MinorIndex As Integer = -1

       Public MustOverride ReadOnly Property BaseType() As Type

       Public MustOverride ReadOnly Property HasUserChange() As Boolean
       Protected MustOverride Sub ResetPendingUserValue()
	Public MustOverride Function ToIoString() As String
	Public MustOverride Sub UpdateToCurrent()
	Protected MustOverride Sub CommitValue()
	Protected MustOverride Sub AddToUpdateList()
	Protected MustOverride Sub RemoveFromUpdateList()
	Public MustOverride Sub SetUserValue(ByVal value As Object)

	''' <summary>
	''' Every instance, including subclasses, registers itself here, and only Disengage unregisters
	''' it.
	''' </summary>
	Protected Sub New()
		SyncLock _committableVarLock
			_committableVarList.Add(Me)
		End SyncLock
	End Sub

	''' <summary>
	''' Removes the variable from the subclass update list first, then from the shared registry.
	''' Both steps check Contains before removing, so a repeated call finds nothing to remove.
	''' </summary>
	Public Sub Disengage()
		RemoveFromUpdateList()

		SyncLock _committableVarLock
			If _committableVarList.Contains(Me) Then
				_committableVarList.Remove(Me)
			End If
		End SyncLock
	End Sub

	Protected Sub FirePendingValueChanged(ByVal sender As Object, ByVal e As EventArgs)
		RaiseEvent PendingValueChanged(sender, e)
	End Sub

       ''' <summary>
       ''' Shared across all instances; sender identifies which variable changed.
       ''' </summary>
       Public Shared Event PendingValueChanged(ByVal sender As Object, ByVal e As EventArgs)
   End Class

Public MustInherit Class CommittableVar(Of T As IComparable)
	Inherits CommittableVarBase

	''' <summary>
	''' Set once in the constructor. A read-only variable discards user edits on Commit instead of
	''' writing them.
	''' </summary>
	Private ReadOnly _readOnly As Boolean
	Private _ioValue As T
	Private _pendingIoValue As T
	Private _userValue As T
	Private _pendingUserValue As T
	''' <summary>
	''' True until the first Initialize, which then also seeds UserValue.
	''' </summary>
	Private _initialSetIoValue As Boolean = True

	Public Sub New(Optional ByVal isReadOnly As Boolean = False)
		_readOnly = isReadOnly
	End Sub

	Public Overridable ReadOnly Property IoValue() As T
		Get
			Return _ioValue
		End Get
	End Property

	''' <summary>
	''' Acts only when the new value differs from the current pending one. It refreshes UserValue
	''' from the IO value and, if no user edit was in progress, realigns PendingUserValue so no
	''' phantom edit appears. The change is treated as a write only when the value also differs from
	''' the confirmed IoValue. In that case the recipe is flagged for saving, enum values are
	''' mirrored as Single into the controller's _Typevar, and the variable is queued on both
	''' updaters.
	''' </summary>
	Public Overridable Property PendingIoValue() As T
		Get
			Return _pendingIoValue
		End Get
		Set(ByVal value As T)
			SyncLock _committableVarLock
				If IsDifferent(_pendingIoValue, value) Then
					_pendingIoValue = value
					' Captured before UserValue changes, because HasUserChange compares UserValue
					' with PendingUserValue.
					Dim hadNoUserChange As Boolean = Not HasUserChange
					UserValue = IoToUserValue(value)
					If hadNoUserChange Then
						ResetPendingUserValue()
					End If
					If IsDifferent(_ioValue, value) Then
						If TriggerSave Then
							Globals.MustSaveActiveRecipe()
							If IoValue IsNot Nothing AndAlso IoValue.GetType().IsEnum Then
								Globals.Controller._Typevar.Initialize(CSng([Enum].Parse(IoValue.GetType(), IoValue.ToString())))
								Globals.Controller._Typevar.PendingIoValue = CSng([Enum].Parse(PendingIoValue.GetType(), PendingIoValue.ToString()))
								Globals.Controller._Typevar.ProcessName = ProcessName
							End If
							SetupUpdater.TheUpdater.Update(Me)
						End If
						AddToUpdateList()
						FirePendingValueChanged(Me, New EventArgs())
					End If
				End If
			End SyncLock
		End Set
	End Property

	Public Overridable Property UserValue() As T
		Get
			Return _userValue
		End Get
		Protected Set(ByVal value As T)
			_userValue = value
		End Set
	End Property

	''' <summary>
	''' Setting this starts a user edit. The shared event fires only when the result differs from
	''' UserValue.
	''' </summary>
	Public Overridable Property PendingUserValue() As T
		Get
			Return _pendingUserValue
		End Get
		Set(ByVal value As T)
			_pendingUserValue = value
			If HasUserChange Then
				FirePendingValueChanged(Me, New EventArgs())
			End If
		End Set
	End Property

	''' <summary>
	''' Saving writes ToString, which is the pending user value. Loading sets PendingUserValue, so a
	''' loaded value is an uncommitted edit until Commit.
	''' </summary>
	<MemberPersists(SuppressElement := True, IsClassValue := True)> Public Overridable Property PersistentValue() As String
		Get
			Return ToString()
		End Get
		Set(ByVal value As String)
			PendingUserValue = RALBETO.Framework.Core.Serializer.FromFile(Of T)(value)
		End Set
	End Property

	''' <summary>
	''' Returns the value unchanged by default; subclasses override this pair to convert between IO
	''' and user representations.
	''' </summary>
	Protected Overridable Function IoToUserValue(ByVal value As T) As T
		Return value
	End Function

	Protected Overridable Function UserToIoValue(ByVal value As T) As T
		Return value
	End Function

	Public Overrides ReadOnly Property BaseType() As Type
		Get
			Return GetType(T)
		End Get
	End Property

	Public Overrides ReadOnly Property HasUserChange() As Boolean
		Get
			Return IsDifferent(UserValue, PendingUserValue)
		End Get
	End Property

	Protected Overrides Sub ResetPendingUserValue()
		PendingUserValue = UserValue
	End Sub

	''' <summary>
	''' Called by the static Commit and does nothing without an edit. A read-only variable drops the
	''' edit. Otherwise the converted value goes through the PendingIoValue setter, which queues the
	''' write.
	''' </summary>
	Protected Overrides Sub CommitValue()
		If IsDifferent(UserValue, PendingUserValue) Then
			If _readOnly Then
				PendingUserValue = UserValue
			Else
				PendingIoValue = UserToIoValue(PendingUserValue)
			End If
		End If
	End Sub

	Public Overrides Sub SetUserValue(ByVal value As Object)
		' CType throws when value cannot be converted to T.
		PendingUserValue = CType(value, T)
	End Sub

	''' <summary>
	''' Null-aware comparison. For string types, Nothing equals an empty string (Nothing against ""
	''' gives False). For other types, Nothing differs from any value. Single values use a relative
	''' tolerance.
	''' </summary>
	Protected Shared Function IsDifferent(ByVal a As T, ByVal b As T) As Boolean
		If Globals.IsString(GetType(T)) Then
			If a Is Nothing Then
				If b Is Nothing Then
					Return False
				Else
					Return b.ToString().Length > 0
				End If
			ElseIf b Is Nothing Then
				Return a.ToString().Length > 0
			Else
				Return a.CompareTo(b) <> 0
			End If
		Else
			If a Is Nothing Then
				Return b IsNot Nothing
			ElseIf b Is Nothing Then
				Return True
			ElseIf GetType(T) Is GetType(Single) Then
				Return IsSingleDifferent(DirectCast(CObj(a), Single), DirectCast(CObj(b), Single))
			Else
				Return a.CompareTo(b) <> 0
			End If
		End If
	End Function

	Private Shared Function IsSingleDifferent(ByVal a As Single, ByVal b As Single) As Boolean
		If a = b Then
			Return False
		Else
			' The tolerance is relative to the larger magnitude. For 100 and 100.005 the relative
			' difference is about 0.00005, under 0.0001, so they count as equal. The a = b check
			' above keeps 0 against 0 from dividing zero by zero.
			Dim relativeDifference As Single = Math.Abs(a - b) / Math.Max(Math.Abs(a), Math.Abs(b))
			If relativeDifference < 0.0001 Then
				Return False
			Else
				Return a.CompareTo(b) <> 0
			End If
		End If
	End Function

	''' <summary>
	''' Accepts a value read from the device. If a write is outstanding (IoValue differs from
	''' PendingIoValue), only IoValue changes, so the pending write survives. Otherwise
	''' PendingIoValue follows. Because _ioValue is already set, the setter sees no difference from
	''' IoValue and queues no write.
	''' </summary>
	Public Overridable Sub Initialize(ByVal value As T)
		SyncLock _committableVarLock
			Dim updatePending As Boolean = _initialSetIoValue OrElse Not IsDifferent(_ioValue, _pendingIoValue)
			_ioValue = value
			If updatePending Then
				If _initialSetIoValue Then
					_initialSetIoValue = False
					UserValue = IoToUserValue(value)
					If RegularUpdate Then
						ResetPendingUserValue()
					End If
				End If
				PendingIoValue = value
			End If
		End SyncLock
	End Sub

	Public Overrides Sub UpdateToCurrent()
		' Confirms the pending IO value as written. Initialize stores it as IoValue, and since the
		' pending value then equals IoValue, nothing further is queued.
		Initialize(_pendingIoValue)
	End Sub

	Public Overrides Function ToString() As String
		' Falls back to the committed user value, then to an empty string when both are Nothing.
		If _pendingUserValue IsNot Nothing Then
			Return _pendingUserValue.ToString()
		ElseIf _userValue IsNot Nothing Then
			Return _userValue.ToString()
		Else
			Return String.Empty
		End If
	End Function

	Public Overrides Function ToIoString() As String
		' Serialises the pending IO value, not the confirmed one.
		Return RALBETO.Framework.Core.Serializer.ToIo(Of T)(PendingIoValue)
	End Function

	Public Sub Dump()
	End Sub
End Class
