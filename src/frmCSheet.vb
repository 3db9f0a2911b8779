' Form that handles its own non-client mouse messages. Hit testing treats the whole form as
' caption, so it can be dragged from anywhere, and keeps DPI-scaled bands along the edges for
' resizing. A double-click on that area minimizes the form. A right-click opens a popup menu whose
' items set the background colour, minimize or close.
Partial Public Class frmCSheet
    ''' <summary>水平枠サイズ</summary>
    Private _siHrbt As Integer
    ''' <summary>垂直枠サイズ</summary>
    Private _siVrbt As Integer
    ''' <summary>枠サイズ</summary>
    Private _siFbsW As Integer
    Private _siFbsH As Integer

    ''' <summary>メイン画面のコンストラクタ</summary>
    Public Sub New()
        MyBase.New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>メッセージ処理</summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Const HTCAPTION As Integer = 2
        Const WM_NCLBUTTONDBLCLK As Integer = &HA3
        ' 右クリックの座標
        Dim iRx, iRy, iRhit As Integer

        Select Case m.Msg
            Case Windef.WM_NCHITTEST
                ' Metrics are scaled from 96 DPI to the form's DPI with integer division, e.g. 4
                ' px at 144 DPI gives 6.
                _siHrbt = SystemInformation.HorizontalResizeBorderThickness * DeviceDpi \ 96
                _siVrbt = SystemInformation.VerticalResizeBorderThickness * DeviceDpi \ 96
                _siFbsW = SystemInformation.FrameBorderSize.Width * DeviceDpi \ 96
                _siFbsH = SystemInformation.FrameBorderSize.Height * DeviceDpi \ 96

                ' The screen position from lParam minus Left/Top gives a point relative to the
                ' form's top-left corner.
                iRx = Windef.GET_X_LPARAM(m.LParam) - Left
                iRy = Windef.GET_Y_LPARAM(m.LParam) - Top
                ' Caption is the default; e.g. Width 300 with a band of 6 gives HTLEFT for x=2 and
                ' HTRIGHT for x=296.
                iRhit = HTCAPTION
                If iRx < _siHrbt Then
                    iRhit = Windef.HTLEFT
                ElseIf iRx > Width - _siHrbt Then
                    iRhit = Windef.HTRIGHT
                End If
                If iRy < _siVrbt Then
                    iRhit = Windef.HTTOP
                ElseIf iRy > Height - _siVrbt Then
                    iRhit = Windef.HTBOTTOM
                End If
                ' Corners are tested last so they override the single-edge results above.
                If iRx < _siHrbt And iRy < _siVrbt Then
                    iRhit = Windef.HTTOPLEFT
                ElseIf iRx < _siHrbt And iRy > Height - _siVrbt Then
                    iRhit = Windef.HTBOTTOMLEFT
                ElseIf iRx > Width - _siHrbt And iRy < _siVrbt Then
                    iRhit = Windef.HTTOPRIGHT
                ElseIf iRx > Width - _siHrbt And iRy > Height - _siVrbt Then
                    iRhit = Windef.HTBOTTOMRIGHT
                End If

                ' The base WndProc is not called, so this value alone decides the hit test.
                m.Result = iRhit
            Case WM_NCLBUTTONDBLCLK
                WindowState = FormWindowState.Minimized
            Case Windef.WM_NCRBUTTONDOWN
                ' For this message lParam is already in screen coordinates, which is what Show
                ' expects here.
                iRx = Windef.GET_X_LPARAM(m.LParam)
                iRy = Windef.GET_Y_LPARAM(m.LParam)

                cmsPopup.Show(iRx, iRy)
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    ''' <summary>赤クリック時の処理</summary>
    Private Sub tsmiRed_Click(sender As Object, e As System.EventArgs) Handles tsmiRed.Click
        BackColor = Color.Red
        ' The two colour items are kept mutually exclusive.
        tsmiRed.Checked = True
        tsmiGreen.Checked = False
    End Sub

    ''' <summary>緑クリック時の処理</summary>
    Private Sub tsmiGreen_Click(sender As Object, e As System.EventArgs) Handles tsmiGreen.Click
        BackColor = Color.Green
        tsmiRed.Checked = False
        tsmiGreen.Checked = True
    End Sub

    ''' <summary>最小化クリック時の処理</summary>
    Private Sub tsmiMini_Click(sender As Object, e As EventArgs) Handles tsmiMini.Click
        WindowState = FormWindowState.Minimized
    End Sub
    ''' <summary>終了クリック時の処理</summary>
    Private Sub tsmiExit_Click(sender As Object, e As System.EventArgs) Handles tsmiExit.Click
        Close()
    End Sub

End Class
