''' <summary>
''' Writes a Clock.ini to a fresh temp directory. It checks that the key is read only from the
''' requested section, and that a missing key or a missing directory gives the default.
''' </summary>
Public Class 程序Tests
    <Fact>
    Sub 读INI()
        Dim 目录 = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(目录)
        IO.File.WriteAllText(IO.Path.Combine(目录, "Clock.ini"), "[别的]" & vbLf & "背景图像=否" & vbLf & "[Clock设置]" & vbLf & "背景图像=图.png" & vbLf, Text.Encoding.UTF8)
        Assert.Equal("图.png", Clock.读INI("Clock设置", "背景图像", "默认", 目录))
        Assert.Equal("默认", Clock.读INI("Clock设置", "字体", "默认", 目录))
        Assert.Equal("默认", Clock.读INI("Clock设置", "背景图像", "默认", IO.Path.Combine(目录, "无")))
    End Sub
End Class
