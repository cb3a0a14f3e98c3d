''' <summary>
''' 窗体上的一个热键框：每次松开按键，把 Text、热键A值 和 热键B值 写到控制台。
''' </summary>
Module HotkeyBox
    Sub Main()
        Dim 窗体 As New Form
        Dim 热键 As New ZalreVia.热键框
        窗体.Controls.Add(热键)
        AddHandler 热键.KeyUp, Sub() Console.WriteLine(热键.Text & " " & 热键.热键A值 & " " & 热键.热键B值)
        Application.Run(窗体)
    End Sub
End Module
