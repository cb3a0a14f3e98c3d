''' <summary>
''' Opens the about window from the menu and checks its version label and the hover colours of three
''' link labels. It also checks that a left mouse-down on the background disposes the window and
''' restores the main window's menu.
''' </summary>
Public Class 关于窗口Tests
    <Fact>
    Sub 版本标签()
        Dim 关于 = 从菜单打开(Of ZalreVia.关于窗口)(Global.My.Forms.主窗口.关于菜单项)
        Assert.Equal("风驰影    V" & Left(GetType(ZalreVia.关于窗口).Assembly.GetName().Version.ToString(), 5), 关于.Label1.Text)
        关于.Close()
    End Sub

    <Fact>
    Sub 链接标签悬停变黄离开变黑()
        Dim 关于 = 从菜单打开(Of ZalreVia.关于窗口)(Global.My.Forms.主窗口.关于菜单项)
        For Each 标签 In {关于.Label2, 关于.Label3, 关于.Label5}
            调用(标签, "OnMouseHover", EventArgs.Empty)
            Assert.Equal(Color.Yellow, 标签.ForeColor)
            调用(标签, "OnMouseLeave", EventArgs.Empty)
            Assert.Equal(Color.Black, 标签.ForeColor)
        Next
        关于.Close()
    End Sub

    <Fact>
    Sub 单击背景关闭并还回主窗口的菜单()
        Dim 主窗口 = Global.My.Forms.主窗口
        Dim 关于 = 从菜单打开(Of ZalreVia.关于窗口)(主窗口.关于菜单项)
        Assert.Null(主窗口.ContextMenuStrip)
        调用(关于, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 200, 10, 0))
        Assert.True(关于.IsDisposed)
        Assert.Same(主窗口.右键菜单, 主窗口.ContextMenuStrip)
        Assert.Same(主窗口.右键菜单, 主窗口.时钟显示区.ContextMenuStrip)
    End Sub
End Class
