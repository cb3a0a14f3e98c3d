Namespace Clock
Module 程序
    ''' <summary>
    ''' 读 目录 下 Clock.ini（UTF-8）中 [节] 的 键=值；文件、节或键不存在时返回 默认值。
    ''' </summary>
    Public Function 读INI(ByVal 节 As String, ByVal 键 As String, ByVal 默认值 As String, ByVal 目录 As String) As String
        Dim 文件 As String = IO.Path.Combine(目录, "Clock.ini")
        If Not IO.File.Exists(文件) Then Return 默认值
        Dim 当前节 As String = ""
        For Each 行 As String In IO.File.ReadAllLines(文件, Text.Encoding.UTF8)
            行 = 行.Trim()
            Dim 位置 As Integer = 行.IndexOf("=")
            ' Header lines set the current section, and lines before any header belong to section
            ' ""; inside the wanted section, the first line whose trimmed text before the first =
            ' equals the key wins.
            If 行.StartsWith("[") AndAlso 行.EndsWith("]") Then
                当前节 = 行.Substring(1, 行.Length - 2).Trim()
            ElseIf 当前节 = 节 AndAlso 位置 >= 0 AndAlso 行.Substring(0, 位置).Trim() = 键 Then
                Return 行.Substring(位置 + 1).Trim()
            End If
        Next
        Return 默认值
    End Function
End Module
End Namespace
