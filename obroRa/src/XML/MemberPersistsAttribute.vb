' Attribute that marks a member for XML persistence. It carries flags for attribute versus element
' form, read or write direction and element suppression, an optional name, and the sections the
' member belongs to. Writer.HasSection treats an empty section list as belonging to every section.
Option Explicit On

Imports System.Linq

Namespace XML
Public Class MemberPersistsAttribute
    Inherits Attribute
    Public IsAttribute As Boolean = False
    Public IsClassValue As Boolean = False
    Public IsReadOnly As Boolean = False
    Public IsWriteOnly As Boolean = False
    Public SuppressElement As Boolean = False
    Public Name As String = Nothing

    Public IsMotorValue As Boolean = False
    Public IsStepValue As Boolean = False


    Private ReadOnly _sectionList As List(Of String)
    ''' <summary>
    ''' Returns a fresh array each time, so callers cannot change the stored sections after
    ''' construction.
    ''' </summary>
    Friend ReadOnly Property SectionList As String()
        Get
            Return _sectionList.ToArray()
        End Get
    End Property

    Public Sub New()
        _sectionList = New List(Of String)()
    End Sub
    Public Sub New(sectionName As String)
        _sectionList = New List(Of String)()
        _sectionList.Add(sectionName)
    End Sub

    Public Sub New(sectionNames As String())
        _sectionList = New List(Of String)()
        _sectionList.AddRange(sectionNames)
    End Sub

End Class
End Namespace
