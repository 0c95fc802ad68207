' Describes how a type persists; each description is built once per type by reflection and cached
' in a shared dictionary. The constructor scans the type's public members and wraps each one that
' PersistentMember.Create accepts. It sorts them into attributes, elements and array elements, and
' notes the class value, the index members and which optional interfaces the type implements.
' Reader and Writer look members up by name and walk these lists, and the Visited flags on the
' cached members back the coverage test.
Imports System.Reflection

Namespace XML
Friend Class XmlClass

#Region "Member Variables/constructors"
    ''' <summary>
    ''' Filled lazily and never cleared, so every type described so far takes part in the coverage
    ''' checks.
    ''' </summary>
    Private Shared _classLookup As New Dictionary(Of Type, XmlClass)

    Public Shared Function GetPersistentClass(ByVal type As Type) As XmlClass
        If _classLookup.ContainsKey(type) = False Then
            _classLookup.Add(type, New XmlClass(type))
        End If
        Return _classLookup(type)
    End Function

    Public Function GetElementName(obj As Object) As String
        ' Types implementing IElementName choose their element name per instance, as array items
        ' do; other types use the ClassPersists name or else the type name.
        If ElementName Then
            Return CType(obj, IElementName).GetElementName
        Else
            Return _name
        End If
    End Function


    Public Sub New(ByVal type As Type)
        Dim pAttributes As IEnumerable(Of ClassPersistsAttribute) = type.GetCustomAttributes(Of ClassPersistsAttribute)(False)

        ' Only the first ClassPersists attribute is used; with none, the type's own name is used.
        If pAttributes.Count = 0 Then
            _name = type.Name
        Else
            _name = pAttributes(0).Name
        End If

        ' Nothing when the type has no public parameterless constructor.
        Constructor = type.GetConstructor(New Type() {})

        '' support old notation
        ValidateMotor = GetType(IValidateMotor).IsAssignableFrom(type)
        RecallSave = GetType(IRecallSave).IsAssignableFrom(type)
        ElementName = GetType(IElementName).IsAssignableFrom(type)
        GetArraySize = GetType(IGetArraySize).IsAssignableFrom(type)

        Dim arrayElementList As New List(Of PersistentMember)()
        Dim attributeList As New List(Of PersistentMember)()
        Dim elementList As New List(Of PersistentMember)()
        Dim pMembers = type.GetMembers()
        For Each pInfo In pMembers
            Dim pMember = PersistentMember.Create(pInfo)
            If pMember IsNot Nothing Then
                ' Add throws if two members resolve to the same persisted name.
                _nameMap.Add(pMember.Name, pMember)
                If pMember.IsAttribute Then
                    attributeList.Add(pMember)
                Else
                    elementList.Add(pMember)
                End If
                ' If several members qualify, the last one scanned wins, here and for MotorValue
                ' and StepValue.
                If pMember.IsClassValue Then
                    ClassValue = pMember
                End If
                If pMember.IsArrayElement IsNot Nothing Then
                    arrayElementList.Add(pMember)
                End If
                If pMember.IsPrimaryIndex Then
                    MotorValue = pMember
                End If
                If pMember.IsSecondaryIndex Then
                    StepValue = pMember
                End If
            End If
        Next

        ArrayElements = arrayElementList.ToArray()
        Attributes = attributeList.ToArray()
        Elements = elementList.ToArray()
    End Sub

    Public ReadOnly ArrayElements As PersistentMember()

    Public ReadOnly Attributes As PersistentMember()

    Public ReadOnly ClassValue As PersistentMember

    Public ReadOnly Constructor As ConstructorInfo

    Public ReadOnly Elements As PersistentMember()

    Public ReadOnly MotorValue As PersistentMember

    Public ReadOnly StepValue As PersistentMember

    Public ReadOnly GetArraySize As Boolean

    ''' <summary>Is the class an IValidateMotor class? Only functional classes like IndexerBase, StepLoggingBase, etc. should do this.</summary>
    ''' <remarks>True if the class implements IValidateMotor; otherwise, false.</remarks>
    Public ReadOnly ValidateMotor As Boolean

    Public ReadOnly RecallSave As Boolean

    ''' <summary>
    ''' Support old notation
    ''' </summary>
    Private ReadOnly ElementName As Boolean

    Private ReadOnly _name As String

    ''' <summary>
    ''' Maps name to PersistentMember
    ''' </summary>
    Private ReadOnly _nameMap As Dictionary(Of String, PersistentMember) = New Dictionary(Of String, PersistentMember)()

    ''' <summary>
    ''' Returns Nothing for an unknown name, which lets Reader's GetOwner go on to outer frames.
    ''' </summary>
    Public Function GetMember(ByVal name As String) As PersistentMember
        If (_nameMap.ContainsKey(name)) Then
            Return _nameMap(name)
        End If
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Returns methodName if it is a public instance method that can be bound to delegateType;
    ''' otherwise throws ArgumentException. A Nothing name passes through as Nothing.
    ''' </summary>
    Private Function ValidateDelegate(ByVal classType As Type, ByVal methodName As String, ByVal delegateType As Type) As String
        If (methodName Is Nothing) Then
            Return Nothing
        End If

        Dim method = classType.GetMethod(methodName, BindingFlags.Public Or BindingFlags.Instance)
        If (method Is Nothing) Then
            Throw New ArgumentException("Class " & classType.ToString & " dees not have a method " & methodName)
        Else
            Try
                Dim pDelegate = [Delegate].CreateDelegate(delegateType, Nothing, method, True)
                Return methodName
            Catch ex As Exception
                Throw New ArgumentException(classType.ToString & "." & methodName & " is not a valid " & delegateType.ToString, ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Binds methodName on obj to delegateType; a failure is rethrown naming the method, the
    ''' delegate type and the object's type.
    ''' </summary>
    Private Function GetDelegate(ByVal obj As Object, ByVal methodName As String, ByVal delegateType As Type) As [Delegate]
        Try
            Return [Delegate].CreateDelegate(delegateType, obj, methodName)
        Catch ex As Exception
            Throw New ArgumentException("'" & methodName & "' is not a valid " & delegateType.ToString & " for " & obj.GetType.ToString, ex)
        End Try
    End Function

#Region "Test Code"

    ''' <summary>
    ''' Clears Visited on every member of every type described so far.
    ''' </summary>
    Public Shared Sub StartCoverageTest()
        For Each pClass In _classLookup.Values
            For Each pProperty In pClass._nameMap.Values
                pProperty.Visited = False
            Next
        Next
    End Sub

    ''' <summary>
    ''' Looks for members that have CanRead set but were not visited, leaving out primary and
    ''' secondary index members.
    ''' </summary>
    Public Shared Sub EndCoverageTest()
        Dim bFirst As Boolean = True
        For Each pClass In _classLookup.Values
            For Each pProperty In pClass._nameMap.Values
                If Not pProperty.Visited And
                        Not pProperty.IsPrimaryIndex And
                        Not pProperty.IsSecondaryIndex And pProperty.CanRead Then
                    If bFirst Then
                        bFirst = False
                    End If

                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' When the member's type is nested, the declaring type's full name is appended, giving text
    ''' such as "Limits of Outer.Config".
    ''' </summary>
    Private Shared Function GetMemberName(ByVal pMember As PersistentMember) As String
        Dim name As String = pMember.Name
        If (pMember.MemberType.DeclaringType IsNot Nothing) Then
            name = name & " of " & pMember.MemberType.DeclaringType.FullName
        End If
        Return name
    End Function

#End Region
End Class
End Namespace
