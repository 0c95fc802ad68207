' Parses INI text into an ordered list of sections, each holding its blank, comment and setting
' lines in file order, so that ToByteArray can write back much the same layout. Lines before the
' first header go into a nameless first section, which writes no header. Section and setting
' lookups ignore case. SetValue appends any missing section or setting at the end. Comments and
' blank lines are kept, but section headers and settings are rebuilt from their parsed parts, so
' spacing and quoting inside them may change on write. Any ill-formed line makes the constructor
' throw.
Imports System.IO
Imports System.Text

Public Class IniFile

  ''' <summary>
  ''' Sections in file order. Equality and output both depend on this order.
  ''' </summary>
  Private _sections As New List(Of SectionLine)

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Makes a deep copy through Clone. Setting lines are rebuilt from their parsed parts, so the
  ''' copy holds normalized text.
  ''' </summary>
  Public Sub New(src As IniFile)
    For Each line In src._sections
      _sections.Add(DirectCast(line.Clone, SectionLine))
    Next
    Dump()
  End Sub

  Public Sub New(contents() As Byte)
    Me.New(New MemoryStream(contents), "Byte()")
  End Sub

  Public Sub New(contents As MemoryStream, Optional desc As String = "MemoryStream")
    Me.New(New StreamReader(contents), desc)
  End Sub

  Public Sub New(path As String)
    ' Reads the whole file into memory first. A missing file makes File.ReadAllBytes throw here.
    Me.New(New MemoryStream(File.ReadAllBytes(path)), "String")
  End Sub

  Public Sub New(reader As StreamReader, Optional desc As String = "StreamReader")

    ' Holds any lines that appear before the first section header.
    Dim curr As New SectionLine(String.Empty, 0)
    _sections.Add(curr)

    ' Line numbers start at 1 and are used only in the parse error messages.
    Dim num As Integer
    While Not reader.EndOfStream
      num += 1
      Dim line = reader.ReadLine
      ' The trimmed text is used only to classify the line. Each Line object keeps the untrimmed
      ' original.
      Dim test = line.Trim
      Dim toAdd As Line

      If test.Length = 0 Then
        toAdd = New BlankLine(line, num)

      ElseIf test(0) = "#" Then
        toAdd = New CommentLine(line, num)

      ElseIf test(0) = "[" Then
        ' A header line is not added to any line list. The section rebuilds it from its name when
        ' writing, and Continue While skips the Add below.
        curr = New SectionLine(line, num)
        _sections.Add(curr)
        Continue While

      Else
        toAdd = New SettingLine(line, num)

      End If

      curr.Add(toAdd)
    End While

    ' Tidy up the end of the file.
    While _sections.Count > 0 AndAlso Not _sections(_sections.Count - 1).Trim
      _sections.RemoveAt(_sections.Count - 1)
    End While

    Dump()
  End Sub

  ''' <summary>
  ''' A missing section or setting gives an empty string, which cannot be told apart from an empty
  ''' value.
  ''' </summary>
  Public Function GetValue(section As String, setting As String) As String
    Dim sl = GetSection(section)
    Return If(sl Is Nothing, String.Empty, sl.GetValue(setting))
  End Function

  ''' <summary>
  ''' This overload leaves an existing comment on the setting as it is.
  ''' </summary>
  Public Sub SetValue(section As String, setting As String, value As String)
    Dim sl = GetCreateSection(section)
    sl.SetValue(setting, value)
  End Sub
  Public Sub SetValue(section As String, setting As String, value As String, comment As String)
    Dim sl = GetCreateSection(section)
    sl.SetValue(setting, value, comment)
  End Sub
  Private Sub Dump()
  End Sub

  ''' <summary>
  ''' Every line ends with LF only. Encoding.UTF8.GetBytes adds no byte order mark.
  ''' </summary>
  Public Function ToByteArray() As Byte()
    Dim stream As New MemoryStream
    For Each line In _sections
      line.Write(stream)
    Next
    Dim reply = stream.ToArray
    Return reply
  End Function

  Public Shared Operator =(a As IniFile, b As IniFile) As Boolean
    ' Two Nothing references are equal. Nothing and an instance are not.
    If a Is Nothing OrElse b Is Nothing Then Return a Is b
    Return a.IsSameAs(b)
  End Operator

  Public Shared Operator <>(a As IniFile, b As IniFile) As Boolean
    Return Not (a = b)
  End Operator

  ''' <summary>
  ''' The comparison depends on order: the same sections in a different order are not equal.
  ''' </summary>
  Private Function IsSameAs(other As IniFile) As Boolean
    If _sections.Count <> other._sections.Count Then Return False
    For n = 0 To _sections.Count - 1
      If Not _sections(n).IsSameAs(other._sections(n)) Then Return False
    Next
    Return True
  End Function

  Private Function GetCreateSection(name As String) As SectionLine
    Dim reply = GetSection(name)
    If reply Is Nothing Then
      ' A new section goes at the end of the file with line number 0.
      reply = New SectionLine(String.Format("[{0}]", name), 0)
      _sections.Add(reply)
    End If
    Return reply
  End Function
  Private Function GetSection(name As String) As SectionLine
    ' With duplicate section names, the first match wins. An empty name finds the nameless leading
    ' section.
    Dim uname = name.ToUpper
    For Each section In _sections
      If section.Name.ToUpper = uname Then Return section
    Next
    Return Nothing
  End Function


  Private MustInherit Class Line
    Protected ReadOnly _original As String
    Public MustOverride Function Clone() As Line
    Public MustOverride Function IsSameAs(other As Line) As Boolean
    Public MustOverride Sub Write(stream As MemoryStream)
    Public MustOverride Function IsBlank() As Boolean
    Protected Sub New(original As String)
      _original = original
    End Sub
    Protected Sub Write(stream As MemoryStream, line As String)
      ' Each line is written on its own with a trailing LF, whatever line ending the source used.
      Dim bytes = System.Text.Encoding.UTF8.GetBytes(line & vbLf)
      stream.Write(bytes, 0, bytes.Length)
    End Sub
    Protected Sub Oops(lineType As String, lineNumber As Integer)
      ' Always throws, so nothing after an Oops call in a constructor runs. Clones and created
      ' lines pass -1 or 0 as the line number.
      Throw New Exception(String.Format("Ill-formed {0} '{1}' at line {2}", lineType, _original, lineNumber))
    End Sub
  End Class
  Private Class SectionLine
    Inherits Line

    Private _lines As New List(Of Line)
    Private _name As String
    Public ReadOnly Property Name As String
      Get
        Return _name
      End Get
    End Property
    ''' <summary>
    ''' An empty original makes the nameless section. Otherwise the name lies between the first "["
    ''' and the first "]": "  [Motors] x" gives "Motors" and drops " x" on write, and "][" throws
    ''' because "]" comes first.
    ''' </summary>
    Public Sub New(original As String, lineNumber As Integer)
      MyBase.New(original)
      If original.Length = 0 Then
        _name = String.Empty
      Else
        Dim nstart = original.IndexOf("[")
        Dim nend = original.IndexOf("]")
        If nstart = -1 OrElse nend = -1 OrElse nend < nstart Then Oops("section", lineNumber)
        _name = original.Substring(nstart + 1, nend - nstart - 1)
      End If
    End Sub
    Public Sub Add(theLine As Line)
      _lines.Add(theLine)
    End Sub
    Public Function GetValue(setting As String) As String
      Dim sl = GetSetting(setting)
      Return If(sl Is Nothing, String.Empty, sl.Value)
    End Function
    Public Sub SetValue(setting As String, value As String)
      GetCreateSetting(setting).Value = value
    End Sub
    Public Sub SetValue(setting As String, value As String, comment As String)
      Dim sl = GetCreateSetting(setting)
      sl.Value = value
      sl.Comment = comment
    End Sub
    Public Overrides Function Clone() As Line
      ' A clone is built from the rebuilt header, and its lines are cloned one by one.
      Dim reply = New SectionLine(Me.BuildLine, -1)
      For Each line In _lines
        reply._lines.Add(line.Clone)
      Next
      Return reply
    End Function
    Public Overrides Function IsSameAs(other As Line) As Boolean
      If other.GetType IsNot Me.GetType Then Return False
      Dim cother = DirectCast(other, SectionLine)
      ' Names are compared with VB string equality here, unlike the uppercased comparison used for
      ' lookups.
      If Me.Name <> cother.Name Then Return False
      If _lines.Count <> cother._lines.Count Then Return False
      For n = 0 To _lines.Count - 1
        If Not _lines(n).IsSameAs(cother._lines(n)) Then Return False
      Next
      Return True
    End Function
    ''' <summary>
    ''' Removes trailing lines that are blank and reports whether any lines remain. IniFile uses the
    ''' result to drop sections left empty at the end of the file.
    ''' </summary>
    Public Function Trim() As Boolean
      While _lines.Count > 0 AndAlso _lines(_lines.Count - 1).IsBlank
        _lines.RemoveAt(_lines.Count - 1)
      End While
      Return _lines.Count > 0
    End Function
    Public Overrides Sub Write(stream As MemoryStream)
      ' The nameless leading section writes only its lines, with no header.
      If Name.Length > 0 Then Write(stream, BuildLine)
      For Each line In _lines
        line.Write(stream)
      Next
    End Sub
    Public Overrides Function IsBlank() As Boolean
      Return _lines.Count = 0
    End Function

    Private Function BuildLine() As String
      Return "[" & Name & "]"
    End Function
    Private Function GetCreateSetting(name As String) As SettingLine
      Dim reply = GetSetting(name)
      If reply Is Nothing Then
        ' A new setting goes after the section's last line, even if that line is a trailing blank
        ' line or a comment.
        reply = New SettingLine(String.Format("{0}=", name), -1)
        _lines.Add(reply)
      End If
      Return reply
    End Function
    Private Function GetSetting(name As String) As SettingLine
      Dim uname = name.ToUpper()
      For Each line In _lines
        ' Matches on the exact type, so blank and comment lines are skipped.
        If line.GetType Is GetType(SettingLine) Then
          Dim sl = DirectCast(line, SettingLine)
          If sl.Name.ToUpper = uname Then Return sl
        End If
      Next
      Return Nothing
    End Function
  End Class
  Private Class CommentLine
    Inherits Line
    Public Sub New(original As String, lineNumber As Integer)
      MyBase.New(original)
      Dim test = original.TrimStart
      ' Indentation is allowed, so "   # x" is accepted and written back unchanged.
      If test.Length = 0 OrElse test(0) <> "#" Then Oops("comment", lineNumber)
    End Sub
    Public Overrides Function Clone() As Line
      Return New CommentLine(_original, -1)
    End Function
    Public Overrides Function IsSameAs(other As Line) As Boolean
      If other.GetType IsNot Me.GetType Then Return False
      Return _original = DirectCast(other, CommentLine)._original
    End Function
    Public Overrides Sub Write(stream As MemoryStream)
      Write(stream, _original)
    End Sub
    Public Overrides Function IsBlank() As Boolean
      Return String.IsNullOrWhiteSpace(_original)
    End Function
  End Class
  Private Class SettingLine
    Inherits Line

    Private _name As String
    Public ReadOnly Property Name As String
      Get
        Return _name
      End Get
    End Property
    Private _value As String
    Public Property Value As String
      Get
        Return _value
      End Get
      Set(value As String)
        _value = value
      End Set
    End Property
    Private _comment As String
    Public Property Comment As String
      Get
        Return _comment
      End Get
      Set(value As String)
        _comment = value
      End Set
    End Property
    Private Shared ReadOnly _whiteSpace() As Char = {" "c, ControlChars.Tab}

    Public Sub New(original As String, lineNumber As Integer)
      MyBase.New(original)
      ' Syntax should be:
      '   name=value # comment
      ' where all but "name" are optional
      Dim test = original.Trim
      ' There must be at least one character before "=". A line with no "=", or one starting with
      ' "=", throws.
      Dim epos = test.IndexOf("=")
      If epos <= 0 Then Oops("setting", lineNumber)
      _name = test.Substring(0, epos)
      ' Spaces before "=" become part of the name and make it throw, so "key = 1" is rejected
      ' while "key= 1" is accepted.
      If _name.IndexOfAny(_whiteSpace) <> -1 Then Oops("setting", lineNumber)
      test = test.Substring(epos + 1).Trim
      If test.Length = 0 Then
        _value = String.Empty
        _comment = String.Empty
        Exit Sub
      End If
      ' An unquoted value ends at the first space, tab or "#".
      Dim always As Char() = {" "c, ControlChars.Tab, "#"c}
      ' See if the value is delimited
      If test(0) = "'" OrElse test(0) = """" Then
        Dim delim = test(0)
        _value = String.Empty
        Dim first = True
        While test.Length > 0 AndAlso test(0) = delim
          test = test.Substring(1)
          Dim ldel = test.IndexOf(delim)
          ' A value with an opening quote but no closing quote throws.
          If ldel = -1 Then Oops("setting", lineNumber)
          ' Strip dups
          If Not first Then _value &= delim
          first = False
          If ldel > 0 Then _value &= test.Substring(0, ldel)
          test = test.Substring(ldel + 1)
        End While
      Else
        ' When text follows the value, it must be a "#" comment. "x=abc def" throws at the comment
        ' check because "def" does not start with "#".
        Dim rpos = test.IndexOfAny(always)
        If rpos = -1 Then
          ' Everything to the end is the value
          _value = test
          test = String.Empty
        Else
          ' Everything to the next whitespace or # is the value
          _value = test.Substring(0, rpos)
          test = test.Substring(rpos)
        End If
      End If
      ' Deal with any comment
      test = test.TrimStart
      If test.Length = 0 Then
        _comment = String.Empty
      ElseIf test(0) <> "#" Then
        Oops("setting", lineNumber)
      Else
        ' This is a comment - cull following spaces
        _comment = test.Substring(1).TrimStart
      End If
    End Sub

    Public Overrides Function Clone() As Line
      ' A clone is made by parsing the rebuilt text again, so it ends up with the same name, value
      ' and comment.
      Dim reply = New SettingLine(Me.BuildLine, -1)
      Return reply
    End Function
    Public Overrides Function IsSameAs(other As Line) As Boolean
      If other.GetType IsNot Me.GetType Then Return False
      ' Settings are compared by their rebuilt text, so "x=1#c" and "x=1 # c" count as the same.
      Return Me.BuildLine = DirectCast(other, SettingLine).BuildLine
    End Function
    Public Overrides Sub Write(stream As MemoryStream)
      Write(stream, BuildLine)
    End Sub
    Public Overrides Function IsBlank() As Boolean
      Return False
    End Function

    Private Function BuildLine() As String
      Dim reply = Name & "="
      ' A value holding a space, tab or "#", or starting with a quote, is written in double quotes
      ' with any inner " doubled. Other values are written bare.
      If Value.IndexOfAny(_whiteSpace) = -1 AndAlso Value.IndexOf("#"c) = -1 AndAlso
         (Value.Length = 0 OrElse (Value(0) <> """"c AndAlso Value(0) <> "'"c)) Then
        reply &= Value
      Else
        ' Delimit it
        Dim tuse = Value
        tuse = tuse.Replace("""", """""") ' Always use "
        reply &= """" & tuse & """"
      End If
      ' The " # " separator is the form the parser reads back, with the spaces after "#" stripped.
      If Comment.Length > 0 Then reply &= " # " & Comment
      Return reply
    End Function
  End Class
  ''' <summary>
  ''' Whitespace-only text is written back as an empty line, and all blank lines compare equal.
  ''' </summary>
  Private Class BlankLine
    Inherits Line
    Public Sub New(original As String, lineNumber As Integer)
      MyBase.New(original)
      If original.Trim.Length <> 0 Then Oops("blank line", lineNumber)
    End Sub
    Public Overrides Function Clone() As Line
      Return New BlankLine(String.Empty, -1)
    End Function
    Public Overrides Function IsSameAs(other As Line) As Boolean
      Return other.GetType Is GetType(BlankLine)
    End Function
    Public Overrides Sub Write(stream As MemoryStream)
      Write(stream, String.Empty)
    End Sub
    Public Overrides Function IsBlank() As Boolean
      Return True
    End Function
  End Class

End Class
