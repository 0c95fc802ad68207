' Wraps a reflected property or field marked with MemberPersistsAttribute so XML code can read it
' as text or as an object and write it from text. Create picks the property or field subclass,
' which reaches the value by reflection, while the base class answers flag questions from the
' attribute. The constructor checks array members up front and resolves any ArrayIndex partner.
' SafeSetValue converts text with Serializer.FromFile, redirecting class-typed members to their
' class's ClassValue member, then sets Visited.
Imports System.Reflection
Imports System.Xml
Imports RALBETO.Framework.Core

Namespace XML
    Friend MustInherit Class PersistentMember
        ''' <summary>
        ''' Element types of array members must declare a public shared method with this name
        ''' matching IsArrayElementDelegate, or the constructor throws.
        ''' </summary>
        Public Const IsArrayElementMethodName As String = "IsArrayElement"

        ' Delegate used for array element searching
        Public Delegate Function IsArrayElementDelegate(element As XmlElement) As Boolean

        ' ReSharper disable MemberCanBePrivate.Global
        Public ReadOnly IsArrayElement As IsArrayElementDelegate
        ''' <summary>
        ''' Set only for array members marked with ArrayIndexAttribute; it wraps another instance
        ''' member of the same declaring type, public or not, and stays Nothing if that member lacks
        ''' MemberPersistsAttribute.
        ''' </summary>
        Public ReadOnly ArrayIndex As PersistentMember
        ' ReSharper restore MemberCanBePrivate.Global

        Public ReadOnly MemberInfo As MemberInfo
        ''' <summary>
        ''' Both factories pass the first attribute found, so the flag properties below read it
        ''' without null checks.
        ''' </summary>
        Private ReadOnly _persists As MemberPersistsAttribute
        ''' <summary>
        ''' CanRead and CanWrite invert the write-only and read-only flags, so a member with neither
        ''' flag is both readable and writable.
        ''' </summary>
        Public ReadOnly Property CanRead As Boolean
            Get
                Return Not _persists.IsWriteOnly
            End Get
        End Property

        Public ReadOnly Property CanWrite As Boolean
            Get
                Return Not _persists.IsReadOnly
            End Get
        End Property

        Public ReadOnly Property IsArray As Boolean
            Get
                Return MemberType.IsArray
            End Get
        End Property

        Public ReadOnly Property IsAttribute As Boolean
            Get
                Return _persists.IsAttribute
            End Get
        End Property

        ''' <summary>
        ''' Reference types other than String count, arrays included, so Integer() is a class here
        ''' while Double and String are not.
        ''' </summary>
        Public ReadOnly Property IsClass As Boolean
            Get
                Return MemberType.IsClass And GetType(String) <> MemberType
            End Get
        End Property

        Public ReadOnly Property IsClassValue As Boolean
            Get
                Return _persists.IsClassValue
            End Get
        End Property

        Public ReadOnly Property IsPrimaryIndex As Boolean
            Get
                Return _persists.IsMotorValue
            End Get
        End Property

        Public ReadOnly Property IsSecondaryIndex As Boolean
            Get
                Return _persists.IsStepValue
            End Get
        End Property

        Public ReadOnly Property MemberType As Type

        Public ReadOnly Property Name As String
            Get
                Return MemberInfo.Name
            End Get
        End Property

        Public ReadOnly Property SectionList As String()
            Get
                Return _persists.SectionList
            End Get
        End Property

        Public ReadOnly Property SuppressElement As Boolean
            Get
                Return _persists.SuppressElement
            End Get
        End Property

        ''' <summary>
        ''' Tries property first, then field; any other member kind, and any property or field
        ''' without the attribute, yields Nothing, so callers must be ready for Nothing.
        ''' </summary>
        Public Shared Function Create(memberInfo As MemberInfo) As PersistentMember
            Dim propertyInfo = TryCast(memberInfo, PropertyInfo)
            If Not propertyInfo Is Nothing Then Return PersistentProperty.CreateProperty(propertyInfo)

            Dim fieldInfo = TryCast(memberInfo, FieldInfo)
            If Not fieldInfo Is Nothing Then Return PersistentField.CreateField(fieldInfo)

            Return Nothing
        End Function

        ''' <summary>
        ''' A Nothing section or an empty SectionList matches every member; otherwise the match is
        ''' exact, so with SectionList A and B the name C returns False.
        ''' </summary>
        Public Function HasSection(sectionName As String) As Boolean
            If sectionName Is Nothing Then Return True
            If SectionList.Count = 0 Then Return True

            Return SectionList.Contains(sectionName)
        End Function

        ''' <summary>
        ''' Converts the text to the final target's type and writes it, then marks this member
        ''' visited even when the write went to a nested ClassValue member.
        ''' </summary>
        Public Sub SafeSetValue(obj As Object, value As String)
            ' Get the final target
            Dim targetMember As PersistentMember = Nothing
            Dim targetObj As Object = Nothing
            GetSafeTarget(obj, targetMember, targetObj)

            ' Assign the value (if any)
            targetMember.SetValue(targetObj, Serializer.FromFile(value, targetMember.MemberType))

            ' Mark this member as being visited
            Visited = True
        End Sub

        ''' <summary>
        ''' GetValue gives ToString text with Nothing as an empty string, GetObject gives the raw
        ''' value, and SetValue stays protected so outside writes go through SafeSetValue's
        ''' conversion.
        ''' </summary>
        Public MustOverride Function GetValue(obj As Object) As String
        Public MustOverride Function GetObject(obj As Object) As Object
        Protected MustOverride Sub SetValue(obj As Object, value As Object)

        ''' <summary>
        ''' Array checks run here, so a badly declared element type fails when its members are first
        ''' wrapped rather than while a file is read.
        ''' </summary>
        Protected Sub New(memberInfo As MemberInfo, persists As MemberPersistsAttribute, memberType As Type)
            MyBase.New()
            Me.MemberInfo = memberInfo
            _MemberType = memberType
            _persists = persists

            ' Deal with Arrays
            If Not IsArray Then
                IsArrayElement = Nothing
                ArrayIndex = Nothing
                ' Array checks
            Else
                ' Make sure ther member type defines the IsArrayElement method
                Dim arrayElementType = memberType.GetElementType
                ' Only a public shared method is found; an instance method of that name counts as
                ' missing.
                Dim isArrayElementMethodInfo = arrayElementType.GetMethod(IsArrayElementMethodName, BindingFlags.Static Or BindingFlags.Public)
                If isArrayElementMethodInfo Is Nothing Then Throw New Exception($"{arrayElementType}, used by {memberInfo.Name}, needs to implement the {IsArrayElementMethodName} method")

                ' Make sure the IsArrayElementMethod has the proper signature
                Try
                    ' Passing Nothing as the target binds a static delegate, and
                    ' throwOnBindFailure True makes a signature mismatch throw, which is rewrapped
                    ' with the member name.
                    IsArrayElement = CType([Delegate].CreateDelegate(GetType(IsArrayElementDelegate), Nothing, isArrayElementMethodInfo, True), IsArrayElementDelegate)
                Catch ex As Exception
                    Throw New Exception($"{arrayElementType}.{IsArrayElementMethodName}, used by {memberInfo.Name}, is not a valid IsArrayElementDelegate", ex)
                End Try

                ' Make sure there is some way to deal with the array elements
                If CustomAttributeExtensions.GetCustomAttributes(Of ClassPersistsAttribute)(arrayElementType).Count = 0 AndAlso Not GetType(IElementName).IsAssignableFrom(arrayElementType) Then
                    Throw New Exception($"{arrayElementType}, used by {memberInfo.Name}, must have the ClassPersists attribute or IElementName interface implemented")
                End If

                ' Get any array index
                Dim arrayIndexAttribute = memberInfo.GetCustomAttribute(Of ArrayIndexAttribute)()
                If arrayIndexAttribute Is Nothing Then
                    ArrayIndex = Nothing
                Else
                    ' Looks up instance members of any visibility by name; with several matches,
                    ' such as overloads, the first is used.
                    Dim arrayIndexMemberInfo = memberInfo.DeclaringType.GetMember(arrayIndexAttribute.MemberName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                    If arrayIndexMemberInfo.Length = 0 Then Throw New Exception($"{memberInfo.DeclaringType}.{memberInfo.Name} declared an ArrayIndex of {arrayIndexAttribute.MemberName} which does not exist")

                    ' Anything that is not a field is cast to PropertyInfo, so the named member
                    ' must be a field or a property.
                    If arrayIndexMemberInfo(0).MemberType = MemberTypes.Field Then
                        ArrayIndex = PersistentField.CreateField(CType(arrayIndexMemberInfo(0), FieldInfo))
                    Else
                        ArrayIndex = PersistentProperty.CreateProperty(CType(arrayIndexMemberInfo(0), PropertyInfo))
                    End If

                End If

            End If
        End Sub

        ''' <summary>
        ''' For class-typed members the target object becomes the nested instance read from obj, and
        ''' the target member becomes that class's ClassValue when it has one; other members keep
        ''' both as given.
        ''' </summary>
        Private Sub GetSafeTarget(obj As Object, ByRef targetMember As PersistentMember, ByRef targetObj As Object)
            targetMember = Me
            targetObj = obj
            If IsClass Then
                Dim targetPersistentClass = XmlClass.GetPersistentClass(MemberType)
                targetObj = GetObject(obj)
                If targetPersistentClass.ClassValue IsNot Nothing Then targetMember = targetPersistentClass.ClassValue
            End If

        End Sub

        ''' <summary>
        ''' Starts False and is set only by SafeSetValue; nothing here clears it.
        ''' </summary>
        Friend Visited As Boolean = False
    End Class

    ''' <summary>
    ''' Reads and writes a non-indexed property through PropertyInfo, passing Nothing for the index
    ''' arguments.
    ''' </summary>
    Friend Class PersistentProperty
        Inherits PersistentMember

        Private ReadOnly Property _propertyInfo As PropertyInfo
            Get
                Return CType(MemberInfo, PropertyInfo)
            End Get
        End Property

        Public Overrides Function GetValue(obj As Object) As String
            Try
                Dim value As Object = _propertyInfo.GetValue(obj, Nothing)
                If value Is Nothing Then Return ""

                Return value.ToString

            Catch ex As Exception
                Throw
            End Try
        End Function

        Public Overrides Function GetObject(obj As Object) As Object
            Try
                Return _propertyInfo.GetValue(obj, Nothing)

            Catch ex As Exception
                Throw
            End Try
        End Function

        Protected Overrides Sub SetValue(obj As Object, value As Object)
            _propertyInfo.SetValue(obj, value, Nothing)
        End Sub

        ''' <summary>
        ''' Private, so instances come only from CreateProperty, which first checks that the
        ''' attribute exists.
        ''' </summary>
        Private Sub New(propertyInfo As PropertyInfo, persists As MemberPersistsAttribute)
            MyBase.New(propertyInfo, persists, propertyInfo.PropertyType)
        End Sub

        ''' <summary>
        ''' Returns Nothing for unmarked properties; when several MemberPersistsAttribute instances
        ''' exist the first is taken.
        ''' </summary>
        Public Shared Function CreateProperty(propertyInfo As PropertyInfo) As PersistentMember
            Dim pm = propertyInfo.GetCustomAttributes(GetType(MemberPersistsAttribute), False).OfType(Of MemberPersistsAttribute)()

            If pm.Count = 0 Then Return Nothing

            Return New PersistentProperty(propertyInfo, pm(0))

        End Function

    End Class

    Friend Class PersistentField
        Inherits PersistentMember

        Private ReadOnly Property _fieldInfo As FieldInfo
            Get
                Return CType(MemberInfo, FieldInfo)
            End Get
        End Property

        ''' <summary>
        ''' ToString on a boxed number follows the current culture, so a Double may print with a
        ''' comma as decimal separator.
        ''' </summary>
        Public Overrides Function GetValue(obj As Object) As String
            Dim value As Object = _fieldInfo.GetValue(obj)
            If value Is Nothing Then Return ""

            Return value.ToString
        End Function

        Public Overrides Function GetObject(obj As Object) As Object
            Return _fieldInfo.GetValue(obj)
        End Function

        Protected Overrides Sub SetValue(obj As Object, value As Object)
            _fieldInfo.SetValue(obj, value)
        End Sub

        Private Sub New(fieldInfo As FieldInfo, persists As MemberPersistsAttribute)
            MyBase.New(fieldInfo, persists, fieldInfo.FieldType)
        End Sub

        ''' <summary>
        ''' Returns Nothing for unmarked fields; when several MemberPersistsAttribute instances
        ''' exist the first is taken.
        ''' </summary>
        Public Shared Function CreateField(fieldInfo As FieldInfo) As PersistentMember
            Dim pm = fieldInfo.GetCustomAttributes(GetType(MemberPersistsAttribute), False).OfType(Of MemberPersistsAttribute)()

            If pm.Count = 0 Then Return Nothing

            Return New PersistentField(fieldInfo, pm(0))

        End Function

    End Class

End Namespace
