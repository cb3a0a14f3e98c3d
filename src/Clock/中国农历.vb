Namespace Clock
''' <summary>
''' 农历、干支、节日与节气。农历年月日取自 ChineseLunisolarCalendar（1901-02-19 至 2101-01-28）；
''' 无可显示时返回 ""。
''' </summary>
Module 中国农历
    ''' <summary>
    ''' Shared calendar; in a year with a leap month GetMonth counts 1 to 13, and the leap month
    ''' takes the number right after the month it repeats.
    ''' </summary>
    Private ReadOnly 农历 As New Globalization.ChineseLunisolarCalendar
    Private Const 天干 As String = "甲乙丙丁戊己庚辛壬癸"
    Private Const 地支 As String = "子丑寅卯辰巳午未申酉戌亥"
    Private Const 数字 As String = "一二三四五六七八九"
    Private ReadOnly 月名() As String = {"正", "二", "三", "四", "五", "六", "七", "八", "九", "十", "冬", "腊"}
    ''' <summary>
    ''' There are two terms per Gregorian month, starting from 小寒, so (月 - 1) * 2 is the first term
    ''' of that month.
    ''' </summary>
    Private ReadOnly 节气名() As String = {"小寒", "大寒", "立春", "雨水", "惊蛰", "春分", "清明", "谷雨", "立夏", "小满", "芒种", "夏至", _
        "小暑", "大暑", "立秋", "处暑", "白露", "秋分", "寒露", "霜降", "立冬", "小雪", "大雪", "冬至"}
    ' 各节气距小寒的分钟数。
    Private ReadOnly 节气分钟() As Integer = {0, 21208, 42467, 63836, 85337, 107014, 128867, 150921, 173149, 195551, 218072, 240693, _
        263343, 285989, 308563, 331033, 353350, 375494, 397447, 419210, 440795, 462224, 483532, 504758}
    ' 键为 月 * 100 + 日。
    Private ReadOnly 公历节日表 As New Dictionary(Of Integer, String) From {{101, "元旦"}, {214, "情人节"}, {308, "妇女节"}, _
        {312, "植树节"}, {401, "愚人节"}, {501, "劳动节"}, {504, "青年节"}, {601, "儿童节"}, {701, "建党节"}, {801, "建军节"}, _
        {910, "教师节"}, {1001, "国庆节"}, {1225, "圣诞节"}}
    Private ReadOnly 农历节日表 As New Dictionary(Of Integer, String) From {{101, "春节"}, {115, "元宵节"}, {505, "端午节"}, _
        {707, "七夕"}, {715, "中元节"}, {815, "中秋节"}, {909, "重阳节"}, {1208, "腊八节"}}

    ''' <summary>
    ''' 农历月序 1 至 12；闰月 为真时是前一月的闰月。
    ''' </summary>
    Private Function 农历月份(ByVal 日期 As Date, ByRef 闰月 As Boolean) As Integer
        Dim 月 As Integer = 农历.GetMonth(日期)
        ' GetLeapMonth is 0 when the year has no leap month; for 2023 it is 3, so 2023-03-22
        ' (GetMonth 3) is marked leap and becomes 2, giving 闰二月.
        Dim 闰 As Integer = 农历.GetLeapMonth(农历.GetYear(日期))
        闰月 = (月 = 闰)
        If 闰 > 0 AndAlso 月 >= 闰 Then 月 -= 1
        Return 月
    End Function

    ''' <summary>
    ''' 0 = 甲子。
    ''' </summary>
    Private Function 干支(ByVal 序号 As Integer) As String
        Return 天干.Chars(序号 Mod 10) & 地支.Chars(序号 Mod 12)
    End Function

    ''' <summary>
    ''' Day index 10 is 甲戌; 2000-01-01 gives (36524 + 10) Mod 60 = 54, which is 戊午.
    ''' </summary>
    Private Function 日序(ByVal 日期 As Date) As Integer
        ' 1900-01-01 为甲戌日。
        Return ((日期.Date - New Date(1900, 1, 1)).Days + 10) Mod 60
    End Function

    ''' <summary>
    ''' 年 的第 序 个节气（0 小寒 … 23 冬至）所在的日子。
    ''' </summary>
    Private Function 节气日(ByVal 年 As Integer, ByVal 序 As Integer) As Date
        ' Starts from the 1900 小寒 moment, adds a fixed millisecond length per elapsed year and the
        ' term's minute offset, then drops the time of day.
        Return New Date(1900, 1, 6, 2, 5, 0).AddMilliseconds(31556925974.7 * (年 - 1900)).AddMinutes(节气分钟(序)).Date
    End Function

    Public Function 获取农历月(ByVal 日期 As Date) As String
        Dim 闰月 As Boolean
        Dim 月 As Integer = 农历月份(日期, 闰月)
        Return If(闰月, "闰", "") & 月名(月 - 1) & "月"
    End Function

    Public Function 获取农历日(ByVal 日期 As Date) As String
        Dim 日 As Integer = 农历.GetDayOfMonth(日期)
        ' Round tens have their own names; other days join a tens prefix to a digit, so 29 gives 廿
        ' and 九.
        If 日 Mod 10 = 0 Then Return {"初十", "二十", "三十"}(日 \ 10 - 1)
        Return {"初", "十", "廿"}(日 \ 10) & 数字.Chars(日 Mod 10 - 1)
    End Function

    Public Function 获取农历干支年(ByVal 日期 As Date) As String
        ' Year 1 is 甲子, hence the - 1: 2024 gives 41, index 40, which is 甲辰.
        Return 干支(农历.GetSexagenaryYear(日期) - 1)
    End Function

    ''' <summary>
    ''' 干支月以每个公历月的第一个节气（小寒、立春、惊蛰 … 大雪）为界。
    ''' </summary>
    Public Function 获取干支月(ByVal 日期 As Date) As String
        ' Before the month's first term the date still lies in the previous 干支 month: 2024-02-04
        ' gives 124 * 12 + 2 + 12 = 1502, and Mod 60 gives 2, 丙寅; a day earlier gives 1501, 乙丑.
        Dim 序号 As Integer = (日期.Year - 1900) * 12 + 日期.Month + If(日期.Date >= 节气日(日期.Year, (日期.Month - 1) * 2), 12, 11)
        Return 干支(序号 Mod 60) & "月"
    End Function

    Public Function 获取干支日(ByVal 日期 As Date) As String
        Return 干支(日序(日期)) & "日"
    End Function

    ''' <summary>
    ''' 子时从 23:00 到 00:59；时干由日干推出。
    ''' </summary>
    Public Function 获取干支时(ByVal 日期 As Date) As String
        ' Hours 23 and 0 give branch 0 (子), and hours 1 and 2 give branch 1 (丑).
        Dim 支 As Integer = ((日期.Hour + 1) \ 2) Mod 12
        ' The stem rises by 2 per day stem: 2000-01-01 23:30 gives (54 * 2 + 0) Mod 10 = 8, which
        ' is 壬子.
        Return 天干.Chars((日序(日期) * 2 + 支) Mod 10) & 地支.Chars(支) & "时"
    End Function

    Public Function 获取公历节日(ByVal 日期 As Date) As String
        Dim 名称 As String = Nothing
        Return If(公历节日表.TryGetValue(日期.Month * 100 + 日期.Day, 名称), 名称, "")
    End Function

    ''' <summary>
    ''' 闰月里没有节日；腊月的最后一天是除夕。
    ''' </summary>
    Public Function 获取农历节日(ByVal 日期 As Date) As String
        Dim 闰月 As Boolean
        Dim 月 As Integer = 农历月份(日期, 闰月)
        If 闰月 Then Return ""
        ' This is checked before the table, so 除夕 is found whether 腊月 has 29 or 30 days.
        If 农历.GetMonth(日期.AddDays(1)) = 1 AndAlso 农历.GetDayOfMonth(日期.AddDays(1)) = 1 Then Return "除夕"
        Dim 名称 As String = Nothing
        Return If(农历节日表.TryGetValue(月 * 100 + 农历.GetDayOfMonth(日期), 名称), 名称, "")
    End Function

    Public Function 获取节气(ByVal 日期 As Date) As String
        ' Only the two terms of the date's own Gregorian month are tried, so December tries 大雪 and
        ' 冬至.
        For 序 As Integer = (日期.Month - 1) * 2 To (日期.Month - 1) * 2 + 1
            If 节气日(日期.Year, 序) = 日期.Date Then Return 节气名(序)
        Next
        Return ""
    End Function
End Module
End Namespace
