''' <summary>
''' SensitivityData represents a pair of PID target values
''' </summary>
''' <remarks>
''' Because the target values can change dynamically as the move progresses, this is a dialect of PID parameters
'''    that is specific to sensitivity settings. The terminology is specific to sensitivity tuning.
''' </remarks>
Public Class SensitivityData
  Private _values(5) As Single

  ''' <summary>
  ''' These shared instances have public setters, so changing one changes it for every user. Copy
  ''' with New SensitivityData(src) before editing.
  ''' </summary>
  Public Shared ReadOnly DefaultValue As New SensitivityData(2, 0, 0)
  Public Shared ReadOnly Low As New SensitivityData(0.8, 0, 0)
  Public Shared ReadOnly Medium As New SensitivityData(1.0, 0, 0)
  Public Shared ReadOnly High As New SensitivityData(1.5, 0, 0)

  ''' <summary>
  ''' Proportion target at the start of the step
  ''' </summary>
  ''' <remarks>
  ''' 0.0 is closed loop; 1.0 is open loop
  ''' </remarks>
  Public Property StartP As Single
    Get
      Return Me(0)
    End Get
    Set(value As Single)
      Me(0) = value
    End Set
  End Property

  ''' <summary>
  ''' Integral target at the start of the step
  ''' </summary>
  Public Property StartI As Single
    Get
      Return Me(1)
    End Get
    Set(value As Single)
      Me(1) = value
    End Set
  End Property

  ''' <summary>
  ''' Derivative target at the start of the step
  ''' </summary>
  Public Property StartD As Single
    Get
      Return Me(2)
    End Get
    Set(value As Single)
      Me(2) = value
    End Set
  End Property

  ''' <summary>
  ''' Proportional target at the end of the step
  ''' </summary>
  Public Property EndP As Single
    Get
      Return Me(3)
    End Get
    Set(value As Single)
      Me(3) = value
    End Set
  End Property

  ''' <summary>
  ''' Integral target at the end of the step
  ''' </summary>
  Public Property EndI As Single
    Get
      Return Me(4)
    End Get
    Set(value As Single)
      Me(4) = value
    End Set
  End Property

  ''' <summary>
  ''' Derivative target at the end of the step
  ''' </summary>
  Public Property EndD As Single
    Get
      Return Me(5)
    End Get
    Set(value As Single)
      Me(5) = value
    End Set
  End Property

  ''' <summary>
  ''' Access to individual members via integers
  ''' </summary>
  Default Public Property Values(index As Integer) As Single
    Get
      ' Any index outside 0 to 5 throws IndexOutOfRangeException.
      Return _values(index)
    End Get
    Set(value As Single)
      _values(index) = value
    End Set
  End Property

  ''' <summary>
  ''' Get the default value.
  ''' </summary>
  Public Shared ReadOnly Property [Default] As SensitivityData
    Get
      Return DefaultValue
    End Get
  End Property

  ''' <summary>
  ''' Store the input values into both the start and end sensitivities
  ''' </summary>
  Public Sub New(defaultP As Single, defaultI As Single, defaultD As Single)
    ' Start and end get the same values, so the targets stay constant across the step.
    StartP = defaultP
    StartI = defaultI
    StartD = defaultD
    EndP = defaultP
    EndI = defaultI
    EndD = defaultD
  End Sub

  ''' <summary>
  ''' Constructor for sequence storage
  ''' </summary>
  ''' <param name="iStep">Step index for move data</param>
  ''' <param name="iMotor">Motor of move data</param>
  ''' <remarks>Uses the pending user value (not the CSV file is the only place the analysis functions look)</remarks>
  Public Sub New(iStep As Integer, iMotor As Integer)
    ' iStep and iMotor must be valid indices into every _ss_* table. The values are pending user
    ' values, not committed ones.
    StartP = Globals.Controller._ss_P_Start(iStep, iMotor).PendingUserValue
    StartI = Globals.Controller._ss_I_Start(iStep, iMotor).PendingUserValue
    StartD = Globals.Controller._ss_D_Start(iStep, iMotor).PendingUserValue
    EndP = Globals.Controller._ss_P_End(iStep, iMotor).PendingUserValue
    EndI = Globals.Controller._ss_I_End(iStep, iMotor).PendingUserValue
    EndD = Globals.Controller._ss_D_End(iStep, iMotor).PendingUserValue
  End Sub

  Public Sub New(src As SensitivityData)
    ' _values.Count is always 6, so all start and end values are copied.
    For idex As Integer = 0 To _values.Count - 1
      Me(idex) = src(idex)
    Next
  End Sub

  ''' <summary>
  ''' Values must match exactly as Single. Nothing equals only Nothing. Equals and GetHashCode are
  ''' not overridden, so collections still compare references.
  ''' </summary>
  Public Overloads Shared Operator =(lhs As SensitivityData, rhs As SensitivityData) As Boolean
    If lhs Is Nothing Then
      Return rhs Is Nothing
    ElseIf rhs Is Nothing Then
      Return False
    End If

    For i As Integer = 0 To lhs._values.Count - 1
      If lhs(i) <> rhs(i) Then
        Return False
      End If
    Next

    Return True
  End Operator

  Public Overloads Shared Operator <>(lhs As SensitivityData, rhs As SensitivityData) As Boolean
    Return Not (lhs = rhs)
  End Operator

  Public Overrides Function ToString() As String
    Dim listOfValues(5) As String
    For iDex As Integer = 0 To 5
      ' Shows at most two decimals, so DefaultValue prints as "PID {2, 0, 0, 2, 0, 0}".
      listOfValues(iDex) = _values(iDex).ToString("0.##")
    Next
    Return "PID {" & String.Join(", ", listOfValues) & "}"
  End Function
End Class
