' Defines the support pieces for mapping arrays in XML: an attribute that carries a member name
' and a lookup that checks a member against a list of supported array names. It also defines an
' exception raised when an array is not recognized.
Imports System.Reflection
Imports System.Xml
Imports obroRa.XML

Namespace XML

    ''' <summary>
    ''' Attribute to link an array index to a member value
    ''' </summary>
    Public Class ArrayIndexAttribute
        Inherits System.Attribute
        Public ReadOnly MemberName As String

        Public Sub New(ByVal memberName As String)
            MyBase.New()
            Me.MemberName = memberName
        End Sub
    End Class

    Public Module GetArraySizeSupport

        Public Function IsArraySupported(ByVal supportedArrays As String, ByVal memberInfo As MemberInfo) As Boolean
            ' Each name is wrapped in pipes before it is searched for, so the list must be
            ' delimited like "|Points|Values|". That way "Id" does not match inside "|GridId|".
            Return (supportedArrays.IndexOf(String.Format("|{0}|", memberInfo.Name)) <> -1)
        End Function

        Public Sub ArrayNotSupport(ByVal parentObject As Object, ByVal memberInfo As MemberInfo)
            ' Always throws, so callers can use it as the fallback branch of an array-size lookup.
            Throw New ArrayNotSupportedException(parentObject, memberInfo)
        End Sub
    End Module

    Public Class ArrayNotSupportedException
        Inherits System.NotImplementedException

        Public Sub New(ByVal parentObject As Object, ByVal memberInfo As MemberInfo)
            MyBase.New(String.Format("{0}.GetArraySize does not recognize array {1}", parentObject.GetType(), memberInfo.Name))
        End Sub
    End Class
End Namespace
