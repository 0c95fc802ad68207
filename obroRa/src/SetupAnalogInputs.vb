' Exposes analog input setup as a list of Input entries, each reading its ID, description, type
' and span from GlobalAiObj at its own position, not holding copies. The private AnalogInput
' property, marked to persist under AnalogInputSetup, appends a new entry on every read, and
' _aiCountMinusOne follows the last index. FauxVar holds only a user value and a pending user
' value.
Imports obroRa.XML

Public Class SetupAnalogInputs
    Public Class Input
        ''' <summary>
        ''' Position of this entry in GlobalAiObj, fixed when the entry is made.
        ''' </summary>
        Private ReadOnly _index As Integer

        Public Sub New(index As Integer)
            _index = index
        End Sub

        <MemberPersists("AnalogInputSetup")>
        Public ReadOnly Property AiID As Integer
            Get
                Return GlobalAiObj.AiID(_index)
            End Get
        End Property

        <MemberPersists("AnalogInputSetup")>
        Public ReadOnly Property description As String
            Get
                Return GlobalAiObj.Description(_index)
            End Get
        End Property

        <MemberPersists("AnalogInputSetup")>
        Public ReadOnly Property Type As AiObject.AiIoVar(Of Integer)
            Get
                Return GlobalAiObj._type(_index)
            End Get
        End Property

        <MemberPersists("AnalogInputSetup")>
        Public ReadOnly Property span As AiObject.AiSpanVar
            Get
                Return GlobalAiObj._span(_index)
            End Get
        End Property
    End Class

    Public Class FauxVar(Of T)
        Public Property UserValue As T
        Public Property PendingUserValue As T

        Public Sub Initialize(value As T)
            UserValue = value
            PendingUserValue = value
        End Sub
    End Class

    ''' <summary>
    ''' Starts at -1 in both values, meaning no inputs; only the pending value follows later
    ''' additions.
    ''' </summary>
    Public Property _aiCountMinusOne As FauxVar(Of Integer) = New FauxVar(Of Integer)
    Private inputs As List(Of Input) = New List(Of Input)

    ''' <summary>
    ''' ID and _aiID return the same value; both throw for an index outside the list.
    ''' </summary>
    Default Public ReadOnly Property ID(index As Integer) As Integer
        Get
            Return inputs(index).AiID
        End Get
    End Property

    Public ReadOnly Property _aiID(index As Integer) As Integer
        Get
            Return inputs(index).AiID
        End Get
    End Property

    Public ReadOnly Property _type(index As Integer) As AiObject.AiIoVar(Of Integer)
        Get
            Return inputs(index).Type
        End Get
    End Property

    Public ReadOnly Property _span(index As Integer) As AiObject.AiSpanVar
        Get
            Return inputs(index).span
        End Get
    End Property

    Public ReadOnly Property Description(index As Integer) As String
        Get
            Return inputs(index).description
        End Get
    End Property

    <MemberPersists("AnalogInputSetup")>
    Private ReadOnly Property AnalogInput As Input
        Get
            ' The new entry takes the current count as its index, so entries are numbered in order
            ' of reads: after the third read they are 0, 1 and 2, and
            ' _aiCountMinusOne.PendingUserValue is 2.
            Dim input = New Input(inputs.Count)
            inputs.Add(input)
            _aiCountMinusOne.PendingUserValue = inputs.Count - 1
            Return input
        End Get
    End Property

    Public Sub New()
        _aiCountMinusOne.Initialize(-1)
    End Sub
End Class
