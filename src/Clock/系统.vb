Namespace Clock
Module 系统
    ''' <summary>
    ''' 星期日 … 星期六。
    ''' </summary>
    Public Function 星期(ByVal 日期 As Date) As String
        ' DayOfWeek is 0 for Sunday, so Sunday indexes 日 first.
        Return "星期" & "日一二三四五六".Chars(日期.DayOfWeek)
    End Function
End Module
End Namespace
