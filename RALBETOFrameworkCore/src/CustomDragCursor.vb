' Builds a drag-and-drop cursor with gCursorLib. The constructor applies a fixed set of appearance
' defaults, sets the caption text, builds the cursor and shows it at once. GiveFeedback is then
' called from a drag source's GiveFeedback event so the cursor's effect glyph follows the current
' drop effect.
Imports gCursorLib

Public Class CustomDragCursor
    Inherits gCursor

    Public Sub New(text As String)

        ' Defaults must be applied before the text is assigned, because _LoadDefaults resets gText
        ' to an empty string.
        _LoadDefaults()
        gText = text
        ' The cursor is built only after all the g* properties are set. Changing properties later
        ' does not rebuild it here.
        MakeCursor(True)
        Cursor.Current = gCursor

    End Sub

    Private Sub _LoadDefaults()
        ' set defaults for dragging cursor
        gBlackBitBack = True
        gBoxShadow = True
        gCursorImage = My.Resources.DragAndDrop
        gEffect = gCursorLib.gCursor.eEffect.None
        gFont = New Font("Source Sans Pro", 27.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        gHotSpot = ContentAlignment.MiddleLeft
        gIBTransp = 75
        gImage = My.Resources.DragAndDrop
        gImageBox = New Size(200, 200)
        gImageBorderColor = Color.Black
        gImageBoxColor = Color.White
        gITransp = 0
        gScrolling = gCursorLib.gCursor.eScrolling.None
        gShowImageBox = False
        gShowTextBox = False
        gTBTransp = 100
        gText = String.Empty
        gTextAlignment = ContentAlignment.MiddleLeft
        gTextAutoFit = gCursorLib.gCursor.eTextAutoFit.Font
        gTextBorderColor = Color.White
        gTextBoxColor = Color.White
        gTextColor = Color.Black
        gTextFade = gCursorLib.gCursor.eTextFade.None
        gTextMultiline = False
        gTextShadow = False
        gTextShadowColor = Color.Black
        gTTransp = 0
        gType = gCursorLib.gCursor.eType.Custom
    End Sub

    ''' <summary>
    ''' Only the stored image is swapped. No cursor rebuild happens in this property.
    ''' </summary>
    Public Property DragIconToDisplay As Bitmap
        Get
            Return gImage
        End Get
        Set(value As Bitmap)
            gImage = value
        End Set
    End Property

    Public Sub GiveFeedback(e As GiveFeedbackEventArgs, Optional cancel As Boolean = False)
        ' Turning off default cursors stops WinForms from replacing the custom cursor while the
        ' drag runs.
        e.UseDefaultCursors = False
        If cancel Then
            gEffect = gCursorLib.gCursor.eEffect.None
        Else
            ' Copy is checked before Move, so an effect that allows both, Copy Or Move, shows the
            ' Copy glyph.
            If (Not (e.Effect And DragDropEffects.Copy) = DragDropEffects.None) Then
                gEffect = gCursorLib.gCursor.eEffect.Copy
            ElseIf (Not (e.Effect And DragDropEffects.Move) = DragDropEffects.None) Then
                gEffect = gCursorLib.gCursor.eEffect.Move
            Else
                gEffect = gCursorLib.gCursor.eEffect.None
            End If
        End If

        ' Re-assigning the current cursor on every feedback event keeps the custom cursor in
        ' place.
        Cursor.Current = gCursor
    End Sub

End Class
