' Persisted setup records that expose the controller's per-motor and per-step parameters to an XML
' persistence layer driven by the MemberPersists and ClassPersists attributes. Almost every
' property reads through to Globals.Controller or Globals.theMoldMap on each access, so the
' records hold little beyond their indices. SetupMotor also holds a SetupSequence, which it
' rebuilds when its motor index changes or when Refresh is called. SetupMotor and SetupMoldMap
' share the element name "Motor", and their IsArrayElement functions tell such elements apart by
' which child elements appear.
Imports obroRa.XML
Imports RALBETO.Updater
<ClassPersists("Motor")> _
Public Class SetupMotor
  Implements IValidateMotor


#Region "Members"
  ''' <summary>
  ''' Holds the motor index that every parameter property uses to index the controller arrays. It is
  ''' -1 after the parameterless constructor until ID is set.
  ''' </summary>
  Private _iMotor As Integer
  Private _stepSequencer As SetupSequence
  ''' <summary>
  ''' Resolved through the Splat locator at construction and used only by Description.
  ''' </summary>
  Private _standardActuatorDefinitionsSvc As IStandardActuatorDefinitionsSvc
#End Region

#Region "Properties"
  <MemberPersists(New String() {"ProcessSetup", "MotorSetup"}, IsAttribute:=True, IsMotorValue:=True)> _
  Public Property ID As Integer
    Get
      Return _iMotor
    End Get
    Set(value As Integer)
      ' Assigning the same index keeps the existing sequencer; a new index builds a fresh one.
      If _iMotor = value Then Exit Property
      _iMotor = value
      _stepSequencer = New SetupSequence(value)
    End Set
  End Property

  <MemberPersists(New String() {"ProcessSetup"}, IsAttribute:=True)> _
  Public ReadOnly Property Enabled As MotorParameters.MotorControlParamVar(Of Boolean)
    Get
      Return Globals.Controller._enabled(_iMotor)
    End Get
  End Property

  <MemberPersists(New String() {"MotorSetup"}, IsAttribute:=True, IsWriteOnly:=True)> _
  Public ReadOnly Property Description As String
    Get
      ' Looks up the standard actuator definition by the motor's pending motor-type index.
      Return _standardActuatorDefinitionsSvc(Globals.Controller._motor_index(_iMotor).PendingUserValue).Name
    End Get
  End Property

  <MemberPersists(New String() {"MotorSetup"})> _
  Public ReadOnly Property _PinType As MotorParameters.MotorSetupControlParamVar(Of Integer)
    Get
      Return Globals.Controller._PinType(_iMotor)
    End Get
  End Property

  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property _pre_load As MotorParameters.MotorParamVar(Of Single)
    Get
      Return Globals.Controller._pre_load(_iMotor)
    End Get
  End Property


  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property _closed_position As MotorParameters.MotorClosedPosVar
    Get
      Return Globals.Controller._closed_pos(_iMotor)
    End Get
  End Property

  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property _stroke As MotorParameters.MotorStrokeVar
    Get
      Return Globals.Controller._stroke(_iMotor)
    End Get
  End Property


  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property _control_mode As MotorParameters.MotorControlModeVar
    Get
      Return Globals.Controller._control_mode(_iMotor)
    End Get
  End Property

  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property _ZoneAssignment As IoVar(Of Integer)
    Get
      Return Globals.Controller._ZoneAssignment(_iMotor)
    End Get
  End Property

  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property _valve_type As MotorParameters.MotorControlParamVar(Of Integer)

    Get
      Return Globals.Controller._valve_type(_iMotor)
    End Get
  End Property

  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property StepSequencer As SetupSequence
    Get
      Return _stepSequencer
    End Get
  End Property

#Region "Added to Support Pressure Follower"

  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property _Pressure_Following_P As IoVar(Of Single)
    Get
      Return Globals.Controller._Pressure_Following_P(_iMotor)
    End Get
  End Property

  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property _Pressure_Following_I As IoVar(Of Single)
    Get
      Return Globals.Controller._Pressure_Following_I(_iMotor)
    End Get
  End Property

  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property _Pressure_Following_D As IoVar(Of Single)
    Get
      Return Globals.Controller._Pressure_Following_D(_iMotor)
    End Get
  End Property

  <MemberPersists("ProcessSetup")> _
  Public ReadOnly Property Profile As PressureProfileCollection
    Get
      ' Returns the controller-wide profile collection, the same one for every motor.
      Return Globals.Controller.PressureProfiles
    End Get
  End Property

#End Region

  <MemberPersists("MotorSetup")> _
  Public ReadOnly Property MotorType As IoVar(Of Integer)
    Get
      Return Globals.Controller._motor_index(_iMotor)
    End Get
  End Property

  <MemberPersists("MotorSetup")> _
  Public ReadOnly Property LinearTravel As IoVar(Of Single)
    Get
      Return Globals.Controller._max_travel(_iMotor)
    End Get
  End Property

  <MemberPersists("MotorSetup")> _
  Public ReadOnly Property Resolution As MotorParameters.MotorSetupControlParamVar(Of Single)
    Get
      Return Globals.Controller._cnts_per_mm(_iMotor)
    End Get
  End Property

#End Region

#Region "Constructor"
  ''' <summary>
  ''' Leaves the index at -1 with no sequencer. Any parameter property read before ID is set indexes
  ''' the controller arrays with -1.
  ''' </summary>
  Public Sub New()
    _standardActuatorDefinitionsSvc = Splat.Locator.Current.GetService(Of IStandardActuatorDefinitionsSvc)()
    _iMotor = -1
    _stepSequencer = Nothing
  End Sub

  Public Sub New(ByVal id As Integer)
    Me.New()
    ' Sets the field directly rather than going through ID, so the sequencer is built explicitly
    ' on the next line.
    _iMotor = id
    _stepSequencer = New SetupSequence(id)
  End Sub
#End Region

  ''' <summary>
  ''' Unlike the ID setter, this rebuilds the sequencer even when the index is unchanged.
  ''' </summary>
  Public Sub Refresh()
    _stepSequencer = New SetupSequence(_iMotor)
  End Sub

  Public Shared Function IsArrayElement(element As System.Xml.XmlElement) As Boolean
    ' Returns True for a "Motor" element that has a "_closed_position" or "MotorType" child
    ' element. These are names SetupMotor persists; SetupMoldMap's version looks for "X" instead.
    If element.Name = "Motor" Then
      For Each child As System.Xml.XmlNode In element.ChildNodes
        If child.NodeType = System.Xml.XmlNodeType.Element Then
          If child.Name = "_closed_position" Then Return True
          If child.Name = "MotorType" Then Return True
        End If
      Next
    End If
    Return False
  End Function

  Public Function ValidateMotor(iMotor As Integer) As Boolean Implements IValidateMotor.ValidateMotor
    ' The accepted range is inclusive: with giNumMotorsMinusOne at 7, indices 0 through 7 pass.
    Return iMotor >= 0 And iMotor <= Globals.giNumMotorsMinusOne.PendingUserValue
  End Function
