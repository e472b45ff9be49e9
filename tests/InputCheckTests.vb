''' <summary>
''' xUnit tests for the InputCheck validators, which give an empty string for valid input or a
''' Message constant for the rule broken, plus boolean text filters, date validity, combo selection
''' and a sum check.
''' </summary>
Public Class InputCheckTests

    ''' <summary>
    ''' Maps a name to each string validator so one theory can drive them all from InlineData.
    ''' </summary>
    Private Shared ReadOnly FieldChecks As New Dictionary(Of String, Func(Of String, String)) From {
        {"UserID", AddressOf InputCheck.UserIDCheck},
        {"Password", AddressOf InputCheck.PasswordCheck},
        {"Year", AddressOf InputCheck.YearCheck},
        {"Month", AddressOf InputCheck.MonthCheck},
        {"Day", AddressOf InputCheck.DayCheck},
        {"Number", AddressOf InputCheck.NumberCheck}}

    ''' <summary>
    ''' Empty input gives each field's first error except Number, which is optional; a three-digit
    ''' user ID gives the length error and a four-character one holding a letter the character
    ''' error; a two-character password is too short and a three-digit year fails.
    ''' </summary>
    <Theory>
    <InlineData("UserID", "", Message.USER_ID_ERR01)>
    <InlineData("UserID", "123", Message.USER_ID_ERR02)>
    <InlineData("UserID", "12a4", Message.USER_ID_ERR03)>
    <InlineData("UserID", "1234", "")>
    <InlineData("Password", "", Message.PASSWORD_ERR01)>
    <InlineData("Password", "ab", Message.PASSWORD_ERR02)>
    <InlineData("Password", "abc", "")>
    <InlineData("Year", "", Message.YEAR_ERR01)>
    <InlineData("Year", "20a3", Message.YEAR_ERR02)>
    <InlineData("Year", "999", Message.YEAR_ERR03)>
    <InlineData("Year", "2023", "")>
    <InlineData("Month", "", Message.MONTH_ERR01)>
    <InlineData("Month", "a", Message.MONTH_ERR02)>
    <InlineData("Month", "4", "")>
    <InlineData("Day", "", Message.DAY_ERR01)>
    <InlineData("Day", "a", Message.DAY_ERR02)>
    <InlineData("Day", "1", "")>
    <InlineData("Number", "", "")>
    <InlineData("Number", "1a", Message.KSOUKATU_ERR01)>
    <InlineData("Number", "12", "")>
    Public Sub FieldChecksGiveTheirMessages(ByVal check As String, ByVal value As String, ByVal expected As String)
        Assert.Equal(expected, FieldChecks(check)(value))
    End Sub

    <Fact>
    Public Sub DateChecksRejectDaysThatDoNotExist()
        ' 2023 is not a leap year, so 29 February is rejected there but accepted in 2024.
        Assert.Equal(Message.YEARMONTHDAY_ERR01, InputCheck.YearMonthDayCheck("2023", "2", "29"))
        Assert.Equal("", InputCheck.YearMonthDayCheck("2024", "2", "29"))
        Assert.Equal(Message.YEARMONTH_ERR01, InputCheck.YearMonthCheck("2023", "13"))
        Assert.Equal("", InputCheck.YearMonthCheck("2023", "12"))
    End Sub

    <Fact>
    Public Sub SelectComboAsksForAChoice()
        ' A new combo has no selection (index -1), which asks for a choice; picking the second
        ' item passes.
        Using combo As New ComboBox()
            combo.Items.AddRange({"", "要介護1"})
            Assert.Equal(Message.SELECT_ERR01, InputCheck.SelectCombo(combo))
            combo.SelectedIndex = 1
            Assert.Equal("", InputCheck.SelectCombo(combo))
        End Using
    End Sub

    <Fact>
    Public Sub TotalCheckComparesTheSum()
        ' The third value must equal the first two added: 3 + 2 = 5 passes, 6 fails.
        Assert.Equal("", InputCheck.TotalCheck("3", "2", "5"))
        Assert.Equal(Message.KSOUKATU_ERR02, InputCheck.TotalCheck("3", "2", "6"))
    End Sub

    ''' <summary>
    ''' These filters return True when the text is acceptable.
    ''' </summary>
    Private Shared ReadOnly TextChecks As New Dictionary(Of String, Func(Of String, Boolean)) From {
        {"Space", AddressOf InputCheck.CheckSpace},
        {"Interdiction", AddressOf InputCheck.CheckInterdiction},
        {"KanaZenkaku", AddressOf InputCheck.CheckKanaZenkaku}}

    ''' <summary>
    ''' Empty text and both half-width and full-width spaces fail; &lt; and a single quote are
    ''' forbidden; hiragana fails the katakana check, while full-width katakana with the long-vowel
    ''' mark passes.
    ''' </summary>
    <Theory>
    <InlineData("Space", "", False)>
    <InlineData("Space", "a b", False)>
    <InlineData("Space", "a　b", False)>
    <InlineData("Space", "ab", True)>
    <InlineData("Interdiction", "a<b", False)>
    <InlineData("Interdiction", "a'b", False)>
    <InlineData("Interdiction", "ab", True)>
    <InlineData("KanaZenkaku", "かな", False)>
    <InlineData("KanaZenkaku", "カタカナー", True)>
    Public Sub TextChecksAcceptOnlyAllowedText(ByVal check As String, ByVal value As String, ByVal expected As Boolean)
        Assert.Equal(expected, TextChecks(check)(value))
    End Sub

End Class
