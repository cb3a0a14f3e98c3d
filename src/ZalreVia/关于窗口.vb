' An about dialog that shows the program version and clickable link labels over a horizontal
' green-to-violet gradient. Load and FormClosed act as a pair: Load sets ClockRenderer.IsAboutOpen
' and removes the main window's context menus, and FormClosed clears the flag and restores 右键菜单 to
' both places. A mouse press anywhere on the form's own surface closes it.
Imports Clock
Imports System.Windows.Forms
Imports System.Drawing
Namespace ZalreVia
Public Class 关于窗口
    Private Sub 关于窗口_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ClockOverlay.ClockRenderer.IsAboutOpen = False
        ' Reattach the menu that Load removed, so the main window regains right-click behaviour
        ' only after this dialog is gone.
        My.Forms.主窗口.ContextMenuStrip = My.Forms.主窗口.右键菜单
        My.Forms.主窗口.时钟显示区.ContextMenuStrip = My.Forms.主窗口.右键菜单
        System.GC.Collect()
        Me.Dispose()
    End Sub
    Private Sub 关于窗口_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clip the form to the region built from the helper's result, so painting and mouse hits
        ' outside that shape are dropped.
        Me.Region = New Drawing.Region(Clock.窗体.设置窗体菱角(Me, 3))
        ClockOverlay.ClockRenderer.IsAboutOpen = True
        My.Forms.主窗口.ContextMenuStrip = Nothing
        My.Forms.主窗口.时钟显示区.ContextMenuStrip = Nothing
        Label1.Text = "风驰影    V" + Strings.Left(My.Application.Info.Version.ToString, 5)
    End Sub

    Private Sub 关于窗口_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Me.Close()
    End Sub

    Private Sub 关于窗口_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Using 画刷 As New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Color.LawnGreen, Color.BlueViolet, Drawing2D.LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(画刷, Me.ClientRectangle)
        End Using
    End Sub

    Private Sub Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click, Label3.Click, Label5.Click
        ' Tag is compared late-bound against 1, 2 and 4, and any other Tag value does nothing.
        Select Case sender.Tag
            Case 1
                ClockOverlay.ClockRenderer.ShellExecuteA(CInt(Me.Handle), "open", "https://settings.example/", Nothing, Nothing, 5)
            Case 2
                ClockOverlay.ClockRenderer.ShellExecuteA(CInt(Me.Handle), "open", "https://school.example/", Nothing, Nothing, 5)
            Case 4
                System.Diagnostics.Process.Start("https://developer.example/")
        End Select
    End Sub

    Private Sub Label_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseHover, Label3.MouseHover, Label5.MouseHover
        Select Case sender.Tag
            Case 1
                Me.Label2.ForeColor = Color.Yellow
            Case 2
                Me.Label3.ForeColor = Color.Yellow
            Case 4
                Me.Label5.ForeColor = Color.Yellow
        End Select
    End Sub

    ''' <summary>
    ''' Resets the yellow set on hover back to black, using the same Tag-to-label mapping as the
    ''' hover handler.
    ''' </summary>
    Private Sub Label_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave, Label3.MouseLeave, Label5.MouseLeave
        Select Case sender.Tag
            Case 1
                Me.Label2.ForeColor = Color.Black
            Case 2
                Me.Label3.ForeColor = Color.Black
            Case 4
                Me.Label5.ForeColor = Color.Black
        End Select
    End Sub
End Class
End Namespace