End Class

<ClassPersists("Motor")> _
Public Class SetupMoldMap
  Implements RALBETO.Framework.Core.UI.IMoldMapNozzle

  <MemberPersists(IsAttribute:=True, IsMotorValue:=True)> _
  Public Property ID As Integer Implements RALBETO.Framework.Core.UI.IMoldMapNozzle.ID

  Public Property NozzleDisplayID As Integer Implements RALBETO.Framework.Core.UI.IMoldMapNozzle.NozzleDisplayID
    Get
      ' The display number is one-based, so ID 0 shows as 1. The setter ignores its value.
      Return ID + 1
    End Get
    Set(value As Integer)
    End Set
  End Property

  Public Property NozzleVisible As Boolean Implements RALBETO.Framework.Core.UI.IMoldMapNozzle.NozzleVisible
    Get
      ' Always visible; the setter ignores its value.
      Return True
    End Get
    Set(value As Boolean)
    End Set
  End Property

  <MemberPersists(IsAttribute:=True)> _
  Public ReadOnly Property Description As SetupVar(Of String)
    Get
      ' Reads the nozzle at ID from Globals.theMoldMap on every access, as X and Y also do.
      Return Globals.theMoldMap.Nozzles(ID).Description
    End Get
  End Property

  <MemberPersists()> _
  Public ReadOnly Property X As SetupVar(Of Integer)
    Get
      Return Globals.theMoldMap.Nozzles(ID).X
    End Get
  End Property

  <MemberPersists()> _
  Public ReadOnly Property Y As SetupVar(Of Integer)
    Get
      Return Globals.theMoldMap.Nozzles(ID).Y
    End Get
  End Property

  Public Property NozzleLocation As Point Implements RALBETO.Framework.Core.UI.IMoldMapNozzle.NozzleLocation
    Get
      ' The location is built from the pending X and Y values, and the setter writes both pending
      ' values back.
      Dim location As New Point(X.PendingUserValue, Y.PendingUserValue)
      Return location
    End Get
    Set(value As Point)
      X.PendingUserValue = value.X
      Y.PendingUserValue = value.Y
    End Set
  End Property


  Public Sub New()
    ID = -1
  End Sub

  Public Sub New(ByVal id As Integer)
    Me.ID = id
  End Sub

  Public Shared Function IsArrayElement(element As System.Xml.XmlElement) As Boolean
    If element.Name = "Motor" Then
      For Each child As System.Xml.XmlNode In element.ChildNodes
        If child.NodeType = System.Xml.XmlNodeType.Element Then
          If child.Name = "X" Then Return True
        End If
      Next
    End If
    Return False
  End Function
