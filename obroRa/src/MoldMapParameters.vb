''' <summary>
''' Holds the mold map setup: 24 nozzle slots (indices 0 to 23), each with a description and X/Y
''' values, plus an image file name. The constructor fills every slot, so no entry is Nothing.
''' MoldImageVar keeps only the file name part of any path it receives, and it signals the active
''' setup only when the stored name actually changes.
''' </summary>
Public Class MoldMapParameters
  Public Class Nozzle
    Public Description As New SetupVar(Of String)
    Public X As New SetupVar(Of Integer)
    Public Y As New SetupVar(Of Integer)
  End Class

  Public Nozzles(23) As Nozzle
  Public Image As New MoldImageVar

  Public Sub New()
    For ii = 0 To Nozzles.Length - 1
      Nozzles(ii) = New Nozzle
    Next
  End Sub
End Class

Public Class MoldImageVar : Inherits SetupVar(Of String)
  Public Sub New() : End Sub
  Public Overrides Sub Initialize(value As String)
    value = System.IO.Path.GetFileName(value)
    MyBase.Initialize(value)
  End Sub

  Public Overrides Property PendingUserValue As String
    Get
      Return MyBase.PendingUserValue
    End Get
    Set(value As String)
      ' The path is reduced before the comparison, so "C:\molds\a.png" and "D:\a.png" both become
      ' "a.png" and count as the same value; assigning either one after the other raises no event.
      value = System.IO.Path.GetFileName(value)
      If value <> MyBase.PendingUserValue Then
        MyBase.PendingUserValue = value
        ' When no setup is active, the value is still stored, but no change event fires.
        gActiveSetup?.OnImageChanged(EventArgs.Empty)
      End If
    End Set
  End Property
End Class
