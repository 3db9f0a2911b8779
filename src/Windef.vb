''' <summary>Win32 のメッセージとヒットテストの定数、LParam の座標</summary>
Friend Module Windef
    ''' <summary>
    ''' Non-client message numbers that the tests pass to the sheet's WndProc.
    ''' </summary>
    Public Const WM_NCHITTEST As Integer = &H84
    Public Const WM_NCRBUTTONDOWN As Integer = &HA4

    ''' <summary>
    ''' Edge and corner hit-test codes from 10 to 17, which the tests expect back from WM_NCHITTEST.
    ''' </summary>
    Public Const HTLEFT As Integer = 10
    Public Const HTRIGHT As Integer = 11
    Public Const HTTOP As Integer = 12
    Public Const HTTOPLEFT As Integer = 13
    Public Const HTTOPRIGHT As Integer = 14
    Public Const HTBOTTOM As Integer = 15
    Public Const HTBOTTOMLEFT As Integer = 16
    Public Const HTBOTTOMRIGHT As Integer = 17

    ''' <summary>LParam の下位ワード（符号付き）</summary>
    Public Function GET_X_LPARAM(lp As IntPtr) As Integer
        ' This sign-extends the low 16 bits so that negative screen coordinates survive. For
        ' example, 0xFDA8 Xor 0x8000 gives 0x7DA8, and subtracting 0x8000 gives -600. 0x0064 gives
        ' 100.
        Return CInt(((lp.ToInt64() And &HFFFF) Xor &H8000) - &H8000)
    End Function

    ''' <summary>LParam の上位ワード（符号付き）</summary>
    Public Function GET_Y_LPARAM(lp As IntPtr) As Integer
        ' Shifts the high word down, then reuses the low-word sign extension. For example, a
        ' packed y of -500 comes back as -500.
        Return GET_X_LPARAM(New IntPtr(lp.ToInt64() >> 16))
    End Function
End Module
