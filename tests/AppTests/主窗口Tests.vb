''' <summary>
''' Shows the main window and checks its painted clock against the hand geometry in the shared
''' renderer. It also checks that the context menu holds 万年历, 关于 and 退出, that the menu is removed
''' while a child window is open, and that it is restored once that window closes.
''' </summary>
Public Class 主窗口Tests
    <Fact>
    Sub 时钟显示区画出UpdateHands给出的指针()
        Dim 主窗口 = Global.My.Forms.主窗口
        主窗口.Show()
        Dim 图 As New Bitmap(主窗口.时钟显示区.Width, 主窗口.时钟显示区.Height)
        主窗口.时钟显示区.DrawToBitmap(图, New Rectangle(Point.Empty, 图.Size))
        ' 秒针（红线）压在分针上时，等下一秒再画。
        Do While Math.Cos(ClockOverlay.ClockRenderer.SecondAngle - ClockOverlay.ClockRenderer.MinuteAngle) > 0.999
            Threading.Thread.Sleep(1000)
            主窗口.时钟显示区.DrawToBitmap(图, New Rectangle(Point.Empty, 图.Size))
        Loop
        ' 分针上离圆心 0.4 Radius 的一点：分针画在时针之上。
        Dim 点 = ClockOverlay.ClockRenderer.MinuteHandPoints(0)
        Dim cx = ClockOverlay.ClockRenderer.CenterX, cy = ClockOverlay.ClockRenderer.CenterY
        ' Scales the tip point by 0.4 / 0.75, taking the tip as lying 0.75 Radius from the centre.
        Dim x = CInt(cx + (点.X - cx) * 0.4 / 0.75), y = CInt(cy + (点.Y - cy) * 0.4 / 0.75)
        Assert.Equal(Color.DarkBlue.ToArgb(), 图.GetPixel(x, y).ToArgb())
        ' 画的是此刻的分针。
        Assert.True(Math.Cos(ClockOverlay.ClockRenderer.MinuteAngle - (Now.Minute + Now.Second / 60 - 15) / 30 * Math.PI) > 0.99)
    End Sub

    <Fact>
    Sub 右键菜单打开万年历和关于窗口()
        Dim 主窗口 = Global.My.Forms.主窗口
        Assert.Equal({"万年历", "关于", "退出"}, 主窗口.右键菜单.Items.Cast(Of ToolStripItem).Select(Function(项) 项.Text).ToArray())
        Dim 万年历 = 从菜单打开(Of ZalreVia.万年历窗口)(主窗口.万年历菜单项)
        Assert.Null(主窗口.ContextMenuStrip)
        万年历.Close()
        Dim 关于 = 从菜单打开(Of ZalreVia.关于窗口)(主窗口.关于菜单项)
        Assert.Null(主窗口.时钟显示区.ContextMenuStrip)
        关于.Close()
        Assert.Same(主窗口.右键菜单, 主窗口.ContextMenuStrip)
    End Sub
End Class
