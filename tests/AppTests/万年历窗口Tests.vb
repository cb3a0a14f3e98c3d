''' <summary>
''' Drives the calendar window as a user would: it opens the window from the main window's menu,
''' sets year and month through the combo boxes, and clicks day cells through the protected
''' OnMouseClick at computed coordinates. The cell geometry here (80×60 cells under a 30-pixel
''' weekday row, with Sunday first) must match the window's layout. The checks read label texts, a
''' pixel colour for the selection circle, and a non-public tooltip property. Renderer flags and
''' StartupPath are shared, which is why tests run one at a time.
''' </summary>
Public Class 万年历窗口Tests
    ''' <summary>
    ''' 从菜单打开万年历，选定 年-月，再单击 日 所在的格子。
    ''' </summary>
    Private Function 打开并选定(ByVal 年 As Integer, ByVal 月 As Integer, ByVal 日 As Integer) As ZalreVia.万年历窗口
        Dim 万年历 = 从菜单打开(Of ZalreVia.万年历窗口)(Global.My.Forms.主窗口.万年历菜单项)
        选定年月(万年历, 年, 月)
        单击(万年历, New Date(年, 月, 日))
        Return 万年历
    End Function

    ''' <summary>
    ''' 用年份框、月份框选定 年-月，与框获得焦点时一样。
    ''' </summary>
    Private Sub 选定年月(ByVal 万年历 As ZalreVia.万年历窗口, ByVal 年 As Integer, ByVal 月 As Integer)
        ' Index 0 of 年份框 is 1902. The shared focus flag is raised around the change and reset
        ' afterwards so that it does not leak into later selections.
        ClockOverlay.ClockRenderer.IsYearMonthBoxFocused = True
        万年历.年份框.SelectedIndex = 年 - 1902
        万年历.月份框.SelectedIndex = 月 - 1
        ClockOverlay.ClockRenderer.IsYearMonthBoxFocused = False
        万年历.Panel2.Refresh()
    End Sub

    ''' <summary>
    ''' 日期在月历中的格序：行 = 格 \ 7，列 = 格 Mod 7（列 0 为星期日）。
    ''' </summary>
    Private Function 格序(ByVal 日期 As Date) As Integer
        ' Weekday counts Sunday as 1. 2024-02-01 is a Thursday (5), so the 14th is 5 - 2 + 14 =
        ' 17, which is row 2, column 3.
        Return Weekday(New Date(日期.Year, 日期.Month, 1)) - 2 + 日期.Day
    End Function

    ''' <summary>
    ''' 日期所在格子的中点：格子 80×60，在 30 高的星期行之下。
    ''' </summary>
    Private Function 格中点(ByVal 日期 As Date) As Point
        Dim 格 As Integer = 格序(日期)
        ' Cell 17 gives the point (280, 180).
        Return New Point((格 Mod 7) * 80 + 40, 30 + (格 \ 7) * 60 + 30)
    End Function

    Private Sub 单击(ByVal 万年历 As ZalreVia.万年历窗口, ByVal 日期 As Date)
        Dim 点 As Point = 格中点(日期)
        调用(万年历.Panel2, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 点.X, 点.Y, 0))
        万年历.Panel2.Refresh()
    End Sub

    ''' <summary>
    ''' 格子里所选日期的圆圈（巧克力色）左端一点。
    ''' </summary>
    Private Function 有圆圈(ByVal 万年历 As ZalreVia.万年历窗口, ByVal 日期 As Date) As Boolean
        Dim 格 As Integer = 格序(日期)
        Dim 图 As New Bitmap(万年历.Panel2.Width, 万年历.Panel2.Height)
        万年历.Panel2.DrawToBitmap(图, New Rectangle(Point.Empty, 图.Size))
        ' For cell 17 this samples the pixel at (245, 171).
        Dim 色 = 图.GetPixel(5 + (格 Mod 7) * 80, 37 + (格 \ 7) * 60 + 14)
        ' A summed RGB distance under 90 tolerates antialiased edges.
        Return Math.Abs(CInt(色.R) - Color.Chocolate.R) + Math.Abs(CInt(色.G) - Color.Chocolate.G) + Math.Abs(CInt(色.B) - Color.Chocolate.B) < 90
    End Function

    <Fact>
    Sub 选定月份后标签与时辰框()
        Dim 万年历 = 打开并选定(2024, 2, 14)
        Assert.Equal("14日", 万年历.Label2.Text)
        Assert.Equal("星期三", 万年历.Label7.Text)
        Assert.Equal("甲辰年 正月初五", 万年历.Label3.Text)
        ' 2024-02-14 falls after 立春 on 02-04, so the month is 丙寅.
        Assert.Equal("丙寅月 戊申日", 万年历.Label4.Text)
        Assert.Equal("情人节", 万年历.Label5.Text)
        Assert.Equal("时辰(子时)庚子时", 万年历.Label6.Text)
        Assert.Equal(12, 万年历.时辰框.Items.Count)
        Assert.Equal("辛亥时", 万年历.时辰框.Items(11))
        ' Hovering over this cell should set Panel2's tooltip to that date's text.
        Dim 点 As Point = 格中点(New Date(2024, 2, 14))
        调用(万年历.Panel2, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 点.X, 点.Y, 0))
        Dim 提示 As ToolTip = GetType(ZalreVia.万年历窗口).GetProperty("工具提示控件", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(万年历)
        Assert.StartsWith("2024年02月14日", 提示.GetToolTip(万年历.Panel2))
        万年历.Close()
    End Sub

    <Fact>
    Sub 单击日子移动圆圈()
        Dim 万年历 = 打开并选定(2024, 2, 14)
        Assert.True(有圆圈(万年历, New Date(2024, 2, 14)))
        单击(万年历, New Date(2024, 2, 27))
        Assert.True(有圆圈(万年历, New Date(2024, 2, 27)))
        Assert.False(有圆圈(万年历, New Date(2024, 2, 14)))
        万年历.Close()
    End Sub

    <Fact>
    Sub 按钮与按键翻月()
        Dim 万年历 = 打开并选定(2024, 2, 14)
        万年历.下一月按钮.PerformClick()
        ' The selected day carries over, so 14日 stays after moving to March.
        Assert.Equal(3, 万年历.月份框.SelectedItem)
        Assert.Equal("14日", 万年历.Label2.Text)
        ' ProcessDialogKey handles keys as the form does: two PageUp presses go back two months,
        ' then Keys.Add moves forward one year.
        Dim 按键 = GetType(Form).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        按键.Invoke(万年历, {Keys.PageUp})
        按键.Invoke(万年历, {Keys.PageUp})
        Assert.Equal(1, 万年历.月份框.SelectedItem)
        按键.Invoke(万年历, {Keys.Add})
        Assert.Equal(2025, 万年历.年份框.SelectedItem)
        万年历.Panel2.Refresh()
        Assert.True(有圆圈(万年历, New Date(2025, 1, 14)))
        单击(万年历, New Date(2025, 1, 31))
        选定年月(万年历, 2025, 4)
        ' April has no 31st, so the selected day is expected to fall back to 30.
        Assert.Equal("30日", 万年历.Label2.Text)
        万年历.Close()
    End Sub

    <Fact>
    Sub INI里的背景图像()
        Dim 目录 = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(目录)
        Dim 图 = IO.Path.Combine(目录, "背景.png")
        Call New Bitmap(4, 4).Save(图)
        IO.File.WriteAllText(IO.Path.Combine(目录, "Clock.ini"), "[Clock设置]" & vbLf & "背景图像=" & 图, Text.Encoding.UTF8)
        Dim 原目录 = ClockOverlay.ClockRenderer.StartupPath
        ' Redirected so the window finds this Clock.ini; it is restored in Finally because the
        ' value is shared across tests.
        ClockOverlay.ClockRenderer.StartupPath = 目录
        Try
            Dim 万年历 = 从菜单打开(Of ZalreVia.万年历窗口)(Global.My.Forms.主窗口.万年历菜单项)
            Assert.Equal(New Size(4, 4), 万年历.BackgroundImage.Size)
            万年历.Close()
        Finally
            ClockOverlay.ClockRenderer.StartupPath = 原目录
        End Try
    End Sub

    <Fact>
    Sub 关闭按钮关闭并还回主窗口的菜单()
        Dim 主窗口 = Global.My.Forms.主窗口
        Dim 万年历 = 从菜单打开(Of ZalreVia.万年历窗口)(主窗口.万年历菜单项)
        ' While the calendar is open the clock area has no context menu; closing the calendar
        ' restores 右键菜单 on both the form and the clock area.
        Assert.Null(主窗口.时钟显示区.ContextMenuStrip)
        调用(万年历.关闭按钮1, "OnClick", EventArgs.Empty)
        Assert.True(万年历.IsDisposed)
        Assert.Same(主窗口.右键菜单, 主窗口.ContextMenuStrip)
        Assert.Same(主窗口.右键菜单, 主窗口.时钟显示区.ContextMenuStrip)
    End Sub
End Class
