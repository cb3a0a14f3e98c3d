''' <summary>
''' xUnit creates a new instance for each test, so every test starts from a fresh 热键框. Expected
''' values such as 116 for F5 and 103 for NumPad7 are the Keys enum values.
''' </summary>
Public Class 热键框Tests
    Private ReadOnly 热键 As New ZalreVia.热键框

    Private Sub 按(ByVal 键 As Keys)
        调用(热键, "OnKeyDown", New KeyEventArgs(键))
    End Sub

    <Fact>
    Sub 单键()
        按(Keys.F5)
        Assert.Equal({"F5", "0", "116"}, {热键.Text, 热键.热键A值, 热键.热键B值})
    End Sub

    <Fact>
    Sub 退格清除()
        按(Keys.F5)
        按(Keys.Back)
        Assert.Equal({"无设置", "0"}, {热键.Text, 热键.热键A值})
    End Sub

    <Fact>
    Sub 数字键与小键盘()
        按(Keys.D5)
        Assert.Equal("5", 热键.Text)
        按(Keys.NumPad7)
        Assert.Equal({"Num7", "103"}, {热键.Text, 热键.热键B值})
    End Sub
End Class
