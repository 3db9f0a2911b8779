<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts the whole application with its own message loop, so the assembly attribute
''' makes the tests run one at a time.
''' </summary>
Public Class SheetTests
    ''' <summary>アプリケーション フレームワークでプログラムを起動し、メイン画面が出たら job を実行する</summary>
    Private Shared Sub RunProgram(job As Action(Of frmCSheet))
        Dim app As New Global.CSheet.My.MyApplication()
        Dim failure As Exception = Nothing
        Dim onIdle As EventHandler = Nothing
        ' Runs once, on the first idle moment after the main form is shown, because the handler
        ' removes itself before doing anything else.
        onIdle = Sub()
                     RemoveHandler Application.Idle, onIdle
                     Dim sheet = DirectCast(app.ApplicationContext.MainForm, frmCSheet)
                     Try
                         job(sheet)
                     Catch ex As Exception
                         failure = ex
                     End Try
                     ' The exit test already disposes the sheet, so Close is skipped in that case.
                     If Not sheet.IsDisposed Then sheet.Close()
                 End Sub
        AddHandler Application.Idle, onIdle
        app.Run(New String() {})
        ' Rethrown here so the test fails on its own thread.
        If failure IsNot Nothing Then Throw failure
    End Sub

    ''' <summary>Windows と同じく、画面座標を LParam に詰めたメッセージを WndProc に送る</summary>
    Private Shared Function Deliver(sheet As frmCSheet, msg As Integer, x As Integer, y As Integer) As Integer
        ' Packs y into the high word. The mask on x stops a negative x from filling the high word
        ' with sign bits. For example, x = -600 becomes 0xFDA8, which GET_X_LPARAM turns back into
        ' -600.
        Dim args As Object() = {Message.Create(sheet.Handle, msg, IntPtr.Zero, New IntPtr((y << 16) Or (x And &HFFFF)))}
        ' WndProc is protected, so it is called through reflection. Its Message parameter is
        ' ByRef, so Invoke writes the updated Message back into args(0), where its Result is read
        ' below.
        GetType(frmCSheet).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(sheet, args)
        Return CType(args(0), Message).Result.ToInt32()
    End Function

    ''' <summary>ウィンドウ マネージャの応答を待って、最小化されたことを確かめる</summary>
    Private Shared Sub AssertMinimised(sheet As frmCSheet)
        Dim until = DateTime.Now.AddSeconds(5)
        ' Polls for up to five seconds, pumping messages so the change of window state can arrive.
        ' The assertion after the loop reports a timeout as a normal failure.
        Do Until sheet.WindowState = FormWindowState.Minimized OrElse DateTime.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.Equal(FormWindowState.Minimized, sheet.WindowState)
    End Sub

    <Fact>
    Public Sub StartsAsDesigned()
        RunProgram(Sub(sheet)
                       Assert.True(sheet.Visible)
                       Assert.Equal(FormBorderStyle.None, sheet.FormBorderStyle)
                       Assert.True(sheet.TopMost)
                       Assert.Equal(0.9R, sheet.Opacity, 2)
                       Assert.Equal(Color.Green, sheet.BackColor)
                       Assert.NotNull(sheet.Icon)
                   End Sub)
    End Sub

    ' Points on the 3 x 3 grid of a sheet: 0 = the left or top edge, 1 = inside, 2 = the right or bottom edge.
    ' Inside, the sheet answers HTCAPTION (2).
    <Theory>
    <InlineData(1, 1, 2)>
    <InlineData(0, 1, Windef.HTLEFT)>
    <InlineData(2, 1, Windef.HTRIGHT)>
    <InlineData(1, 0, Windef.HTTOP)>
    <InlineData(1, 2, Windef.HTBOTTOM)>
    <InlineData(0, 0, Windef.HTTOPLEFT)>
    <InlineData(2, 0, Windef.HTTOPRIGHT)>
    <InlineData(0, 2, Windef.HTBOTTOMLEFT)>
    <InlineData(2, 2, Windef.HTBOTTOMRIGHT)>
    Public Sub HitTestDragsInsideAndResizesAtEdgesAndCorners(column As Integer, row As Integer, expected As Integer)
        RunProgram(Sub(sheet)
                       ' Picks the first, middle or last pixel. With a width of 300, the x values
                       ' are 0, 150 and 299. Adding Left and Top turns them into screen
                       ' coordinates.
                       Dim x = {0, sheet.Width \ 2, sheet.Width - 1}(column)
                       Dim y = {0, sheet.Height \ 2, sheet.Height - 1}(row)
                       Assert.Equal(expected, Deliver(sheet, Windef.WM_NCHITTEST, sheet.Left + x, sheet.Top + y))
                   End Sub)
    End Sub

    <Fact>
    Public Sub HitTestAtNegativeScreenCoordinates()
        RunProgram(Sub(sheet)
                       ' Moving the sheet to negative coordinates exercises the sign extension of
                       ' both words of LParam.
                       sheet.Location = New Point(-600, -500)
                       Assert.Equal(2, Deliver(sheet, Windef.WM_NCHITTEST, -600 + sheet.Width \ 2, -500 + sheet.Height \ 2))
                       Assert.Equal(Windef.HTTOPLEFT, Deliver(sheet, Windef.WM_NCHITTEST, -600, -500))
                       Assert.Equal(Windef.HTBOTTOMRIGHT, Deliver(sheet, Windef.WM_NCHITTEST, -600 + sheet.Width - 1, -500 + sheet.Height - 1))
                   End Sub)
    End Sub

    <Fact>
    Public Sub RightClickShowsMenuAtScreenPoint()
        RunProgram(Sub(sheet)
                       Deliver(sheet, Windef.WM_NCRBUTTONDOWN, 200, 150)
                       Assert.True(sheet.cmsPopup.Visible)
                       ' The menu must open at the exact screen point carried in LParam.
                       Assert.Equal(New Point(200, 150), sheet.cmsPopup.Location)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickMinimises()
        RunProgram(Sub(sheet)
                       Deliver(sheet, &HA3, sheet.Left + 10, sheet.Top + 10) ' WM_NCLBUTTONDBLCLK
                       AssertMinimised(sheet)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RedAndGreenSwapColourAndChecks()
        RunProgram(Sub(sheet)
                       ' PerformClick runs the menu item's handler. Red and Green must swap both
                       ' the colour and their check marks.
                       sheet.tsmiRed.PerformClick()
                       Assert.Equal(Color.Red, sheet.BackColor)
                       Assert.True(sheet.tsmiRed.Checked)
                       Assert.False(sheet.tsmiGreen.Checked)
                       sheet.tsmiGreen.PerformClick()
                       Assert.Equal(Color.Green, sheet.BackColor)
                       Assert.False(sheet.tsmiRed.Checked)
                       Assert.True(sheet.tsmiGreen.Checked)
                   End Sub)
    End Sub

    <Fact>
    Public Sub MinimiseMenuMinimises()
        RunProgram(Sub(sheet)
                       ' Sent through the menu rather than as a message, and it must reach the
                       ' same minimised state as the double-click.
                       sheet.tsmiMini.PerformClick()
                       AssertMinimised(sheet)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ExitClosesSheetAndEndsProgram()
        RunProgram(Sub(sheet)
                       sheet.tsmiExit.PerformClick()
                       ' Checked inside the job, before RunProgram would close the sheet itself.
                       Assert.True(sheet.IsDisposed)
                   End Sub)
    End Sub
End Class
