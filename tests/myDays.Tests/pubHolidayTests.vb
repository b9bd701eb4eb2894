Imports Xunit

Public Class pubHolidayTests
    <Fact>
    Public Sub FixedHolidaysAreNamedAlsoWhenTheyFallOnASunday()
        Assert.Equal("元旦", pubHoliday.GetHolidayName(2026, 1, 1))
        Assert.Equal("文化の日", pubHoliday.GetHolidayName(2026, 11, 3))
        ' 2026/5/3 is a Sunday: the kind holds the Sunday code and 憲法記念日.
        Assert.Equal("憲法記念日", pubHoliday.GetHolidayName(2026, 5, 3))
    End Sub

    <Fact>
    Public Sub EquinoxesFollowTheFormula()
        Assert.Equal("春分の日", pubHoliday.GetHolidayName(2024, 3, 20))
        Assert.Equal("", pubHoliday.GetHolidayName(2024, 3, 21))
        Assert.Equal("秋分の日", pubHoliday.GetHolidayName(2024, 9, 22))
    End Sub

    <Fact>
    Public Sub MondayRulesTakeTheNthMondayOnly()
        ' 2026/1/12 and 2026/1/5 are Mondays: 成人の日 is the second one.
        Assert.Equal("成人の日", pubHoliday.GetHolidayName(2026, 1, 12))
        Assert.Equal("", pubHoliday.GetHolidayName(2026, 1, 5))
        Assert.Equal("海の日", pubHoliday.GetHolidayName(2026, 7, 20))
        ' Before 2003 敬老の日 stays on September 15.
        Assert.Equal("敬老の日", pubHoliday.GetHolidayName(2002, 9, 15))
    End Sub

    <Fact>
    Public Sub MondayAfterASundayHolidayIsASubstitute()
        ' 2025/11/23 (勤労感謝の日) is a Sunday.
        Assert.Equal("振替休日", pubHoliday.GetHolidayName(2025, 11, 24))
        ' 2026/11/3 is a Tuesday, so 11/4 is a plain day.
        Assert.Equal("", pubHoliday.GetHolidayName(2026, 11, 4))
        ' From 2007 May 6 follows a Sunday May 3 (2026, a Wednesday) or May 4 (2014, a Tuesday).
        Assert.Equal("振替休日", pubHoliday.GetHolidayName(2026, 5, 6))
        Assert.Equal("振替休日", pubHoliday.GetHolidayName(2014, 5, 6))
    End Sub

    <Fact>
    Public Sub DayBetweenTwoHolidaysIsANationalHoliday()
        ' 2026: 敬老の日 is Monday 9/21 and 秋分の日 is Wednesday 9/23.
        Assert.Equal("国民の休日", pubHoliday.GetHolidayName(2026, 9, 22))
        ' From 1988 to 2006 a weekday May 4 is one too.
        Assert.Equal("国民の休日", pubHoliday.GetHolidayName(2005, 5, 4))
    End Sub

    <Fact>
    Public Sub InvalidDatesAndPlainSundaysHaveNoName()
        Assert.Equal("", pubHoliday.GetHolidayName(2026, 2, 30))
        Assert.Equal("", pubHoliday.GetHolidayName(2026, 13, 1))
        ' 2026/12/20 is a Sunday and no holiday.
        Assert.Equal("", pubHoliday.GetHolidayName(2026, 12, 20))
    End Sub
End Class