End Class

''' <summary>
''' Gives one step of one motor to the persistence layer; both indices are -1 after the
''' parameterless constructor.
''' </summary>
Public Class SetupStep
  Implements XML.IElementName


  <MemberPersists(IsReadOnly:=True, IsMotorValue:=True)> _
  Public _iMotor As Integer
  <MemberPersists(IsReadOnly:=True, IsStepValue:=True)> _
  Public _iStep As Integer

  Public Function GetElementName() As String Implements XML.IElementName.GetElementName
    ' Element names are one-based, so step index 0 is written as "Step1".
    Return String.Format("Step{0}", _iStep + 1)
  End Function

  ' MemberPersists is used to to call Get / Set
  ' Pattern for Declaration of Step Property
  ' Must be Public<name> As <Collection>( of <type>)

  ' Simple-Step Related Declarations
  <MemberPersists()>
  Public ReadOnly Property _ss_start_event As MotorParameters.MotorMoveTriggerVar
    Get
      ' The controller's step arrays are indexed by step first, then motor.
      Return Globals.Controller._ss_start_event(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_start_sp As IoVar(Of Single)
    Get
      Return Globals.Controller._ss_start_sp(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_start_delay As IoVar(Of Single)
    Get
      Return Globals.Controller._ss_start_delay(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_move_type() As MotorParameters.MotorMoveToVar
    Get
      Return Globals.Controller._ss_move_type(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_move_to() As IoVar(Of Single)
    Get
      Return Globals.Controller._ss_move_to(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_stage1_vel() As MotorParameters.MotorVelocityVar
    Get
      Return Globals.Controller._ss_stage1_vel(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_stage1_sop() As IoVar(Of Single)
    Get
      Return Globals.Controller._ss_stage1_sop(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_stage2_vel() As MotorParameters.MotorVelocityVar
    Get
      Return Globals.Controller._ss_stage2_vel(_iStep, _iMotor)
    End Get
  End Property
  <MemberPersists()>
  Public ReadOnly Property _ss_cavityPressureID() As IoVar(Of Integer)
    Get
      Return Globals.Controller._ss_cavityPressureID(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_cavityPressureValue() As MotorParameters.CavityPressureTriggerVar
    Get
      Return Globals.Controller._ss_cavityPressureValue(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_P_Start As IoVar(Of Single)
    Get
      Return Globals.Controller._ss_P_Start(_iStep, _iMotor)
    End Get
  End Property
  <MemberPersists()>
  Public ReadOnly Property _ss_I_Start As IoVar(Of Single)
    Get
      Return Globals.Controller._ss_I_Start(_iStep, _iMotor)
    End Get
  End Property
  <MemberPersists()>
  Public ReadOnly Property _ss_D_Start As IoVar(Of Single)
    Get
      Return Globals.Controller._ss_D_Start(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_P_End As IoVar(Of Single)
    Get
      Return Globals.Controller._ss_P_End(_iStep, _iMotor)
    End Get
  End Property
  <MemberPersists()>
  Public ReadOnly Property _ss_I_End As IoVar(Of Single)
    Get
      Return Globals.Controller._ss_I_End(_iStep, _iMotor)
    End Get
  End Property
  <MemberPersists()>
  Public ReadOnly Property _ss_D_End As IoVar(Of Single)
    Get
      Return Globals.Controller._ss_D_End(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_boost As IoVar(Of Double)
    Get
      Return Globals.Controller._ss_boost(_iStep, _iMotor)
    End Get
  End Property

  <MemberPersists()>
  Public ReadOnly Property _ss_boost_delay As IoVar(Of Double)
    Get
      Return Globals.Controller._ss_boost_delay(_iStep, _iMotor)
    End Get
  End Property

  Public Sub New()
    _iMotor = -1
    _iStep = -1
  End Sub

  Public Sub New(iMotor As Integer, iStep As Integer)
    _iMotor = iMotor
    _iStep = iStep
  End Sub

  Public Shared Function IsArrayElement(element As System.Xml.XmlElement) As Boolean
    ' "Step3" is accepted. "Step" alone fails the length check and "StepA" fails IsNumeric.
    Return element.Name.StartsWith("Step") AndAlso element.Name.Length > 4 AndAlso IsNumeric(element.Name.Substring(4))
  End Function
End Class
