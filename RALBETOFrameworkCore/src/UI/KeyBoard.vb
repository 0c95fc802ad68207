' Provides an on-screen keyboard that edits the TextBox assigned to InputTextBox. OnLoad hooks
' mouse handlers onto every child button, and a press counts only when the mouse is released over
' the same button it went down on. Keys with one-character text insert that character at the
' caret; named buttons backspace, shift, switch layouts or raise EnterPressed. The current layout
' lives in the button texts themselves: btQ shows digits or symbols, btA shows the letter case,
' and each button's Tag keeps its original text for restoring.
Imports System.ComponentModel

Namespace UI
''' <summary>
''' Represents a on-screen keyboard
''' </summary>
Public Class KeyBoard
    ''' <summary>
    ''' Gets or sets the TextBox the keyboard edits.
    ''' </summary>
    <Description("TextBox control edited by the keyboard")>
    <Category("Keyboard")>
    Public Property InputTextBox As TextBox
        Get
            Return _textBox
        End Get
        Set(value As TextBox)
            _textBox = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards straight to the TextBox, so InputTextBox must be set before this is read or
    ''' written.
    ''' </summary>
    Public Property IsPassword As Boolean
        Get
            Return _textBox.UseSystemPasswordChar
        End Get
        Set(value As Boolean)
            _textBox.UseSystemPasswordChar = value
        End Set
    End Property

    Public Property AllowSpecialCharacters As Boolean

    ''' <summary>
    ''' The value is also kept in _periodEnabled because the symbol layout forces btPeriod on and
    ''' later restores this setting.
    ''' </summary>
    Public Property EnablePeriod As Boolean
        Get
            Return btPeriod.Enabled
        End Get
        Set(value As Boolean)
            _periodEnabled = value
            btPeriod.Enabled = value
        End Set
    End Property

    <Description("Enter pressed")>
    <Category("Keyboard")>
    Public Event EnterPressed As EventHandler

    ''' <summary>
    ''' WithEvents lets the Handles clauses below follow whichever TextBox is assigned, and moves
    ''' them when it is replaced.
    ''' </summary>
    Private WithEvents _textBox As TextBox = Nothing

    ''' <summary>
    ''' Holds the shifted form of each punctuation key. Shift looks up every single-character button
    ''' that is neither a letter nor a digit here. Each current entry maps to itself, so those keys
    ''' keep their text.
    ''' </summary>
    Private Shared _shiftMap As New Dictionary(Of Char, Char)

    Private _periodEnabled As Boolean
    Private _shiftImage As Image

    ''' <summary>
    ''' When True, MouseDown records no pressed button, so no key can fire.
    ''' </summary>
    Private _isTouching As Boolean
    ''' <summary>
    ''' if mouse it down, keeps track of the control
    ''' </summary>
    Private _mouseDownControl As Control = Nothing

    Shared Sub New()
        InitializeShiftMap()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Each instance saves its default texts only on its first load, because a Static local in
        ' an instance method is kept per instance.
        If Not Helper.DesignMode Then
            For Each ctrl In ControlsHelpers.GetChildren(Of Button)(Me)
                AddHandler ctrl.MouseDown, AddressOf input_MouseDown
                AddHandler ctrl.MouseMove, AddressOf input_MouseMove
                AddHandler ctrl.MouseUp, AddressOf input_MouseUp
            Next
            Static initialized As Boolean
            If Not initialized Then
                _SaveDefaultKeybaord()
                initialized = True
            End If
            UpdateUI()
        End If
    End Sub

    Private Sub _textBox_KeyDown(sender As Object, e As KeyEventArgs) Handles _textBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            RaiseEvent EnterPressed(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' A click in the TextBox can move the caret, which changes whether Backspace is usable.
    ''' </summary>
    Private Sub _textBox_UpdateUI(sender As Object, e As EventArgs) Handles _textBox.MouseDown, _textBox.TextChanged
        UpdateUI()
    End Sub

    Private Sub UpdateUI()
        ' Backspace needs text and a caret past position 0.
        btEnter.Enabled = _textBox IsNot Nothing AndAlso Not String.IsNullOrEmpty(_textBox.Text)
        btBackSpace.Enabled = btEnter.Enabled AndAlso _textBox.SelectionStart > 0
        ' Without special characters, btChars copies the switch button's label and acts as a
        ' second layout switch.
        If Not AllowSpecialCharacters Then
            btChars.Text = btSwitchKeyboard.Text
        End If
    End Sub

    Private Sub input_MouseDown(sender As Object, e As MouseEventArgs)
        If Not _isTouching Then
            _mouseDownControl = DirectCast(sender, Control)
        End If
    End Sub

    Private Sub input_MouseMove(sender As Object, e As MouseEventArgs)
        ' AndAlso binds tighter than OrElse. The press is cancelled when the pointer leaves the
        ' pressed button's bounds (for example e.X = -3), or when another control reports
        ' movement.
        If _mouseDownControl Is sender AndAlso _mouseDownControl IsNot Nothing AndAlso _
                (e.X < 0 Or e.Y < 0 Or e.X >= _mouseDownControl.Width Or e.Y >= _mouseDownControl.Height) _
                OrElse _mouseDownControl IsNot sender Then

            _mouseDownControl = Nothing
        End If
    End Sub

    Private Sub input_MouseUp(sender As Object, e As MouseEventArgs)
        If _mouseDownControl Is sender Then
            ' The one-character test comes first, so any button whose text is a single character
            ' types it. This includes btLShift while it shows "|" in the symbol layout.
            If _mouseDownControl.Text.Length = 1 Then
                InsertChar(_mouseDownControl.Text.Chars(0))
            ElseIf _mouseDownControl Is btBackSpace Then
                Backspace()
            ElseIf _mouseDownControl Is btLShift Or _mouseDownControl Is btRShift Then
                Shift()
            ElseIf _mouseDownControl Is btSpace Then
                InsertChar(" "c)
            ElseIf _mouseDownControl Is btSwitchKeyboard Then
                SwitchKeyboard()
            ElseIf _mouseDownControl Is btChars And AllowSpecialCharacters Then
                _SwitchChars()
            ElseIf _mouseDownControl Is btChars And AllowSpecialCharacters = False Then
                SwitchKeyboard()
            ElseIf _mouseDownControl Is btEnter Then
                RaiseEvent EnterPressed(Me, New EventArgs)
            Else
                Throw New NotImplementedException(_mouseDownControl.Name)
            End If
            _mouseDownControl = Nothing
        End If
    End Sub

    Private Shared Sub InitializeShiftMap()
        AddToShiftMap("'"c)
        AddToShiftMap(","c)
        AddToShiftMap("."c)
        AddToShiftMap("-"c)
    End Sub

    Private Shared Sub AddToShiftMap(c1 As Char)
        _shiftMap.Add(c1, c1)
    End Sub

    Private Shared Sub AddToShiftMap(c1 As Char, c2 As Char)
        _shiftMap.Add(c1, c2)
        _shiftMap.Add(c2, c1)
    End Sub

    Private Sub Shift()
        ' The offset flips the case of ASCII letters. When btA shows "A", 'Q' (81) plus 32 gives
        ' 'q' (113); otherwise the offset of -32 goes back to upper case.
        Dim shiftDist As Integer = IIf(btA.Text = "A", 32, -32)
        For Each b As Control In ControlsHelpers.GetChildren(Of Button)(Me)
            If TypeOf b Is Button And b.Text.Length = 1 Then
                Dim c As Char = b.Text.Chars(0)
                If Char.IsLetter(c) Then
                    b.Text = ChrW(AscW(c) + shiftDist)
                ElseIf Not Char.IsDigit(c) Then
                    b.Text = _shiftMap.Item(b.Text.Chars(0))
                End If
            End If
        Next
    End Sub

    Private Sub SwitchKeyboard()
        Dim qwerty As Button() = {btQ, btW, btE, btR, btT, btY, btU, btI, btO, btP}
        ' If btQ shows "0", the row holds digits and gets letters back in the case btA shows.
        ' Otherwise, including the symbol layout, the row becomes the digits 0 to 9.
        If btQ.Text = "0" Then
            btSwitchKeyboard.Text = "1,2,3"
            Dim letters As String() = If(btA.Text = "A",
                                         New String() {"Q", "W", "E", "R", "T", "Y", "U", "I", "O", "P"},
                                         New String() {"q", "w", "e", "r", "t", "y", "u", "i", "o", "p"})

            Dim n As Integer
            For n = 0 To 9
                qwerty(n).Text = letters(n)
            Next

        Else
            btSwitchKeyboard.Text = "q,w,e"
            Dim n As Integer
            For n = 0 To 9
                qwerty(n).Text = n.ToString
            Next

        End If
        If AllowSpecialCharacters = False Then
            btChars.Text = btSwitchKeyboard.Text
        End If
    End Sub

    ''' <summary>
    ''' Stores the original text of all the keyboard buttons
    ''' </summary>
    Public Sub _SaveDefaultKeybaord()
        ' _SwitchChars restores texts from these Tags, so this must run before the first switch to
        ' symbols. _periodEnabled captures btPeriod's design-time Enabled state.
        ControlsHelpers.GetChildren(Of Button)(Me).ToList.ForEach(Sub(b) b.Tag = b.Text)
        _periodEnabled = EnablePeriod
        _shiftImage = btLShift.BackgroundImage
    End Sub

    Private Sub _SwitchChars()
        Dim symbols As Button() = {btQ, btW, btE, btR, btT, btY, btU, btI, btO, btP,
                    btA, btS, btD, btF, btG, btH, btJ, btK, btL, btQuote,
                    btLShift, btZ, btX, btC, btV, btB, btN, btM, btComma, btPeriod, btDash}
        ' There are 31 symbols for 31 buttons, paired by position.
        Dim specialChars = {"~", "`", "!", "@", "#", "$", "%", "^", "&", "*",
                            "(", ")", "_", "-", "+", "=", "{", "}", "[", "]",
                            "|", "\", ":", ";", "'", "<", ">", ",", ".", "?", "/"}
        ' A "~" on btQ marks the symbol layout. Restoring from the Tags brings back every saved
        ' text, including the original case and the letter row.
        If btQ.Text = "~" Then
            ControlsHelpers.GetChildren(Of Button)(Me).ToList.ForEach(Sub(b) b.Text = b.Tag)
            btRShift.Enabled = True
            btRShift.BackgroundImage = _shiftImage
            btLShift.BackgroundImage = _shiftImage
            btPeriod.Enabled = _periodEnabled
        Else
            Dim spcEnumerator = specialChars.AsEnumerable.GetEnumerator
            Dim symEnumerator = symbols.AsEnumerable.GetEnumerator
            ' Using And instead of AndAlso moves both enumerators on every pass. The loop stops
            ' when either runs out.
            While spcEnumerator.MoveNext And symEnumerator.MoveNext
                symEnumerator.Current.Text = spcEnumerator.Current
            End While
            btRShift.Enabled = False
            btRShift.BackgroundImage = Nothing
            btLShift.BackgroundImage = Nothing
            btPeriod.Enabled = True
        End If

    End Sub

    Private Sub Backspace()
        Dim sel = _textBox.SelectionStart
        Dim selCount = _textBox.SelectionLength
        Dim txt = _textBox.Text
        ' With no selection and the caret at 0 there is nothing before the caret to delete.
        If selCount = 0 AndAlso sel = 0 Then
            UpdateUI()
            Return
        End If
        If selCount = 0 Then
            ' For example, "abc" with the caret at 2 becomes "ac" with the caret at 1. Assigning
            ' Text resets the caret, so it is set again afterwards.
            _textBox.Text = txt.Substring(0, sel - 1) + txt.Substring(sel)
            _textBox.SelectionStart = sel - 1
        Else
            ' A selection is deleted without removing the character before it.
            _textBox.Text = txt.Substring(0, sel) + txt.Substring(sel + selCount)
            _textBox.SelectionStart = sel
        End If
        UpdateUI()
    End Sub

    Private Sub InsertChar(c As Char)
        Dim txt = _textBox.Text
        Dim pos = _textBox.SelectionStart
        Dim selCount = _textBox.SelectionLength
        ' Any selection is replaced. For example, "hello" with the caret at 1 and 3 characters
        ' selected becomes "h" + c + "o", with the caret at 2.
        Dim cr = txt.Substring(pos + selCount)
        Dim cl = txt.Substring(0, pos)
        _textBox.Text = cl + c + cr
        _textBox.SelectionStart = pos + 1
        _textBox.SelectionLength = 0
        ' Setting Text already ran UpdateUI through TextChanged, but the caret had not moved yet,
        ' so Backspace is refreshed here.
        UpdateUI()
    End Sub
End Class
End Namespace
