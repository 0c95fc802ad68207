' A committable variable whose pending writes are queued on the shared IoVarDelayedUpdater;
' HasSetupChanges counts its edits as IO changes.
Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Core.UI

Imports System
Imports System.Collections.Generic

Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.Extensions
Imports obroRa.XML

Public Class IoVar(Of T As IComparable)
    Inherits CommittableVar(Of T)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal isReadOnly As Boolean)
        MyBase.New(isReadOnly)
    End Sub
	''' <summary>
	''' Persisted as a write-only attribute carrying the process name.
	''' </summary>
	<MemberPersists(IsAttribute := True, IsWriteOnly := True)> Public ReadOnly Property PAddress As String
		Get
			Return ProcessName
		End Get
	End Property


    ''' <summary>
    ''' A fresh device value first drops any write still queued for this variable.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal value As T)
        IoVarDelayedUpdater.TheUpdater.Remove(Me)
        MyBase.Initialize(value)
    End Sub

	Protected Overrides Sub AddToUpdateList()
		IoVarDelayedUpdater.TheUpdater.Update(Me)
	End Sub

	Protected Overrides Sub RemoveFromUpdateList()
		IoVarDelayedUpdater.TheUpdater.Remove(Me)
	End Sub
End Class
