Imports System.IO
Imports RALBETO.Framework.Core

''' <summary>
''' Keeps the error log as a text file in the log folder, one alarm per line:
''' text, user and time stamp separated by tabs.
''' </summary>
Public Class ErrorLoggingSvc
    ''' <summary>
    ''' One lock per instance makes Log, GetErrorLog and ClearErrorLog run one at a time. A read
    ''' therefore never sees a half-appended line, and a delete cannot overlap an append. Two
    ''' separate instances would not share this lock.
    ''' </summary>
    Private ReadOnly _lock As New Object

    ''' <summary>
    ''' The path is rebuilt on each use, so after Globals.sLogPath changes, later calls use the new
    ''' folder.
    ''' </summary>
    Private ReadOnly Property FilePath As String
        Get
            Return Path.Combine(Globals.sLogPath, "ErrorLog.txt")
        End Get
    End Property

    Public Sub Log(line As String)
        SyncLock _lock
            ' CreateDirectory does nothing when the folder already exists. It lets the first Log
            ' succeed after the folder has been removed.
            Directory.CreateDirectory(Globals.sLogPath)
            ' CR and LF become spaces so one alarm stays on one line when read back. Tabs pass
            ' through unchanged, so a tab inside the text becomes a field break on read-back.
            File.AppendAllText(FilePath, line.Replace(vbCr, " ").Replace(vbLf, " ") & Environment.NewLine)
        End SyncLock
    End Sub

    Public Function GetErrorLog() As IEnumerable(Of HardwareAlarmBase)
        Dim result As New List(Of HardwareAlarmBase)
        SyncLock _lock
            ' If there is no file yet, the result is an empty list. Returning inside SyncLock
            ' still releases the lock.
            If Not File.Exists(FilePath) Then Return result
            For Each line In File.ReadAllLines(FilePath)
                If String.IsNullOrWhiteSpace(line) Then Continue For
                ' A line with no tab gives one part and fills only Text. A line of the form
                ' "text<TAB>user<TAB>stamp" gives three parts and fills all three fields.
                Dim parts = line.Split(ControlChars.Tab)
                Dim alarm As New HardwareAlarmBase With {.Text = parts(0)}
                If parts.Length > 1 Then alarm.User = New User(parts(1))
                Dim stamp As DateTime
                ' If the stamp does not parse, TimeStamp keeps its default and the alarm is still
                ' added. TryParse uses the current culture, so a stamp written under another
                ' culture may not parse.
                If parts.Length > 2 AndAlso DateTime.TryParse(parts(2), stamp) Then alarm.TimeStamp = stamp
                result.Add(alarm)
            Next
        End SyncLock
        Return result
    End Function

    Public Sub ClearErrorLog()
        SyncLock _lock
            If File.Exists(FilePath) Then File.Delete(FilePath)
        End SyncLock
    End Sub
End Class
