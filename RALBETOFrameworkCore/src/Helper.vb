' Small diagnostics and utility helpers. These build caller-location text from the stack, fill
' arrays with new instances, count set bits and stamp log lines with the time and thread.
Namespace UI
Partial Public Module Helper

    Public Function MsgWhereAmI(Optional ByVal framesToSkip As Integer = 0) As String
        ' Adds one to skip its own frame. A call from Foo.Bar gives "@ Foo.Bar(42): " with that
        ' caller's line.
        Return "@ " & WhereAmI(framesToSkip + 1) & ": "
    End Function

    Public Function WhereAmI(Optional ByVal framesToSkip As Integer = 0) As String
        Dim myStack As New System.Diagnostics.StackTrace(True)
        ' Frame 0 is WhereAmI itself, so the caller sits at framesToSkip + 1. An empty string is
        ' returned when the stack is too shallow.
        If myStack.FrameCount < framesToSkip + 2 Then
            Return ""
        Else
            Dim myFrame As System.Diagnostics.StackFrame = myStack.GetFrame(framesToSkip + 1)
            Dim myMI As System.Reflection.MethodBase = myFrame.GetMethod()
            ' The line number is 0 when no debug symbols are available.
            Return myMI.DeclaringType.Name & "." & myMI.Name & "(" & myFrame.GetFileLineNumber.ToString & ")"
        End If
    End Function

    ''' <summary>
    ''' Each slot gets its own new instance, replacing any existing value.
    ''' </summary>
    Public Sub InitArray(Of T As New)(array As T())
        For i = 0 To array.GetLength(0) - 1
            array(i) = New T
        Next
    End Sub

    Public Sub InitArray(Of T As New)(array As T(,))
        For i = 0 To array.GetLength(0) - 1
            For j = 0 To array.GetLength(1) - 1
                array(i, j) = New T
            Next
        Next
    End Sub

    Public Function BitCount(number As Integer) As Integer
        Dim count As Integer = 0
        While number <> 0
            ' Each pass clears the lowest set bit. For example, 12 (1100) becomes 1000 and then 0,
            ' so the result is 2.
            number = number And (number - 1)
            count += 1
        End While
        Return count
    End Function

    Public Function TimeThreadStamp() As String
        ' Local time to the millisecond plus the managed thread id, for example "14:03:07.125 (9):
        ' ".
        Return DateTime.Now.ToString("HH:mm:ss.fff") & " (" & Threading.Thread.CurrentThread.ManagedThreadId.ToString & "): "
    End Function
End Module
End Namespace
