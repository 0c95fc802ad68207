' Fills an existing setup object graph from an XML document by walking elements recursively over a
' stack of the objects being filled. Helper loads the document and applies its number separators
' and document options. Read then resolves each element or attribute name against the stack from
' the top down, so a name can belong to the current object or to any enclosing one. RecallSave
' types read their own element through IRecallSave.Recall. Other classes take attribute values and
' inner text into their class value member, and handle child elements either by descending into
' the member's object or by filling the next slot of a matching array.
Option Explicit On
Imports System.Linq
Imports System.Xml

Namespace XML
Public Module Reader
    ''' <summary>
    ''' One stack frame holds the object being filled, the member it was reached through, and its
    ''' cached XmlClass description. The member is Nothing for the root and for array items.
    ''' </summary>
    Private Class ObjInfo
        Public ReadOnly Member As PersistentMember
        Public ReadOnly Obj As Object
        Public ReadOnly ObjClass As XmlClass
        Public ReadOnly ObjType As Type
        Public Sub New(ByVal member As PersistentMember, ByVal obj As Object)
            Try
                Me.Member = member
                Me.Obj = obj
                ObjType = obj.GetType()
                ObjClass = XmlClass.GetPersistentClass(ObjType)
            Catch ex As Exception
                'should not happen
                DebugItNow(String.Format("member = {0}, obj = {1}", SafeToString(member), SafeToString(obj)))
                DebugItNow(ex)
                Throw
            End Try
        End Sub
        Private Function SafeToString(obj As Object) As String
            If obj Is Nothing Then
                Return "Nothing"
            Else
                Return obj.ToString()
            End If
        End Function

        Public Overrides Function ToString() As String
            Return ObjType.ToString
        End Function
    End Class

    Private Class ObjStack
        Inherits List(Of ObjInfo)

        Public ReadOnly Property Top As ObjInfo
            Get
                Return Me.Item(Me.Count - 1)
            End Get
        End Property

        ''' <summary>
        ''' Searches frames from the top down and returns the first whose class declares this name,
        ''' so an inner object's member hides a same-named one further out. On failure the ByRef
        ''' outputs hold the bottom frame and Nothing, so use them only when True is returned.
        ''' </summary>
        Public Function GetOwner(name As String, ByRef ownerObjInfo As ObjInfo, ByRef memberInfo As PersistentMember) As Boolean
            Dim index = Me.Count - 1
            Do While index >= 0
                ownerObjInfo = Me.Item(index)
                memberInfo = ownerObjInfo.ObjClass.GetMember(name)
                If memberInfo IsNot Nothing Then
                    Return True
                End If
                index -= 1
            Loop
            Return False
        End Function

        Public Sub Push(ByVal member As PersistentMember, ByVal obj As Object)
            Me.Add(New ObjInfo(member, obj))
        End Sub
        Public Function Pop() As ObjInfo
            Dim index = Me.Count - 1
            Pop = Me.Item(index)
            Me.RemoveAt(index)
        End Function

    End Class

    ''' <summary>
    ''' Hands out the slots of an existing array member one at a time, in document order. The array
    ''' is read from the owner once, so its length is fixed and items are filled rather than
    ''' created.
    ''' </summary>
    Private Class ArrayInfo
        Public Sub New(ByVal arrayMemberInfo As PersistentMember, ByVal arrayOwner As ObjInfo)
            _member = arrayMemberInfo
            _owner = arrayOwner.Obj
            _array = CType(arrayMemberInfo.GetObject(_owner), Object())
        End Sub
        Private ReadOnly _array As Object()
        Private ReadOnly _owner As Object
        Private _count As Integer = 0
        Private ReadOnly _member As PersistentMember

        ''' <summary>
        ''' Returns the next slot and, if the member has an ArrayIndex, writes the count of slots
        ''' consumed to it as text, so "1" after the first call. A Nothing slot is still consumed.
        ''' </summary>
        Public Function GetNext() As Object
            If _count = _array.Length Then
                Throw New Exception(String.Format("Array {0} is not large enough", _member.Name))
            End If
            GetNext = _array(_count)
            _count += 1
            If _member.ArrayIndex IsNot Nothing Then
                _member.ArrayIndex.SafeSetValue(_owner, _count.ToString)
            End If
        End Function
    End Class

    Public Class Helper
        Public ReadOnly Element As XmlElement
        Public ReadOnly PressureUnits As GLOBALS.PressureUnitsType
        Public ReadOnly UseAi As Boolean

        Public Shared Function CreateFromStream(content As System.IO.Stream) As Helper
            Dim document = New XmlDocument()
            ' With no resolver, external DTDs and entities are not fetched while loading.
            document.XmlResolver = Nothing
            document.Load(content)
            Return New Helper(document.DocumentElement)
        End Function
        Public Shared Function CreateFromFile(dirPath As String, setupName As String, extension As String) As Helper
            Dim document = New XmlDocument()
            document.XmlResolver = Nothing
            document.Load(IO.Path.Combine(dirPath, setupName & extension))
            Return New Helper(document.DocumentElement)
        End Function

        Public Sub New(ByVal element As XmlElement)
            Me.Element = element
            ' The file's separators are used only when both attributes are present; otherwise the
            ' current culture's separators are applied. This happens as a side effect of
            ' constructing a Helper.
            If element.HasAttribute("DecimalSeparator") And element.HasAttribute("GroupSeparator") Then
                RALBETO.Framework.Core.Serializer.SetFileSeparators(element.GetAttribute("DecimalSeparator"), element.GetAttribute("GroupSeparator"))
            Else
                RALBETO.Framework.Core.Serializer.SetFileSeparators(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
            End If
            If element.HasAttribute("PressureUnits") Then
                ' The value is an integer code cast to the enum, so non-numeric text makes CInt
                ' throw; when the attribute is absent, PSI is used.
                PressureUnits = CType(CInt(element.GetAttribute("PressureUnits")), GLOBALS.PressureUnitsType)
            Else
                PressureUnits = GLOBALS.PressureUnitsType.PSI
            End If
            If element.HasAttribute("UseAI") Then
                UseAi = CBool(element.GetAttribute("UseAI"))
            Else
                UseAi = False
            End If

        End Sub

    End Class


    Public Sub Read(ByVal setup As Setup, ByVal helper As Helper, ByVal suppressPrompt As Boolean)
        Dim objStack = New ObjStack()
        objStack.Add(New ObjInfo(Nothing, setup))
        Read(objStack, helper.Element, helper, suppressPrompt)
    End Sub


    ''' <summary>
    ''' If the element name resolves to a member whose declared type is RecallSave, that object
    ''' reads the whole element itself and Visited is set on the top frame's member. Otherwise
    ''' attributes are applied and then children are read; only class-typed objects are supported.
    ''' </summary>
    Private Sub Read(ByVal objStack As ObjStack, ByVal element As XmlElement, ByVal helper As Helper, ByVal suppressPrompt As Boolean)
        Dim memberInfo As PersistentMember = Nothing
        Dim parentInfo As ObjInfo = Nothing
        If objStack.GetOwner(element.Name, parentInfo, memberInfo) Then
            Dim pClass = XmlClass.GetPersistentClass(memberInfo.MemberType)
            If pClass.RecallSave Then
                Dim obj = memberInfo.GetObject(parentInfo.Obj)
                CType(obj, IRecallSave).Recall(element, suppressPrompt, parentInfo.Obj, helper.PressureUnits)
                objStack.Top.Member.Visited = True
                Exit Sub
            End If
        End If
        If element.HasAttributes Then
            ReadAttributes(objStack, element)
        End If
        Dim objInfo = objStack.Top
        If objInfo.ObjType.IsClass Then
            ReadClass(objStack, element, helper, suppressPrompt)
        Else
            Throw New NotImplementedException()
        End If
    End Sub

    ''' <summary>
    ''' Sets each attribute whose name resolves to a member with CanRead, converting from text
    ''' through SafeSetValue. A failure is rethrown wrapped with "OwnerType/Member" as the message.
    ''' Attributes with unresolved names are ignored.
    ''' </summary>
    Private Sub ReadAttributes(ByVal objStack As ObjStack, ByVal element As XmlElement)
        For Each pAttribute As XmlAttribute In element.Attributes
            Dim member As PersistentMember = Nothing
            Dim objInfo As ObjInfo = Nothing
            If objStack.GetOwner(pAttribute.Name, objInfo, member) Then
                If member.CanRead Then
                    Try
                        member.SafeSetValue(objInfo.Obj, pAttribute.Value)
                    Catch ex As Exception
                        Throw New Exception(objInfo.ObjType.ToString & "/" & member.Name, ex)
                    End Try
                End If
            Else
                Select Case pAttribute.Name
                    Case "DecimalSeparator", "GroupSeparator", "Name", "VersionNumber"
                        Continue For
                End Select

            End If
        Next
    End Sub
    ''' <summary>
    ''' A child element matching neither a member nor an array is still read against the current
    ''' stack, so its attributes and children can resolve to members of the top or enclosing
    ''' objects.
    ''' </summary>
    Private Sub ReadClass(ByVal objStack As ObjStack, ByVal element As XmlElement, ByVal helper As Helper, ByVal suppressPrompt As Boolean)
        ' Keyed per array member and local to this call, so slot counting restarts each time a
        ' parent element is read.
        Dim arrays = New Dictionary(Of PersistentMember, ArrayInfo)
        Dim objInfo = objStack.Top
        For Each n As XmlNode In element.ChildNodes
            If n.NodeType = XmlNodeType.Text Then
                ' Save the inner text to the class value. 
                If objInfo.ObjClass.ClassValue IsNot Nothing Then
                    objInfo.ObjClass.ClassValue.SafeSetValue(objInfo.Obj, CType(n, XmlText).Value)
                    If objInfo.Member IsNot Nothing Then objInfo.Member.Visited = True
                End If

            ElseIf n.NodeType = XmlNodeType.Element Then
                Dim element2 = CType(n, XmlElement)
                Dim skipElement = False
                ' A child with any attribute whose value is exactly "MeltPressure" is skipped,
                ' along with its whole subtree, whatever that attribute is named.
                For Each xmlAttribute As XmlAttribute In element2.Attributes()
                    If xmlAttribute.InnerText = "MeltPressure" Then
                        skipElement = True
                        Exit For
                    End If
                Next
                If skipElement Then Continue For

                Dim parentInfo As ObjInfo = Nothing
                Dim member As PersistentMember = Nothing
                If objStack.GetOwner(element2.Name, parentInfo, member) Then
                    If Not member.CanRead Then
                        Continue For
                    End If
                    objStack.Push(member, member.GetObject(parentInfo.Obj))
                    Read(objStack, element2, helper, suppressPrompt)
                    objStack.Pop()
                Else
                    Dim handled = False
                    ' Frames are walked innermost first, matching GetOwner's precedence; the first
                    ' array member whose IsArrayElement test accepts the element takes it. The
                    ' ArrayInfo binds to the declaring frame, which may be an enclosing one.
                    For Each info In objStack.ToArray.Reverse
                        If handled Then
                            Exit For
                        End If
                        For Each child In info.ObjClass.ArrayElements
                            If child.IsArrayElement.Invoke(element2) Then
                                If Not arrays.ContainsKey(child) Then
                                    arrays.Add(child, New ArrayInfo(child, info))
                                End If
                                Dim array = arrays.Item(child)
                                Dim arrayElement = array.GetNext()
                                If arrayElement IsNot Nothing Then
                                    ' Array items are pushed without a member; an element whose
                                    ' slot is Nothing uses up the slot but is not read.
                                    objStack.Push(Nothing, arrayElement)
                                    Read(objStack, element2, helper, suppressPrompt)
                                    objStack.Pop()
                                End If
                                handled = True
                                Exit For
                            End If
                        Next
                    Next
                    If Not handled Then
                        Read(objStack, element2, helper, suppressPrompt)
                    End If
                End If

            End If
        Next

        ' Each array used is marked Visited for the coverage test; its name is looked up on the
        ' stack again, and a miss throws.
        For Each kvp In arrays
            Dim memberInfo As PersistentMember = Nothing
            Dim parentObjInfo As ObjInfo = Nothing
            If objStack.GetOwner(kvp.Key.Name, parentObjInfo, memberInfo) Then
                kvp.Key.Visited = True
            Else
                Throw New NotImplementedException("Invalid array " & kvp.Key.Name)
            End If
        Next

    End Sub

End Module
End Namespace
