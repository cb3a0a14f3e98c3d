Namespace Clock
''' <summary>
''' 显示“×”的关闭按钮，单击时关闭它所在的窗体。
''' </summary>
Public Class 关闭按钮
    Inherits Label

    Public Sub New()
        Text = "×"
        TextAlign = ContentAlignment.MiddleCenter
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        ' The base call comes first, so Click handlers run before the containing form is closed.
        MyBase.OnClick(e)
        FindForm().Close()
    End Sub
End Class
End Namespace
