''' <summary>
''' xUnit tests for the CommonUtil helpers: conversion with fallbacks, Shift_JIS byte truncation,
''' date parts, Japanese era formatting and parsing, age counting, and the report viewer's failure
''' path.
''' </summary>
Public Class CommonUtilTests

    <Fact>
    Public Sub ConvertObjectConvertsToTheTargetType()
        ' Both a plain and a nullable target parse numeric text.
        Assert.Equal(12, CommonUtil.ConvertObject(Of Integer)("12"))
        Assert.Equal(5, CommonUtil.ConvertObject(Of Integer?)("5"))
    End Sub

    <Fact>
    Public Sub ConvertObjectGivesEmptyOrTheDefaultForNothingDBNullAndFailures()
        ' Nothing and DBNull give an empty string for String and zero for Integer; a nullable
        ' target stays Nothing, and unparsable text falls back to zero.
        Assert.Equal("", CommonUtil.ConvertObject(Of String)(Nothing))
        Assert.Equal("", CommonUtil.ConvertObject(Of String)(DBNull.Value))
        Assert.Equal(0, CommonUtil.ConvertObject(Of Integer)(DBNull.Value))
        Assert.Null(CommonUtil.ConvertObject(Of Integer?)(Nothing))
        Assert.Equal(0, CommonUtil.ConvertObject(Of Integer)("abc"))
    End Sub

    ''' <summary>
    ''' Full-width characters count two bytes: あいう is six bytes and fits a limit of 6 or 10
    ''' unchanged, while あいうえお cut at 8 keeps あいう plus the two-byte ellipsis; in aあいうえ, a plus あい is
    ''' five bytes, so a half-width space fills the sixth before the ellipsis.
    ''' </summary>
    <Theory>
    <InlineData("あいう", 10, "あいう")>
    <InlineData("あいう", 6, "あいう")>
    <InlineData("あいうえお", 8, "あいう…")>
    <InlineData("aあいうえ", 8, "aあい …")>
    <InlineData(Nothing, 8, "")>
    Public Sub CutCharacterCutsToShiftJisBytes(ByVal text As String, ByVal bytes As Integer, ByVal expected As String)
        Assert.Equal(expected, CommonUtil.CutCharacter(text, bytes))
    End Sub

    ''' <summary>
    ''' Month and day come back padded to two digits; text that is not a date gives empty parts.
    ''' </summary>
    <Theory>
    <InlineData("2023/4/1", "2023", "04", "01")>
    <InlineData("abc", "", "", "")>
    Public Sub CutYearMonthDayTakeAPartOfADate(ByVal text As String, ByVal year As String, ByVal month As String, ByVal day As String)
        Assert.Equal(year, CommonUtil.CutYear(text))
        Assert.Equal(month, CommonUtil.CutMonth(text))
        Assert.Equal(day, CommonUtil.CutDay(text))
    End Sub

    ''' <summary>
    ''' The cases sit either side of the era change: 2019/04/30 is Heisei 31 and 2019/05/01 is Reiwa
    ''' 01, with the year padded to two digits.
    ''' </summary>
    <Theory>
    <InlineData("2019/04/30", "平成31年", "平成31年04月30日", "平成31年04月", "31")>
    <InlineData("2019/05/01", "令和01年", "令和01年05月01日", "令和01年05月", "01")>
    <InlineData("abc", "", "", "", "")>
    Public Sub EraHelpersWriteJapaneseDates(ByVal text As String, ByVal era As String, ByVal full As String, ByVal yearMonth As String, ByVal year As String)
        Assert.Equal(era, CommonUtil.ConvertJapaneseDate(text))
        Assert.Equal(full, CommonUtil.ConvertJapaneseDateFull(text))
        Assert.Equal(yearMonth, CommonUtil.ConvertJapaneseDateYearMonth(text))
        Assert.Equal(year, CommonUtil.ConvertJapaneseDateYearMeisai(text))
        Assert.Equal(year, CommonUtil.ConvertJapaneseYear(text))
    End Sub

    <Theory>
    <InlineData("平成31年4月30日", "2019/04/30")>
    <InlineData("令和1年5月1日", "2019/05/01")>
    Public Sub ReJapaneseDateReadsAnEraDate(ByVal text As String, ByVal expected As String)
        ' Both sides are parsed, so only the date must match, not its text format.
        Assert.Equal(DateTime.Parse(expected), DateTime.Parse(CommonUtil.ReJapaneseDate(text)))
    End Sub

    <Fact>
    Public Sub ReJapaneseDateGivesEmptyForTextThatDoesNotFit()
        Assert.Equal("", CommonUtil.ReJapaneseDate("2019/05/01"))
    End Sub

    ''' <summary>
    ''' A year counts only once the birthday is reached; a 29 February birth has not had its 2023
    ''' birthday on 28 February.
    ''' </summary>
    <Theory>
    <InlineData("2000/05/10", "2023/05/09", 22)>
    <InlineData("2000/05/10", "2023/05/10", 23)>
    <InlineData("2000/02/29", "2023/02/28", 22)>
    Public Sub GetAgeCountsWholeYears(ByVal birth As String, ByVal today As String, ByVal expected As Integer)
        Assert.Equal(expected, CommonUtil.GetAge(DateTime.Parse(birth), DateTime.Parse(today)))
    End Sub

    <Fact>
    Public Sub OpenReportViewerPassesAFailureToStartToTheCaller()
        ' A fresh empty folder, so report.pdf cannot exist there and starting the viewer fails.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(folder)
        Try
            Assert.Throws(Of ComponentModel.Win32Exception)(Sub() CommonUtil.Open_ReporsViewer(folder, "report.pdf"))
        Finally
            IO.Directory.Delete(folder)
        End Try
    End Sub

End Class
