Imports RALBETO.Framework.Core

''' <summary>
''' This is used to store, retrieve, and validate values from Q parameter
''' </summary>
Public Class QParameters
    ''' <summary>
    ''' Q2000 holds a layout version. ReadSetupName treats 0 there as a controller that has never
    ''' had a name written. WriteSetupName sets it to 1 before writing.
    ''' </summary>
    Private Const _QVersionNumberQParameter As Integer = 2000
    Private Const _QVersionNumber As Integer = 1

    ''' <summary>
    ''' This is an arbitrary limit we placed to ensure the Q variable indexing would not exceed the PMAC data limitation.
    ''' </summary>
    Public Const MaxSetupNameLength As Integer = 128
    ''' <summary>
    ''' Setup name Q parameters are read and written in groups of 8 per request.
    ''' </summary>
    Private Const _quantumSetupNameIo As Integer = 8
    ''' <summary>
    ''' Names start at Q2001. Each Q parameter holds two UTF-16 characters, so the 128-character cap
    ''' fills at most 64 parameters. The read loop scans up to Q2128 and stops at the first NUL.
    ''' </summary>
    Private Const _firstSetupNameQParameter As Integer = 2001
    Private Const _lastSetupNameQParameter As Integer = _firstSetupNameQParameter + MaxSetupNameLength - 1

    Public Shared Function ReadQVersionNumber() As Integer
        ' Returns 0 when disconnected, which callers cannot tell apart from an unwritten version.
        If Not ConnectionMgr.Current.IsConnected Then Return 0
        Dim setupVersionNumber As Integer
        ConnectionMgr.Current.DeviceServer.GetValue(Of Integer)(String.Format("&0Q{0}", _QVersionNumberQParameter), setupVersionNumber)
        Return setupVersionNumber
    End Function

    Public Shared Sub WriteQVersionNumber()
        If Not ConnectionMgr.Current.IsConnected Then Return
        ConnectionMgr.Current.DeviceServer.SendCommand(String.Format("&0Q{0}={1}", _QVersionNumberQParameter, _QVersionNumber))
    End Sub

    Public Shared Function ReadSetupName() As String
        If Not ConnectionMgr.Current.IsConnected Then
            Return String.Empty
        End If

        ' Version 0 means no name was ever written, so the Q values are not decoded.
        If ReadQVersionNumber() = 0 Then
            Return String.Empty
        End If

        Dim setupName As String = String.Empty
        Dim terminator As Char = ChrW(&H0)
        For iQPar As Integer = _firstSetupNameQParameter To _lastSetupNameQParameter Step _quantumSetupNameIo
            Dim values() As Double = ConnectionMgr.Current.DeviceServer.GetValue("&0Q", iQPar, _quantumSetupNameIo)
            If values Is Nothing Then
                Return setupName
            End If
            For Each value As Double In values
                ' The value goes through CInt and then into little-endian bytes. Bytes 0-1 give
                ' the first character and bytes 2-3 the second. Example: 4325441 (&H420041) yields
                ' "A" then "B".
                Dim bytes As Byte() = BitConverter.GetBytes(CInt(value))
                For i As Integer = 0 To 2 Step 2
                    Dim c As Char = BitConverter.ToChar(bytes, i)
                    ' Decoding stops at the first NUL. A name with no NUL runs on to the end of
                    ' the scanned range.
                    If c = terminator Then
                        Return setupName
                    End If
                    setupName &= c
                Next
            Next
        Next
        Return setupName
    End Function

    Public Shared Sub WriteSetupName(ByVal setupName As String)
        If Not ConnectionMgr.Current.IsConnected Then
            Return
        End If

        ' The version is written first so that ReadSetupName will decode the name afterward.
        WriteQVersionNumber()

        ' setupName must not be Nothing; ToCharArray is called on it.
        Dim characters As List(Of Char) = New List(Of Char)(setupName.ToCharArray())
        ' add the terminator to the end
        characters.Add(ChrW(&H0))
        ' even it out.
        If (characters.Count And 1) = 1 Then
            characters.Add(ChrW(&H0))
        End If

        ' Trim the setup name at the maximum length.  This limitation is in place to ensure the PMac letter indexing doesn't exceed 'z'.
        If characters.Count > MaxSetupNameLength Then
            ' Names of 128 or more characters keep only their first 128 and lose the NUL
            ' terminator.
            characters.RemoveRange(MaxSetupNameLength, characters.Count - MaxSetupNameLength)
        End If

        ' Count is even here, so the division is exact. Example: "AB" becomes A, B, NUL, NUL, so
        ' maxIndex = 1, giving Q2001 = 4325441 and Q2002 = 0.
        Dim maxIndex As Integer = (characters.Count / 2) - 1
        Dim currentCharIndex As Integer = 0

        Dim commands As List(Of String) = New List(Of String)
        ' Each pass covers up to 8 Q parameters (16 characters) and sends them as one command
        ' list.
        For currentStartIndex As Integer = 0 To maxIndex Step _quantumSetupNameIo
            commands.Clear()

            ' start this group of 8 commands with an address specifier
            commands.Add("&0")

            ' set up an ending index.  It will be either the actual end of this group of 8 or, the last item of the name, whichever comes first.
            Dim currentEndIndex As Integer = Math.Min(currentStartIndex + _quantumSetupNameIo - 1, maxIndex)

            ' for the sake of simplicity, Q parameters will contain 2 characters each and be adjacent.
            For groupIndex As Integer = currentStartIndex To currentEndIndex
                ' NOTE: It could be '4' without a terminator.  Could facilitate bytes[4];
                Dim bytes As Byte() = New Byte(4) {}

                'first character of the quantum
                Dim temp As Byte() = BitConverter.GetBytes(characters(currentCharIndex))
                ' currentCharIndex runs across groups. It advances by two per Q parameter, so
                ' after pass n it sits at 16n.
                currentCharIndex += 1
                ' so the characters go from left to right.
                bytes(0) = temp(0)
                bytes(1) = temp(1)

                'second character of the quantum
                temp = BitConverter.GetBytes(characters(currentCharIndex))
                currentCharIndex += 1
                ' so the characters go from left to right.
                bytes(2) = temp(0)
                bytes(3) = temp(1)

                ' now we can turn these four bytes into an integer sized variable.
                Dim value As Integer = BitConverter.ToInt32(bytes, 0)

                ' now, generate the actual command
                commands.Add(PMacDeviceServer.BuildSetCommand(Of Integer)(String.Format("q{0}", _firstSetupNameQParameter + groupIndex), value))
            Next

            ' A hardware save is requested once per group of 8, not once per name.
            ConnectionMgr.Current.DeviceServer.SendCommand(commands)

            'Save the changes
            MainModule.RequestHardwareSave()
        Next
    End Sub

    ''' <summary>This class populates the memory space of the Q parameters.  We use it to define which Q parameters are used for setup names and descriptions.</summary>
    Private Class QRange
        Inherits CommittableVar(Of String)

        ''' <summary>
        ''' Stays -1 only until ChangeMapping runs; the constructor calls it straight away.
        ''' </summary>
        Private _count As Integer = -1
        Private _baseAddress As Integer

        Public Sub New(ByVal baseAddress As Integer, ByVal count As Integer)
            ChangeMapping(baseAddress, count)
        End Sub

        Public Property PendingIoArray As String()
            Get
                ' Splits on a single space, so entries must be separated by exactly one space. An
                ' empty value yields one empty entry.
                Return Split(PendingIoValue, " ")
            End Get
            Set(ByVal value As String())
                PendingIoValue = Join(value, " ")
            End Set
        End Property

        Public Property PendingUserArray As String()
            Get
                Return Split(PendingUserValue, " ")
            End Get
            Set(ByVal value As String())
                PendingUserValue = Join(value, " ")
            End Set
        End Property

        ''' <summary>
        ''' This will set the Q parameters for reading as integers.
        ''' </summary>
        Public Sub GetValueFromController()
            ' Reads _count values from Q_baseAddress onward. A Nothing result leaves the current
            ' value untouched.
            Dim vals As Double() = ConnectionMgr.Current.DeviceServer.GetValue("&0Q", _baseAddress, _count)
            If vals Is Nothing Then
                Return
            End If

            Dim paramStrings As New List(Of String)()
            For i As Integer = 0 To vals.Length - 1
                ' CInt rounds to the nearest integer, with ties going to even, before formatting.
                paramStrings.Add(CInt(vals(i)).ToString())
            Next

            Initialize(String.Join(" ", paramStrings))
        End Sub

        ''' <summary>
        ''' Change the base address from what it was
        ''' </summary>
        ''' <param name="baseAddress"></param>
        ''' <param name="count"></param>
        Public Sub ChangeMapping(baseAddress As Integer, count As Integer)
            _baseAddress = baseAddress
            _count = count
            ' Example: base 60 with count 10 gives "&0Q60..69".
            ProcessName = String.Format("&0Q{0}..{1}", baseAddress, baseAddress + count - 1)
        End Sub

        Protected Overrides Sub AddToUpdateList()
            Dim nd As PMacDeviceServer = ConnectionMgr.Current.DeviceServer
            Dim io As String() = PendingIoArray
            ' Always writes exactly _count parameters. Missing entries become "0" and extra
            ' entries are dropped.
            Dim cmds(_count - 1) As String
            For i As Integer = 0 To _count - 1
                Dim value As String
                If i < io.Length Then
                    value = io(i)
                Else
                    value = "0"
                End If

                cmds(i) = PMacDeviceServer.BuildSetCommand(Of String)(String.Format("Q{0}", _baseAddress + i), value)
            Next
            ConnectionMgr.Current.DeviceServer.SendCommand(cmds)

            Initialize(PendingIoValue)
        End Sub

        Protected Overrides Sub RemoveFromUpdateList()
        End Sub
    End Class

    ''' <summary>
    ''' Stores a 20-character analog input description as one character code per Q parameter, split
    ''' across two 10-parameter ranges.
    ''' </summary>
    Public Class AiDescription
        Private ReadOnly _part1 As QRange
        Private ReadOnly _part2 As QRange
        Private _analogId As Integer

        Public Property PendingValue As String
            Get
                Return ConstructString(_part1.PendingUserArray, _part2.PendingUserArray)
            End Get
            Set(value As String)
                ' Two fixed 10-entry arrays. DeconstructString fills all 20 slots.
                Dim part1(10 - 1) As String
                Dim part2(10 - 1) As String
                DeconstructString(value, part1, part2)
                _part1.PendingUserArray = part1
                _part2.PendingUserArray = part2
            End Set
        End Property

        Public Sub New(ByVal targetId As Integer, Optional readController As Boolean = True)
            _analogId = targetId
            ' Each input gets 20 consecutive Q parameters starting at targetId * 20. Example:
            ' targetId 3 uses Q60..69 and Q70..79.
            Dim basePart1 As Integer = targetId * (10 * 2)
            Dim basePart2 As Integer = basePart1 + 10

            _part1 = New QRange(basePart1, 10)
            _part2 = New QRange(basePart2, 10)

            If readController Then
                _part1.GetValueFromController()
                _part2.GetValueFromController()
            End If
        End Sub

        Private Function ConstructString(ByVal part1 As String(), ByVal part2 As String()) As String
            Dim allParts As New List(Of String)(part1)
            allParts.AddRange(part2)

            Dim result As String = String.Empty
            For Each charCode As String In allParts
                Dim i As Integer
                ' Decoding stops at the first entry that is not an integer or is 0, so a 0
                ' anywhere ends the text.
                If Not Integer.TryParse(charCode, i) Then
                    Exit For
                End If

                If i = 0 Then
                    Exit For
                End If

                result &= ChrW(i)
            Next

            Return result
        End Function

        Private Sub DeconstructString(ByVal value As String, ByRef part1 As String(), ByRef part2 As String())
            Dim chars As Char() = value.ToCharArray()
            Dim chars2 As String() = New String(20 - 1) {}
            ' Text past 20 characters is dropped. Shorter text is padded with "0", which
            ' ConstructString reads as the end.
            For i As Integer = 0 To 19
                If i < chars.Count Then
                    ' AscW gives the character's UTF-16 code, which ConstructString
                    ' decodes with ChrW.
                    chars2(i) = AscW(chars(i)).ToString()
                Else
                    chars2(i) = "0"
                End If
            Next

            Array.Copy(chars2, 0, part1, 0, 10)
            Array.Copy(chars2, 10, part2, 0, 10)
        End Sub
    End Class
End Class
