Namespace ZalreVia
''' <summary>
''' 时钟显示区每秒重画一次模拟时钟；右键菜单打开万年历、关于窗口或退出程序。
''' </summary>
Public Class 主窗口
    ''' <summary>
    ''' Invalidating on each tick makes Paint read Now again, so the hands move with the timer.
    ''' </summary>
    Private Sub 时钟计时器_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles 时钟计时器.Tick
        时钟显示区.Invalidate()
    End Sub

    Private Sub 时钟显示区_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles 时钟显示区.Paint
        Dim g As Graphics = e.Graphics
        Dim 时间 As Date = Now
        ' The radius is half the shorter side, less a 5-pixel margin.
        Dim r As Single = Math.Min(时钟显示区.Width, 时钟显示区.Height) / 2 - 5
        Dim cx As Single = 时钟显示区.Width / 2
        Dim cy As Single = 时钟显示区.Height / 2
        ' The renderer is shared state: the centre and radius must be set before UpdateHands,
        ' whose point arrays the drawing below reads.
        ClockOverlay.ClockRenderer.Radius = r
        ClockOverlay.ClockRenderer.CenterX = cx
        ClockOverlay.ClockRenderer.CenterY = cy
        ClockOverlay.ClockRenderer.UpdateHands(时间.Hour, 时间.Minute, 时间.Second)
        '表盘与 12 个刻度
        g.DrawEllipse(Pens.Black, cx - r, cy - r, 2 * r, 2 * r)
        For i As Integer = 0 To 11
            ' A tick is drawn every π/6; angle 0 is at 3 o'clock, and angles turn clockwise
            ' because y grows downward.
            Dim 角 As Double = i * Math.PI / 6
            g.DrawLine(Pens.Black, CSng(cx + 0.9 * r * Math.Cos(角)), CSng(cy + 0.9 * r * Math.Sin(角)), CSng(cx + r * Math.Cos(角)), CSng(cy + r * Math.Sin(角)))
        Next
        '影子
        g.FillPolygon(Brushes.LightGray, ClockOverlay.ClockRenderer.OffsetHourHandPoints)
        g.FillPolygon(Brushes.LightGray, ClockOverlay.ClockRenderer.OffsetMinuteHandPoints)
        g.DrawLine(Pens.LightGray, ClockOverlay.ClockRenderer.OffsetSecondTailX, ClockOverlay.ClockRenderer.OffsetSecondTailY, ClockOverlay.ClockRenderer.OffsetSecondTipX, ClockOverlay.ClockRenderer.OffsetSecondTipY)
        ' The hands are filled over their shadows; the minute hand goes over the hour hand, and
        ' the second line is drawn last, on top.
        g.FillPolygon(Brushes.Black, ClockOverlay.ClockRenderer.HourHandPoints)
        g.FillPolygon(Brushes.DarkBlue, ClockOverlay.ClockRenderer.MinuteHandPoints)
        g.DrawLine(Pens.Red, ClockOverlay.ClockRenderer.SecondTailX, ClockOverlay.ClockRenderer.SecondTailY, ClockOverlay.ClockRenderer.SecondTipX, ClockOverlay.ClockRenderer.SecondTipY)
    End Sub

    Private Sub 万年历菜单项_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 万年历菜单项.Click
        ' Each click opens a new modeless window, and earlier ones are left open.
        Dim 万年历 As New 万年历窗口
        万年历.Show()
    End Sub

    Private Sub 关于菜单项_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 关于菜单项.Click
        Dim 关于 As New 关于窗口
        关于.Show()
    End Sub

    Private Sub 退出菜单项_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 退出菜单项.Click
        Close()
    End Sub
End Class
End Namespace
