''' <summary>
''' Checks the lunar, 干支, term and festival strings for fixed dates, covering leap months, 除夕 on
''' 腊月廿九, the three round-ten day names and the 干支 month change at 立春.
''' </summary>
Public Class 中国农历Tests
    <Fact>
    Sub 农历月日与节日()
        Dim 春节 As New Date(2024, 2, 10)
        Assert.Equal({"正月", "初一", "春节", "甲辰"}, {Clock.获取农历月(春节), Clock.获取农历日(春节), Clock.获取农历节日(春节), Clock.获取农历干支年(春节)})
        ' 2023-03-22 opens the leap second month, which exercises the leap adjustment.
        Assert.Equal({"闰二月", "初一"}, {Clock.获取农历月(#3/22/2023#), Clock.获取农历日(#3/22/2023#)})
        Assert.Equal({"腊月", "廿九", "除夕"}, {Clock.获取农历月(#1/28/2025#), Clock.获取农历日(#1/28/2025#), Clock.获取农历节日(#1/28/2025#)})
        Assert.Equal({"初十", "二十", "三十"}, {Clock.获取农历日(#2/19/2024#), Clock.获取农历日(#2/29/2024#), Clock.获取农历日(#2/9/2024#)})
    End Sub

    <Fact>
    Sub 节气与干支()
        Assert.Equal({"立春", "丙寅月"}, {Clock.获取节气(#2/4/2024#), Clock.获取干支月(#2/4/2024#)})
        Assert.Equal({"", "乙丑月"}, {Clock.获取节气(#2/3/2024#), Clock.获取干支月(#2/3/2024#)})
        Assert.Equal("冬至", Clock.获取节气(#12/21/2024#))
        Assert.Equal("戊午日", Clock.获取干支日(#1/1/2000#))
        ' 23:30 counts as 子 on the same date's day stem.
        Assert.Equal({"壬子时", "癸丑时"}, {Clock.获取干支时(#1/1/2000 11:30:00 PM#), Clock.获取干支时(#1/1/2000 1:00:00 AM#)})
    End Sub

    <Fact>
    Sub 公历节日与星期()
        Assert.Equal({"国庆节", ""}, {Clock.获取公历节日(#10/1/2024#), Clock.获取公历节日(#10/2/2024#)})
        Assert.Equal({"星期日", "星期六"}, {Clock.星期(#2/11/2024#), Clock.星期(#2/17/2024#)})
    End Sub
End Class
