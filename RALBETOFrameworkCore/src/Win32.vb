''' <summary>
''' Holds window message codes and helpers that split a message's wParam or lParam into 16-bit
''' words, reading pointer coordinates and ids and testing pointer flags kept in the high word of
''' wParam.
''' </summary>
Module Win32
    Public Const WM_LBUTTONDOWN As Integer = &H201
    Public Const WM_LBUTTONUP As Integer = &H202

    Public Const WM_POINTERUPDATE As Integer = &H245
    Public Const WM_POINTERDOWN As Integer = &H246
    Public Const WM_POINTERUP As Integer = &H247
    Public Const WM_POINTERLEAVE As Integer = &H24A
    Public Const WM_POINTERCAPTURECHANGED As Integer = &H24C

    Public Const WM_MOUSELEAVE As Integer = &H2A3

    Public Const POINTER_MESSAGE_FLAG_PRIMARY As Integer = &H2000 '8192

    Public Function GET_POINTERID_WPARAM(wParam As IntPtr) As Integer
        ' The pointer id sits in the low 16 bits of wParam.
        Return LOWORD(wParam)
    End Function

    Public Function GET_X_LPARAM(lParam As IntPtr) As Short
        Return CShort(LOWORD(lParam))
    End Function


    Public Function GET_Y_LPARAM(lParam As IntPtr) As Short
        Return CShort(HIWORD(lParam))
    End Function

    Public Function HIWORD(value As IntPtr) As Integer
        ' Shifts right 16 bits, then masks, so &H20001234 gives &H2000.
        Return CInt(value.ToInt64() >> 16 And &HFFFFL)
    End Function

    Public Function IS_POINTER_PRIMARY_WPARAM(wParam As IntPtr) As Boolean
        Return IS_POINTER_FLAG_SET_WPARAM(wParam, POINTER_MESSAGE_FLAG_PRIMARY)
    End Function

    Public Function LOWORD(value As IntPtr) As Integer
        Return CInt(value.ToInt64() And &HFFFFL)
    End Function

    Public Function IS_POINTER_FLAG_SET_WPARAM(wParam As IntPtr, flag As Integer) As Boolean
        Dim highValue As Integer = HIWORD(wParam)
        ' True only when every bit of flag is set, so the primary flag &H2000 passes for a wParam
        ' of &H20000005.
        Return (highValue And flag) = flag
    End Function

End Module
