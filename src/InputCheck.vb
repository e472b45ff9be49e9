Option Strict Off

Imports Microsoft.VisualBasic

Public Class InputCheck

    ''' <summary>
    ''' ユーザーIDをチェックするファンクション
    ''' </summary>
    Public Shared Function UserIDCheck(ByVal value As String) As String

        ' Each check returns a message from Message for the first rule that fails and String.Empty
        ' when every rule passes, so callers treat an empty result as valid input; an exception
        ' inside the Try also ends at the String.Empty return, because the Catch is empty.
        Try
            ' 文字コードを取得する
            Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

            ' 入力されていない？
            If String.IsNullOrEmpty(value) Then
                Return Message.USER_ID_ERR01
            End If

            ' ４桁以下である？
            If encoding.GetByteCount(value) < 4 Then
                ' Length is measured in Shift_JIS bytes, not characters. For example, "123" is 3
                ' bytes and returns ERR02, while two full-width digits count 4 bytes, pass this
                ' step and then fail the digit pattern below.
                Return Message.USER_ID_ERR02
            End If

            ' 数値ではない？
            If System.Text.RegularExpressions.Regex.IsMatch(value, "^[0-9]+$") = False Then
                ' The pattern takes one or more ASCII digits only, so signs, spaces, decimal
                ' points and full-width digits return ERR03.
                Return Message.USER_ID_ERR03
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Passwordをチェックするファンクション
    ''' </summary>
    Public Shared Function PasswordCheck(ByVal value As String) As String

        ' Only presence and a minimum of 3 Shift_JIS bytes are enforced, with no rule on which
        ' characters are used. For example, "ab" returns ERR02, while "abc", or one full-width
        ' character plus one ASCII letter, passes.
        Try
            ' 文字コードを取得する
            Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

            ' 入力されていない？
            If String.IsNullOrEmpty(value) Then
                Return Message.PASSWORD_ERR01
            End If

            ' ３桁以下である？
            If encoding.GetByteCount(value) < 3 Then
                Return Message.PASSWORD_ERR02
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' 処理年をチェックするファンクション
    ''' </summary>
    Public Shared Function YearCheck(ByVal value As String) As String

        Try
            ' 文字コードを取得する
            Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

            ' 入力されていない？
            If String.IsNullOrEmpty(value) Then
                Return Message.YEAR_ERR01
            End If

            ' 数値ではない？
            If System.Text.RegularExpressions.Regex.IsMatch(value, "^[0-9]+$") = False Then
                ' Unlike UserIDCheck, digits are tested before length, so "20a" reports ERR02
                ' rather than ERR03.
                Return Message.YEAR_ERR02
            End If

            ' ４桁以下である？
            If encoding.GetByteCount(value) < 4 Then
                ' After the digit check every character is one byte, so this is simply a minimum
                ' of 4 digits with no maximum: "999" fails and "20245" passes.
                Return Message.YEAR_ERR03
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' 処理月をチェックするファンクション
    ''' </summary>
    Public Shared Function MonthCheck(ByVal value As String) As String

        Try
            ' 入力されていない？
            If String.IsNullOrEmpty(value) Then
                ' Only presence and digits are checked here, with no range, so "0" and "13" pass;
                ' YearMonthCheck and YearMonthDayCheck reject months that do not form a date.
                Return Message.MONTH_ERR01
            End If

            ' 数値ではない？
            If System.Text.RegularExpressions.Regex.IsMatch(value, "^[0-9]+$") = False Then
                Return Message.MONTH_ERR02
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' 処理日をチェックするファンクション
    ''' </summary>
    Public Shared Function DayCheck(ByVal value As String) As String

        Try
            ' 入力されていない？
            If String.IsNullOrEmpty(value) Then
                ' As with MonthCheck there is no range test, so "32" passes here and is rejected
                ' only when the parts are combined in YearMonthDayCheck.
                Return Message.DAY_ERR01
            End If

            ' 数値ではない？
            If System.Text.RegularExpressions.Regex.IsMatch(value, "^[0-9]+$") = False Then
                Return Message.DAY_ERR02
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' 処理年月日をチェックするファンクション
    ''' </summary>
    Public Shared Function YearMonthDayCheck(ByVal CYear As String, ByVal CMonth As String, ByVal CDay As String) As String

        Try
            ' 日付となっていない？
            If Not IsDate(CYear & "/" & CMonth & "/" & CDay) Then
                Return Message.YEARMONTHDAY_ERR01
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' 処理年月をチェックするファンクション
    ''' </summary>
    Public Shared Function YearMonthCheck(ByVal CYear As String, ByVal CMonth As String) As String

        Try
            ' 日付となっていない？
            If Not IsDate(CYear & "/" & CMonth & "/01") Then
                Return Message.YEARMONTH_ERR01
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' コンボボックスが選択されているかチェックするファンクション
    ''' </summary>
    Public Shared Function SelectCombo(ByVal CCombo As ComboBox) As String

        Try
            ' コンボボックスが選択されていない？
            If CCombo.SelectedIndex < 1 Then
                Return Message.SELECT_ERR01
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' 枚数が数値かチェックするファンクション
    ''' </summary>
    Public Shared Function NumberCheck(ByVal value As String) As String

        Try
            ' 数値ではない？
            If value <> String.Empty Then
                If System.Text.RegularExpressions.Regex.IsMatch(value, "^[0-9]+$") = False Then
                    Return Message.KSOUKATU_ERR01
                End If
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' 枚数の合計が一致しているかチェックするファンクション
    ''' </summary>
    Public Shared Function TotalCheck(ByVal NewN As String, ByVal OldN As String, ByVal TotalN As String) As String

        Try
            Dim int_new_n As Integer = 0
            Dim int_old_n As Integer = 0
            Dim int_total_n As Integer = 0

            ' TryParse leaves 0 on failure, so blank, non-numeric or out-of-range text counts as
            ' 0. For example, "", "5", "5" gives 0 + 5 = 5, which matches.
            Integer.TryParse(NewN, int_new_n)
            Integer.TryParse(OldN, int_old_n)
            Integer.TryParse(TotalN, int_total_n)

            ' 合計と一致していない？
            If int_new_n + int_old_n <> int_total_n Then
                Return Message.KSOUKATU_ERR02
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Returns True only for a non-empty string with no half-width space and no full-width space
    ''' (U+3000); the result is a Boolean, not a message. Empty or Nothing returns False.
    ''' </summary>
    Public Shared Function CheckSpace(ByVal strTarget As String) As Boolean

        If strTarget = String.Empty Then
            Return False
        End If

        Try
            If strTarget.IndexOf(" ") <> -1 OrElse strTarget.IndexOf("　") <> -1 Then
                Return False
            End If
        Catch ex As Exception
        End Try

        Return True

    End Function

    Public Shared Function CheckInterdiction(ByVal strTarget As String) As Boolean

        If strTarget = String.Empty Then
            Return False
        End If

        Try
            ' Any one of these 13 characters rejects the value: "a-b" returns True and "a&b"
            ' returns False. An empty string returns False before this test.
            If strTarget.IndexOf(">") <> -1 OrElse _
               strTarget.IndexOf("<") <> -1 OrElse _
               strTarget.IndexOf(",") <> -1 OrElse _
               strTarget.IndexOf("%") <> -1 OrElse _
               strTarget.IndexOf("?") <> -1 OrElse _
               strTarget.IndexOf("~") <> -1 OrElse _
               strTarget.IndexOf("\") <> -1 OrElse _
               strTarget.IndexOf("'") <> -1 OrElse _
               strTarget.IndexOf("""") <> -1 OrElse _
               strTarget.IndexOf("&") <> -1 OrElse _
               strTarget.IndexOf("[") <> -1 OrElse _
               strTarget.IndexOf("]") <> -1 OrElse _
               strTarget.IndexOf("*") <> -1 Then
                Return False
            End If
        Catch ex As Exception
        End Try

        Return True

    End Function

    Public Shared Function CheckKanaZenkaku(ByVal strTarget As String) As Boolean

        If strTarget = String.Empty Then
            Return False
        End If

        Dim c() As Char = strTarget.ToCharArray()
        ' Full-width katakana, including voiced, semi-voiced and small forms, the long-vowel mark,
        ' a full-width hyphen-minus and the middle dot; no other character is allowed.
        Dim s As String = "アイウエオカキクケコサシスセソタチツテトナニヌネノハヒフヘホマミムメモヤユヨラリルレロワヲンァィゥェォッャュョヴガギグゲゴザジズゼゾダヂヅデドバビブベボパピプペポー－・"

        Try
            For i As Integer = 0 To c.Length - 1
                ' The first character not found in s returns False. For example, "アイ" returns
                ' True, while hiragana, half-width katakana or "アイ1" return False.
                If s.IndexOf(c(i)) = -1 Then
                    Return False
                End If
            Next
        Catch ex As Exception
        End Try

        Return True

    End Function

End Class
