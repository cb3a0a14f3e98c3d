Namespace Clock
Module 窗体
    ''' <summary>
    ''' 窗体客户区的圆角路径，四角半径为 半径，供 New Region(…) 使用。
    ''' </summary>
    Public Function 设置窗体菱角(ByVal 窗体 As Form, ByVal 半径 As Integer) As Drawing2D.GraphicsPath
        Dim 区域 As Rectangle = 窗体.ClientRectangle
        Dim 直径 As Integer = 半径 * 2
        ' Four quarter arcs sit in 2×半径 squares at the corners, going clockwise from the top-left
        ' at 180°; CloseFigure adds the straight edges between them.
        Dim 路径 As New Drawing2D.GraphicsPath
        路径.AddArc(区域.Left, 区域.Top, 直径, 直径, 180, 90)
        路径.AddArc(区域.Right - 直径, 区域.Top, 直径, 直径, 270, 90)
        路径.AddArc(区域.Right - 直径, 区域.Bottom - 直径, 直径, 直径, 0, 90)
        路径.AddArc(区域.Left, 区域.Bottom - 直径, 直径, 直径, 90, 90)
        路径.CloseFigure()
        Return 路径
    End Function
End Module
End Namespace
