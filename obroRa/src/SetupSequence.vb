' Holds the eight setup steps of one motor, with the step count taken from the controller's
' per-motor step variable. GetArraySize tells the persistence layer how many of those eight
' entries belong to the array.
Imports System
Imports System.Reflection
imports System.Runtime.CompilerServices
Imports RALBETO.Framework.Core.Core
Imports RALBETO.Framework.Core.MathLibrary
Imports RALBETO.Framework.Core.UI
imports RALBETO.Framework.Plotting
imports obroRa.Enumerations
Imports RALBETO.Framework.Threading
Imports System.Windows.Forms
Imports obroRa.XML


Public Class SetupSequence
    Implements IGetArraySize

    <MemberPersists(IsReadOnly := True, IsMotorValue := True)> Public _iMotor As Integer
    <MemberPersists(IsAttribute := True, IsWriteOnly := True)> Public ReadOnly Property PAddress As String
        Get
            Return Globals.Controller._ss_num_steps(_iMotor).ProcessName
        End Get
    End Property
    <MemberPersists(IsAttribute := True, IsWriteOnly := True)> Public ReadOnly Property Steps As IoVar(Of Integer)
        Get
            Return Globals.Controller._ss_num_steps(_iMotor)
        End Get
    End Property
    <MemberPersists(SuppressElement := True)> <ArrayIndex("Steps")> Public ReadOnly SequenceSteps() As SetupStep

    Public Sub New(ByVal iMotor As Integer)
        ' ReDim with upper bound 7 gives eight slots, indices 0 to 7.
        ReDim SequenceSteps(7)
        _iMotor = iMotor
        For i As Integer = 0 To SequenceSteps.Length - 1
            SequenceSteps(i) = New SetupStep(iMotor, i)
        Next
    End Sub

    Public Function GetArraySize(ByVal memberInfo As MemberInfo) As Integer Implements IGetArraySize.GetArraySize
        If GetArraySizeSupport.IsArraySupported("|SequenceSteps|", memberInfo) Then
            ' Uses the pending user value, so an uncommitted step count already sets the size; for
            ' example, 3 means entries 0 to 2.
            Return Globals.Controller._ss_num_steps(_iMotor).PendingUserValue
        End If
        ' Any other member is rejected.
        Throw New ArrayNotSupportedException(Me, memberInfo)
    End Function
End Class
