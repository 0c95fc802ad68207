' Lets a type state an array's size for a given reflected member.
Imports System.Reflection

Namespace XML
    Public Interface IGetArraySize
        Function GetArraySize(memberInfo As MemberInfo) As Integer
    End Interface

End Namespace
