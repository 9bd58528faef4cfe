Imports System.Globalization
Imports System.Threading
Imports MyEnumTools.EnumDate
Imports Xunit

Public Class ExtenDateTests

    ''' <summary>
    ''' The reference day for the weekday tests: 15 December 2026 is a Tuesday.
    ''' </summary>
    Private ReadOnly tuesday As New Date(2026, 12, 15)

    ' The invariant, an English and the Taiwanese culture.
    Public Shared ReadOnly Property Cultures As New TheoryData(Of String) From {"", "en-US", "zh-TW"}

    ' Runs a check under the given culture and puts the thread's own culture back.
    Private Shared Sub InCulture(culture As String, check As Action)
        Dim saved As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' An empty name gives the invariant culture, which is the first entry of Cultures.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(culture)
        Try
            ' Finally restores the culture even when an assertion throws, so a failure cannot
            ' leave another culture on the thread for later tests.
            check()
        Finally
            Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub GetNextDateByWeek_IsOneToSevenDaysAhead()
        ' Saturday is four days after the Tuesday, giving the 19th. Asking for Tuesday itself
        ' skips a whole week to the 22nd, never returning the same date.
        Assert.Equal(New Date(2026, 12, 19), tuesday.GetNextDateByWeek(DayOfWeek.Saturday))
        Assert.Equal(New Date(2026, 12, 22), tuesday.GetNextDateByWeek(DayOfWeek.Tuesday))
    End Sub

    <Fact>
    Public Sub GetLast_IsOneToSevenDaysBack()
        ' Monday is one day back, giving the 14th. Tuesday itself goes a full week back to the
        ' 8th.
        Assert.Equal(New Date(2026, 12, 14), tuesday.GetLast(DayOfWeek.Monday))
        Assert.Equal(New Date(2026, 12, 8), tuesday.GetLast(DayOfWeek.Tuesday))
    End Sub

    <Fact>
    Public Sub IsDateBetween_IncludesBothEnds()
        Dim startDate As New Date(2026, 12, 1)
        ' Both bounds are inclusive: the start date and the end date each count as between.
        Assert.True(startDate.isDateBetween(startDate, tuesday))
        Assert.True(tuesday.isDateBetween(startDate, tuesday))
        Assert.False(tuesday.AddDays(1).isDateBetween(startDate, tuesday))
    End Sub

    <Theory>
    <MemberData(NameOf(Cultures))>
    Public Sub ToMyChineseDate_WritesTheRocDate(culture As String)
        InCulture(culture,
            Sub()
                ' The ROC year is the Gregorian year minus 1911: 2015 becomes 104, and month and
                ' day are padded to two digits.
                Assert.Equal("104年04月07日", "2015/4/7".ToMyChineseDate(DateSplitSymbol.Chinese))
                ' Input already written with an ROC year is recognised as such and only
                ' reformatted.
                Assert.Equal("104-04-07", "104/4/7".ToMyChineseDate(DateSplitSymbol.Dash))
                Assert.Equal("104/04/07", "2015-04-07".ToMyChineseDate())
                ' 2010 becomes 99 and is padded to three digits as 099. Without a symbol, the
                ' slash is the default.
                Assert.Equal("099/12/25", New Date(2010, 12, 25).ToMyChineseDate())
                Assert.Equal("099.12.25", New Date(2010, 12, 25).ToMyChineseDate(DateSplitSymbol.Period))
                ' Text that is not a date gives an empty string instead of an exception.
                Assert.Equal("", "not a date".ToMyChineseDate())
            End Sub)
    End Sub

    <Theory>
    <MemberData(NameOf(Cultures))>
    Public Sub ToMyChineseDateTime_WritesTheRocDateAndTime(culture As String)
        InCulture(culture,
            Sub()
                Assert.Equal("104年04月07日 13時05分09秒", "2015/4/7 13:05:09".ToMyChineseDateTime(DateSplitSymbol.Chinese))
                ' The chosen separator also replaces the colons in the time, so Dash gives
                ' 08-30-00.
                Assert.Equal("104-04-07 08-30-00", "104/4/7 08:30:00".ToMyChineseDateTime(DateSplitSymbol.Dash))
                Assert.Equal("", "".ToMyChineseDateTime(DateSplitSymbol.Dash))
            End Sub)
    End Sub

    <Theory>
    <MemberData(NameOf(Cultures))>
    Public Sub ToMyWesternDate_WritesTheGregorianDate(culture As String)
        InCulture(culture,
            Sub()
                ' Seven digits split as a three-digit year, then month and day: 104 + 1911 = 2015.
                Assert.Equal("2015/04/07", "1040407".ToMyWesternDate())
                Assert.Equal("2015年04月07日", "1040407".ToMyWesternDate(DateSplitSymbol.Chinese))
                ' Six digits give a two-digit year: 99 + 1911 = 2010.
                Assert.Equal("2010-12-25", "991225".ToMyWesternDate(DateSplitSymbol.Dash))
                Assert.Equal("2015年04月07日", "104/4/7".ToMyWesternDate(DateSplitSymbol.Chinese))
                ' Month 13 makes the date invalid, so the result is empty rather than an
                ' exception.
                Assert.Equal("", "991325".ToMyWesternDate())
                Assert.Equal("2015/04/07", New Date(2015, 4, 7).ToMyWesternDate())
                ' None writes the date with no separators at all.
                Assert.Equal("20150407", New Date(2015, 4, 7).ToMyWesternDate(DateSplitSymbol.None))
            End Sub)
    End Sub

    <Theory>
    <MemberData(NameOf(Cultures))>
    Public Sub ToMyWesternDateTime_WritesTheGregorianDateAndTime(culture As String)
        InCulture(culture,
            Sub()
                ' Each case runs under the invariant, en-US and zh-TW cultures, so the output must
                ' not depend on the current culture's date format.
                Assert.Equal("2015/04/07 13:05:09", "104/04/07 13:05:09".ToMyWesternDateTime(DateSplitSymbol.Slash))
                Assert.Equal("2015-04-07 13:05:09", "2015/04/07 13:05:09".ToMyWesternDateTime(DateSplitSymbol.Dash))
                Assert.Equal("2015/04/07 13:05:09", "1040407 13:05:09".ToMyWesternDateTime(DateSplitSymbol.Slash))
                ' A date with no time part gets midnight, written out as 00:00:00.
                Assert.Equal("2010-12-25 00:00:00", "991225".ToMyWesternDateTime(DateSplitSymbol.Dash))
                ' An ROC date written with 年月日 is read too, and a time without seconds gets :00.
                Assert.Equal("2015/04/07 10:00:00", "104年4月7日 10:00".ToMyWesternDateTime(DateSplitSymbol.Slash))
                Assert.Equal("", "".ToMyWesternDateTime(DateSplitSymbol.Slash))
            End Sub)
    End Sub

End Class
