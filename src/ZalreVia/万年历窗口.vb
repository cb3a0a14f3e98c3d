' Shows one month of a perpetual calendar in a borderless window: a 7×6 grid of Gregorian days
' annotated with lunar dates, festivals and solar terms, plus side labels and a list of two-hour
' entries for the selected date. The selected date lives in mlnow. The navigation routines, the
' key handler and the click handler update mlnow and the year and month boxes, then call
' ChangeYearMonth, which clears hlbg, aligns mlnow with the boxes and invalidates Panel2.
' Panel2_Paint draws the page from mlnow and refills hlbg with each cell's date string, which the
' click and hover handlers read back to turn a pixel into a date. While open, the window sets
' ClockOverlay.ClockRenderer.IsCalendarOpen and removes the main window's context menus; closing
' undoes both.
Imports Clock
Imports Clock.中国农历
Namespace ZalreVia
Partial Public Class 万年历窗口
    ''' <summary>
    ''' Twelve prefixes, one for each entry that Panel2_Paint adds to 时辰框; index 0 goes with the
    ''' first entry.
    ''' </summary>
    Private 时辰名() As String = New String() {"", "", "", "", "", "", "", "", "", "", "", ""}
    Private yicall As DateTime
    ''' <summary>
    ''' Date whose tooltip is currently set. MouseMove rebuilds the tooltip only when the hovered
    ''' cell's date differs. Setting this to Now, which carries a time of day unlike the midnight
    ''' cell dates, forces the next hover to rebuild it.
    ''' </summary>
    Private tooltipyi As DateTime
    ''' <summary>
    ''' The implicit string-to-DateTime conversion leaves a date at midnight. Clicks and arrow keys
    ''' overwrite it with the new selection, so a Ctrl-click measures days from the previously
    ''' selected date.
    ''' </summary>
    Private today As DateTime = Now.ToShortDateString  '用于存放按键盘今天时的系统时间
    Private ifcall As DateTime = DateTime.Now  '用于存放当前选择弹出的时辰、一般日期和日程时的系统时间
    Private mlnow As DateTime = DateTime.Now  '用于存放按上一月、下月、上年、下年、今天按钮时的系统时间
    ''' <summary>
    ''' Both are recomputed by GetMonthInfo at the start of every paint.
    ''' </summary>
    Private 月天数 As Integer = 30
    Private 首日列 As Integer = 1
    Private HLD As Integer
    Private HLM As Integer
    ''' <summary>
    ''' Typed As Object, so their use in DrawString binds late. Blue marks weekday numbers and lunar
    ''' text, red marks weekend numbers and solar terms, and green marks Gregorian festivals.
    ''' </summary>
    Private hlsb As Object = New SolidBrush(Color.Blue)
    Private hlsr As Object = New SolidBrush(Color.Red)
    Private hlbr As Object = New SolidBrush(Color.Green)
    ''' <summary>
    ''' Indexed (column 0–6 Sunday first, row 0–5). Holds each painted cell's short date string, and
    ''' Nothing for blank cells. ChangeYearMonth clears it and Panel2_Paint refills it, so click and
    ''' hover always read the month currently drawn.
    ''' </summary>
    Private hlbg(6, 5) As String
    Private calR As Boolean = True
    Private winHide As RefreshHandler

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

    End Sub

    '子程序部分

    '无边框窗体
    Private Sub 万年历窗口_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' Releasing capture and sending WM_NCLBUTTONDOWN (161) with HTCAPTION (2) makes Windows
        ' treat the press as a title-bar drag, so the borderless window follows the mouse.
        Call ClockOverlay.ClockRenderer.ReleaseCapture()
        Call ClockOverlay.ClockRenderer.SendMessageA(CInt(Handle), 161, 2, 0)
    End Sub

    Private Sub 万年历窗口_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Undoes Load: clears the shared flag and gives the main window and its clock area back
        ' the context menu that Load removed.
        ClockOverlay.ClockRenderer.IsCalendarOpen = False
        My.Forms.主窗口.ContextMenuStrip = My.Forms.主窗口.右键菜单()
        My.Forms.主窗口.时钟显示区.ContextMenuStrip = My.Forms.主窗口.右键菜单()
        GC.Collect()
        Dispose()
    End Sub

    Private Sub 万年历窗口_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Region = New Region(窗体.设置窗体菱角(Me, 3))
        ClockOverlay.ClockRenderer.IsCalendarOpen = True
        ' The background path comes from the INI section Clock设置, key 背景图像. A missing or
        ' nonexistent file leaves the designer background in place.
        Dim 背景 As String = 程序.读INI("Clock设置", "背景图像", "", ClockOverlay.ClockRenderer.StartupPath)
        If System.IO.File.Exists(背景) Then
            BackgroundImage = Image.FromFile(背景)
        End If
        My.Forms.主窗口.ContextMenuStrip = Nothing
        My.Forms.主窗口.时钟显示区.ContextMenuStrip = Nothing

        Dim circleyear As Integer
        ' Year items run from 1902 to 2099, so a year's index is year − 1902 (2024 → 122) and a
        ' month's index is month − 1. Every routine below relies on this mapping.
        For circleyear = 1902 To 2099
            Me.年份框.Items.Add(circleyear)
        Next
        ' Setting the indexes after this loop raises SelectedIndexChanged, but no box has focus
        ' yet, so ChangeYearMonth does not run. The first paint uses mlnow's initial value of Now.
        Dim circlemonth As Integer
        For circlemonth = 1 To 12
            Me.月份框.Items.Add(circlemonth)
        Next

        '取当前年份并默认显示
        年份框.SelectedIndex = Now.Year - 1902
        月份框.SelectedIndex = Now.Month - 1
    End Sub

    '窗体控件相关事件
    Private Sub 年月框_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles 年份框.GotFocus, 月份框.GotFocus
        ClockOverlay.ClockRenderer.IsYearMonthBoxFocused = True
    End Sub
    Private Sub 年月框_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles 年份框.LostFocus, 月份框.LostFocus
        ClockOverlay.ClockRenderer.IsYearMonthBoxFocused = False
    End Sub

    Private Sub 年月框_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 年份框.SelectedIndexChanged, 月份框.SelectedIndexChanged
        ' The flag is true only while a year or month box has focus. Index changes made from code
        ' elsewhere therefore do not repaint by themselves, and the navigation routines call
        ' ChangeYearMonth explicitly.
        If ClockOverlay.ClockRenderer.IsYearMonthBoxFocused Then Call ChangeYearMonth()
    End Sub


    ''' <summary>
    ''' Makes mlnow agree with the two boxes and requests a repaint; callers set the boxes first.
    ''' hlbg is cleared first so that cells of the previous month cannot be clicked or hovered
    ''' before Panel2_Paint refills it.
    ''' </summary>
    Private Sub ChangeYearMonth()
        Dim startdate As DateTime
        Dim mdays As Integer
        For xc As Integer = 0 To 5
            For yc As Integer = 0 To 6
                hlbg(yc, xc) = Nothing
            Next
        Next
        startdate = New DateTime(CInt(年份框.SelectedItem), CInt(月份框.SelectedItem), 1)
        ' The day count is the span to the same day one month later: February 2024 gives 29.
        mdays = CInt((startdate.AddMonths(1) - startdate).TotalDays)
        ' When the old day does not exist in the newly chosen month, it moves back to that month's
        ' last day. For example, 2023-01-31 with February 2023 chosen (28 days)
        ' becomes 2023-02-28, so the date built on the next line keeps day 28.
        If mlnow.Day > mdays Then mlnow = startdate.AddDays(mdays - 1)
        ' Rebuilds mlnow from the box values and the kept day. The parsed string has no time part,
        ' so mlnow ends at midnight.
        mlnow = DateTime.Parse(Str(年份框.SelectedItem.ToString) + "-" + Str(月份框.SelectedItem.ToString) + "-" + Str(mlnow.Day))
        ' Invalidate queues Panel2_Paint, which redraws the grid and refills hlbg.
        Panel2.Invalidate()
    End Sub

    '鼠标点击选择日期时
    Private Sub Panel2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseClick
        ' Only left clicks inside the day grid count; the top 30 pixels are the weekday header.
        If e.Button <> MouseButtons.Left Then Exit Sub
        If e.Y < 30 Then Exit Sub
        If e.Y > 391 Then Exit Sub
        Dim xi, yi As Integer
        ' Cells are 80 by 60 pixels below the header, so a click at (250, 100) gives column 3, row
        ' 1. The bottom pixels 390–391 give row 6 and are rejected next.
        xi = e.X \ 80
        yi = (e.Y - 30) \ 60
        If xi > 6 Or yi > 5 Then Exit Sub
        ' Blank cells before day 1 or after the last day hold Nothing.
        If hlbg(xi, yi) Is Nothing Then Exit Sub
        mlnow = DateTime.Parse(hlbg(xi, yi))  '将现hlbg(xi,yi)时间值传给mlnow时间
        ' The clicked date always lies in the displayed month, so the boxes need no change. This
        ' call only clears hlbg and repaints with the new selection circled.
        ChangeYearMonth() '需要变换的时间
        Dim k As New Microsoft.VisualBasic.Devices.Keyboard
        ' With Ctrl held, reports the absolute number of days between the previous selection in
        ' today and the clicked date. Clicking the same date shows nothing.
        If k.CtrlKeyDown Then
            Dim mx As Integer
            mx = Math.Abs(DateDiff("d", today, mlnow))
            If mx <> 0 Then MsgBox(Format(today, "yyyy年MM月dd日") & " 距离 " & Format(mlnow, "yyyy年MM月dd日") & " 还有 " & CStr(mx) & " 天", MsgBoxStyle.Information, "温馨提示")
        End If
        ' The clicked date becomes the start point for the next Ctrl-click.
        today = mlnow

    End Sub

    Private Sub Panel2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.MouseLeave
        ' Resetting to the current time makes re-entering the same cell rebuild its tooltip.
        tooltipyi = Now()
    End Sub

    'mousemove部分，用于显示工具提示
    Private Sub Panel2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseMove
        ' Outside the grid, including the header row, the tooltip is cleared.
        If e.X < 3 Then
            Me.工具提示控件.SetToolTip(Panel2, "")
            Exit Sub
        ElseIf e.X > 558 Then
            Me.工具提示控件.SetToolTip(Panel2, "")
            Exit Sub
        ElseIf e.Y < 30 Then
            Me.工具提示控件.SetToolTip(Panel2, "")
            Exit Sub
        ElseIf e.Y > 388 Then
            Me.工具提示控件.SetToolTip(Panel2, "")
            Exit Sub
        End If
        ' Any exception from the date conversion or the lunar helpers is swallowed, and the
        ' tooltip stays as it was.
        Try
            Dim xi, yi As Integer
            ' Same cell mapping as the click handler. The bounds above keep xi within 0–6 and yi
            ' within 0–5.
            xi = e.X \ 80
            yi = (e.Y - 30) \ 60
            ' A Nothing entry compares equal to an empty string in Visual Basic, so blank cells
            ' also clear the tooltip.
            If hlbg(xi, yi) = "" Then
                Me.工具提示控件.SetToolTip(Panel2, "")
                tooltipyi = Now
                Exit Sub
            End If
            ' The stored short date string converts implicitly to DateTime.
            yicall = hlbg(xi, yi)
            ' The tooltip text is rebuilt only on entering a different cell, so moving within one
            ' cell does not reset it.
            If tooltipyi <> yicall Then
                tooltipyi = yicall
                If IsDate(yicall) Then
                    ' Outside 1902–2099 the tooltip shows only the date, the weekday, and the
                    ' lunar month and day. Otherwise it adds the ganzhi year, month and day, plus
                    ' a fourth line with the Gregorian festival when there is one.
                    If yicall.Year < 1902 Or yicall.Year > 2099 Then
                        Me.工具提示控件.SetToolTip(Panel2, Format(yicall, "yyyy年MM月dd日") & "     " & 系统.星期(yicall) & vbCrLf _
                        & "农历：" & 获取农历月(yicall) & "月" & 获取农历日(yicall))
                    ElseIf 获取公历节日(yicall) = "" Then
                        Me.工具提示控件.SetToolTip(Panel2, Format(yicall, "yyyy年MM月dd日") & "     " & 系统.星期(yicall) & vbCrLf & _
                        "农历：" & 获取农历干支年(yicall) + "     " + 获取农历月(yicall) + 获取农历日(yicall) & vbCrLf & _
                        获取干支月(yicall) + "     " + 获取干支日(yicall))
                    Else
                        Me.工具提示控件.SetToolTip(Panel2, Format(yicall, "yyyy年MM月dd日") & "     " & 系统.星期(yicall) & vbCrLf & _
                        "农历：" & 获取农历干支年(yicall) + "     " + 获取农历月(yicall) + 获取农历日(yicall) & vbCrLf & _
                        获取干支月(yicall) + "     " + 获取干支日(yicall) & vbCrLf & _
                        获取公历节日(yicall))
                    End If
                    yicall = Nothing
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    '开始画日历页
    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        ' Draws the whole page from mlnow: background, watermark year and month, grid, weekday
        ' header and day cells, then the side labels and the 时辰框 list. It also refills hlbg, which
        ' the click and hover handlers depend on.
        Dim g As System.Drawing.Graphics = e.Graphics
        Dim p1 As New Pen(Color.Gray, 1)

        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality

        '画背景
        Dim myBrush As New System.Drawing.SolidBrush(Color.FromArgb(80, 255, 255, 255))
        Dim brush2 As New System.Drawing.SolidBrush(Color.FromArgb(80, 128, 128, 128))
        ' The translucent fill covers the 7×6 cell area below the 30-pixel header.
        g.FillRectangle(myBrush, 0, 30, 561, 361)
        g.DrawString(mlnow.Year & "年", New Font("仿宋_GB2312", 85, FontStyle.Bold), brush2, 58, 70)
        ' Two-digit months start further left than one-digit months.
        If mlnow.Month > 9 Then
            g.DrawString(mlnow.Month & "月", New Font("仿宋_GB2312", 85, FontStyle.Bold), brush2, 134, 190)
        Else
            g.DrawString(mlnow.Month & "月", New Font("仿宋_GB2312", 85, FontStyle.Bold), brush2, 176, 190)
        End If
        Dim i As Integer
        g.DrawLine(p1, 0, 0, 560, 0)

        ' Grid lines: the header line at y = 30, row lines every 60 pixels down to 390, and eight
        ' column lines every 80 pixels across 0–560.
        g.DrawLine(p1, 0, 30, 560, 30)
        For i = 1 To 6
            g.DrawLine(p1, 0, 30 + 60 * i, 560, 30 + 60 * i)
        Next
        For i = 0 To 7
            g.DrawLine(p1, 80 * i, 0, 80 * i, 390)
        Next
        ' The Sunday and Saturday headers are red and the weekday headers blue, matching the
        ' day-number colours below.
        g.DrawString("星期日", New Font("方正细圆简体", 12, FontStyle.Bold), hlsr, 14, 8)
        g.DrawString("星期一", New Font("方正细圆简体", 12, FontStyle.Bold), hlsb, 94, 8)
        g.DrawString("星期二", New Font("方正细圆简体", 12, FontStyle.Bold), hlsb, 174, 8)
        g.DrawString("星期三", New Font("方正细圆简体", 12, FontStyle.Bold), hlsb, 254, 8)
        g.DrawString("星期四", New Font("方正细圆简体", 12, FontStyle.Bold), hlsb, 334, 8)
        g.DrawString("星期五", New Font("方正细圆简体", 12, FontStyle.Bold), hlsb, 414, 8)
        g.DrawString("星期六", New Font("方正细圆简体", 12, FontStyle.Bold), hlsr, 494, 8)

        ' 首日列 becomes the column of day 1 (0 = Sunday) and 月天数 the day count. For March
        ' 2024, which starts on a Friday, they are 5 and 31.
        GetMonthInfo(首日列, 月天数, mlnow.Year, mlnow.Month, 1)

        ' The selected date without its time. A cell whose date differs from it by zero whole days
        ' gets the circle.
        Dim 选定日 As DateTime = CDate(mlnow.ToShortDateString)

        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality

        Dim cx As Integer = 1
        Dim iy As Integer
        Dim ix As Integer
        ' Row 0 skips the columns before 首日列, and cx counts day numbers. Exit For leaves only the
        ' inner loop, but once cx passes 月天数 every later row exits at its first cell. March 2024
        ' fills columns 5–6 of row 0, then rows 1–4, and day 31 lands in row 5, column 0.
        For iy = 0 To 5
            For ix = 0 To 6
                If iy <> 0 OrElse ix >= 首日列 Then
                    '结束一个月的空白
                    If cx > 月天数 Then
                        Exit For
                    End If
                    '部分字符串的声明
                    Dim Nm As String = Nothing
                    Dim Nd As String = Nothing
                    Dim Cn As String = Nothing
                    Dim Nf As String = Nothing
                    Dim Sj As String = Nothing
                    ' Each cell's date is parsed from the year, the month and cx, and five helper
                    ' calls then supply the texts drawn in the cell.
                    ifcall = DateTime.Parse(mlnow.Year & "-" & mlnow.Month & "-" & cx) '构造出具体的一天的日期字符串
                    Nm = 获取农历月(ifcall)
                    Nd = 获取农历日(ifcall)
                    Cn = 获取公历节日(ifcall)
                    Nf = 获取农历节日(ifcall)
                    Sj = 获取节气(ifcall)

                    ' Columns 1–5 draw the day number in blue and columns 0 and 6 in red; apart
                    ' from that, both branches draw the same things.
                    If ix > 0 AndAlso ix < 6 Then
                        Dim yi As TimeSpan = ifcall - 选定日
                        hlbg(ix, iy) = ifcall.ToShortDateString()
                        If yi.Days = 0 Then g.DrawEllipse(New Pen(Color.Chocolate, 3), 5 + 80 * ix, 37 + 60 * iy, 38, 29)
                        ' Festival text is cut to three characters at the cell's top right, and a
                        ' solar term goes at the bottom right. At the bottom left, a lunar
                        ' festival replaces the lunar day, and on 初一 the lunar month is shown
                        ' instead of the day.
                        If Cn IsNot Nothing Then g.DrawString(If(Cn.Length > 3, Cn.Substring(0, 3), Cn), New Font("仿宋_GB2312", 9), hlbr, 40 + 80 * ix, 38 + 60 * iy)
                        If Sj <> "" Then g.DrawString(Sj, New Font("仿宋_GB2312", 10.5), hlsr, 45 + 80 * ix, 67 + 60 * iy)
                        If Nf <> "" Then
                            g.DrawString(Nf, New Font("仿宋_GB2312", 9), hlsb, 10 + 80 * ix, 70 + 60 * iy)
                        Else
                            g.DrawString(If(Nd = "初一", Nm, Nd), New Font("", 9), hlsb, 10 + 80 * ix, 70 + 60 * iy)
                        End If
                        g.DrawString(cx, New Font("仿宋_GB2312", 18, FontStyle.Bold), hlsb, 7 + 80 * ix, 37 + 60 * iy)
                    Else
                        Dim ys As TimeSpan = ifcall - 选定日
                        hlbg(ix, iy) = ifcall.ToShortDateString()
                        If ys.Days = 0 Then g.DrawEllipse(New Pen(Color.Chocolate, 3), 5 + 80 * ix, 37 + 60 * iy, 38, 29)
                        If Cn IsNot Nothing Then g.DrawString(If(Cn.Length > 3, Cn.Substring(0, 3), Cn), New Font("仿宋_GB2312", 9), hlbr, 40 + 80 * ix, 38 + 60 * iy)
                        If Sj <> "" Then g.DrawString(Sj, New Font("仿宋_GB2312", 10.5), hlsr, 45 + 80 * ix, 67 + 60 * iy)
                        If Nf <> "" Then
                            g.DrawString(Nf, New Font("仿宋_GB2312", 9), hlsb, 10 + 80 * ix, 70 + 60 * iy)
                        Else
                            g.DrawString(If(Nd = "初一", Nm, Nd), New Font("", 9), hlsb, 10 + 80 * ix, 70 + 60 * iy)
                        End If

                        g.DrawString(cx, New Font("仿宋_GB2312", 18, FontStyle.Bold), hlsr, 7 + 80 * ix, 37 + 60 * iy)
                    End If

                    cx = cx + 1
                End If
            Next
        Next
        '显示文字提示.
        Label2.Text = mlnow.Day & "日"
        ' The side labels describe mlnow, the selected date.
        Label7.Text = 系统.星期(mlnow)
        Label3.Text = 获取农历干支年(mlnow) & "年 " & 获取农历月(mlnow) & 获取农历日(mlnow)
        Label4.Text = 获取干支月(mlnow) & " " & 获取干支日(mlnow)
        Label5.Text = 获取公历节日(mlnow)
        Dim fm As DateTime = CDate(Format(mlnow, "yyyy-MM-dd"))
        ' MyDate is midnight of the day before the selected date. Label6 and entry 0 of 时辰框 use it
        ' directly, and entry i uses MyDate plus 2i hours, so for 2024-03-15 entry 3 uses
        ' 2024-03-14 06:00. The list is rebuilt on every paint.
        Dim MyDate As DateTime = DateAdd("d", -1, fm)
        Label6.Text = "时辰(子时)" & 获取干支时(MyDate)
        '时辰背景选择
        时辰框.Items.Clear()
        For i = 0 To 11
            If i = 0 Then
                时辰框.Items.Add(时辰名(i) & 获取干支时(DateAdd("d", -1, fm)))
            Else
                时辰框.Items.Add(时辰名(i) & 获取干支时(DateAdd("h", i * 2, MyDate)))
            End If
        Next

    End Sub

    ''' <summary>
    ''' wi comes from mlnow's year and month; Weekday returns 1 for Sunday, so Sunday maps to 0.
    ''' daylen comes from the iyear, imonth and iday arguments. Panel2_Paint passes mlnow's year and
    ''' month, so both values describe the same month.
    ''' </summary>
    Private Sub GetMonthInfo(ByRef wi As Integer, ByRef daylen As Integer, Optional ByVal iyear As Integer = 1900, Optional ByVal imonth As Integer = 1, Optional ByVal iday As Integer = 1)
        Dim curDate As New DateTime(iyear, imonth, iday)
        wi = Weekday(CDate(mlnow.Year & "-" & mlnow.Month & "-" & 1)) - 1
        daylen = CInt((curDate.AddMonths(1) - curDate).TotalDays)
    End Sub


    ''' <summary>
    ''' Repeats the day-cell loop of Panel2_Paint, with i as the first column and j as the day
    ''' count. It draws through CreateGraphics directly onto Panel2 rather than inside a paint
    ''' event, and fills hlbg the same way. It draws no background, grid or header.
    ''' </summary>
    Private Sub DrawMonthDays(ByVal i As Integer, ByVal j As Integer)
        Dim 选定日 As DateTime = CDate(mlnow.ToShortDateString)
        Dim g As System.Drawing.Graphics
        g = Panel2.CreateGraphics
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality

        Dim cx As Integer = 1
        Dim iy As Integer
        Dim ix As Integer
        For iy = 0 To 5
            For ix = 0 To 6
                If iy <> 0 OrElse ix >= i Then
                    '结束一个月的空白
                    If cx > j Then
                        Exit For
                    End If
                    '部分字符串的声明
                    Dim Nm As String = Nothing
                    Dim Nd As String = Nothing
                    Dim Cn As String = Nothing
                    Dim Nf As String = Nothing
                    Dim Sj As String = Nothing
                    ifcall = DateTime.Parse(mlnow.Year & "-" & mlnow.Month & "-" & cx) '构造出具体的一天的日期字符串
                    Nm = 获取农历月(ifcall)
                    Nd = 获取农历日(ifcall)
                    Cn = 获取公历节日(ifcall)
                    Nf = 获取农历节日(ifcall)
                    Sj = 获取节气(ifcall)

                    If ix > 0 AndAlso ix < 6 Then
                        Dim yi As TimeSpan = ifcall - 选定日
                        hlbg(ix, iy) = ifcall.ToShortDateString()
                        If yi.Days = 0 Then g.DrawEllipse(New Pen(Color.Chocolate, 3), 5 + 80 * ix, 37 + 60 * iy, 38, 29)
                        If Cn IsNot Nothing Then g.DrawString(If(Cn.Length > 3, Cn.Substring(0, 3), Cn), New Font("仿宋_GB2312", 9), hlbr, 40 + 80 * ix, 38 + 60 * iy)
                        If Sj <> "" Then g.DrawString(Sj, New Font("仿宋_GB2312", 10.5), hlsr, 45 + 80 * ix, 67 + 60 * iy)
                        If Nf <> "" Then
                            g.DrawString(Nf, New Font("仿宋_GB2312", 9), hlsb, 10 + 80 * ix, 70 + 60 * iy)
                        Else
                            g.DrawString(If(Nd = "初一", Nm, Nd), New Font("", 9), hlsb, 10 + 80 * ix, 70 + 60 * iy)
                        End If
                        g.DrawString(cx, New Font("仿宋_GB2312", 18, FontStyle.Bold), hlsb, 7 + 80 * ix, 37 + 60 * iy)
                    Else
                        Dim ys As TimeSpan = ifcall - 选定日
                        hlbg(ix, iy) = ifcall.ToShortDateString()
                        If ys.Days = 0 Then g.DrawEllipse(New Pen(Color.Chocolate, 3), 5 + 80 * ix, 37 + 60 * iy, 38, 29)
                        If Cn IsNot Nothing Then g.DrawString(If(Cn.Length > 3, Cn.Substring(0, 3), Cn), New Font("仿宋_GB2312", 9), hlbr, 40 + 80 * ix, 38 + 60 * iy)
                        If Sj <> "" Then g.DrawString(Sj, New Font("仿宋_GB2312", 10.5), hlsr, 45 + 80 * ix, 67 + 60 * iy)
                        If Nf <> "" Then
                            g.DrawString(Nf, New Font("仿宋_GB2312", 9), hlsb, 10 + 80 * ix, 70 + 60 * iy)
                        Else
                            g.DrawString(If(Nd = "初一", Nm, Nd), New Font("", 9), hlsb, 10 + 80 * ix, 70 + 60 * iy)
                        End If

                        g.DrawString(cx, New Font("仿宋_GB2312", 18, FontStyle.Bold), hlsr, 7 + 80 * ix, 37 + 60 * iy)
                    End If

                    cx = cx + 1
                End If
            Next
        Next
    End Sub

    Private Sub 导航按钮_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 上一月按钮.Click, 下一月按钮.Click, 上一年按钮.Click, 下一年按钮.Click, 今天按钮.Click
        ' sender is Object, so Tag is read late-bound; a Tag that matches no case does nothing.
        Select Case sender.Tag
            Case 0 ' "回到今天"
                今天到()
            Case 1 ' "上一年"
                上一年()
            Case 2 ' "上一月"
                上一月()
            Case 4 ' "下一月"
                下一月()
            Case 5 '  "下一年"
                下一年()
        End Select
    End Sub

    ''' <summary>
    ''' Handles navigation keys before the focused control sees them. The arrows move the selection
    ''' by one day or one week, Home returns to today, PageUp and PageDown change the month, and
    ''' keypad plus and minus change the year.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Left
                ' Left and Up run unless January 1902 is shown; Right and Down run unless 2099 is
                ' shown. The boxes follow mlnow through the year − 1902 and month − 1 mapping.
                ' ChangeYearMonth is called explicitly because index changes repaint only when a
                ' box has focus.
                If 年份框.SelectedIndex > 0 Or 月份框.SelectedIndex > 0 Then
                    mlnow = mlnow.AddDays(-1)
                    年份框.SelectedIndex = mlnow.Year - 1902
                    月份框.SelectedIndex = mlnow.Month - 1
                    ChangeYearMonth()
                    ' Keyboard moves also reset the Ctrl-click start point.
                    today = mlnow
                End If
            Case Keys.Right
                If 年份框.SelectedIndex < 年份框.Items.Count - 1 Then
                    mlnow = mlnow.AddDays(1)
                    年份框.SelectedIndex = mlnow.Year - 1902
                    月份框.SelectedIndex = mlnow.Month - 1
                    ChangeYearMonth()
                    today = mlnow
                End If
            Case Keys.Up
                If 年份框.SelectedIndex > 0 Or 月份框.SelectedIndex > 0 Then
                    mlnow = mlnow.AddDays(-7)
                    年份框.SelectedIndex = mlnow.Year - 1902
                    月份框.SelectedIndex = mlnow.Month - 1
                    ChangeYearMonth()
                    today = mlnow
                End If
            Case Keys.Down
                If 年份框.SelectedIndex < 年份框.Items.Count - 1 Then
                    mlnow = mlnow.AddDays(7)
                    年份框.SelectedIndex = mlnow.Year - 1902
                    月份框.SelectedIndex = mlnow.Month - 1
                    ChangeYearMonth()
                    today = mlnow
                End If
            Case Keys.Home
                今天到()
            Case Keys.PageUp
                上一月()
            Case Keys.PageDown
                下一月()
            Case Keys.Add
                下一年()
            Case Keys.Subtract
                上一年()
            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
        ' The keys above return False and go on to the focused control; the others (Tab, Enter,
        ' Escape) get the base dialog handling.
        Return False
    End Function

    Private Sub 今天到()
        ' Moves only when the current year is inside the 1902–2099 list; ChangeYearMonth then
        ' strips the time from Now.
        If Now.Year > 1901 And Now.Year < 2100 Then
            年份框.SelectedIndex = Now.Year - 1902
            月份框.SelectedIndex = Now.Month - 1
            mlnow = Now
            ChangeYearMonth()
        End If
    End Sub

    Private Sub 上一年()
        If 年份框.SelectedIndex > 0 Then
            年份框.SelectedIndex = 年份框.SelectedIndex - 1
            ' AddYears keeps the month and day, except that 29 February becomes 28 February in a
            ' non-leap year. ChangeYearMonth then reconciles mlnow with the boxes.
            mlnow = mlnow.AddYears(-1)
            ChangeYearMonth()
        End If
    End Sub

    ''' <summary>
    ''' Steps back one month, wrapping from January to December of the previous year; in January
    ''' 1902 nothing changes.
    ''' </summary>
    Private Sub 上一月()
        If 月份框.SelectedIndex > 0 Then
            月份框.SelectedIndex = 月份框.SelectedIndex - 1
        ElseIf 年份框.SelectedIndex > 0 Then
            年份框.SelectedIndex = 年份框.SelectedIndex - 1
            月份框.SelectedIndex = 月份框.Items.Count - 1
        Else
            Exit Sub
        End If
        ' AddMonths clamps the day: 2024-03-31 becomes 2024-02-29.
        mlnow = mlnow.AddMonths(-1)
        ChangeYearMonth()
    End Sub

    ''' <summary>
    ''' Mirrors 上一月 going forward: it wraps December to January of the next year and stops at
    ''' December 2099.
    ''' </summary>
    Private Sub 下一月()
        If 月份框.SelectedIndex < 月份框.Items.Count - 1 Then
            月份框.SelectedIndex = 月份框.SelectedIndex + 1
        ElseIf 年份框.SelectedIndex < 年份框.Items.Count - 1 Then
            年份框.SelectedIndex = 年份框.SelectedIndex + 1
            月份框.SelectedIndex = 0
        Else
            Exit Sub
        End If
        mlnow = mlnow.AddMonths(1)
        ChangeYearMonth()
    End Sub

    Private Sub 下一年()
        If 年份框.SelectedIndex < 年份框.Items.Count - 1 Then
            年份框.SelectedIndex = 年份框.SelectedIndex + 1
            mlnow = mlnow.AddYears(1)
            ChangeYearMonth()
        End If
    End Sub

    Private Delegate Sub RefreshHandler()

End Class
End Namespace
