''' <summary>
''' Shared helper functions that keep no state between calls: a generic value converter, a truncator
''' that measures Shift_JIS bytes, date splitters and Japanese-era formatters, an age calculator,
''' and a launcher for an external viewer program. Most of the date functions parse their string
''' input with DateTime.TryParse under the current culture. Every function except GetAge and
''' Open_ReporsViewer catches all exceptions and returns an empty string or the type's default value
''' instead of throwing, so a caller cannot tell bad input from an empty result. Open_ReporsViewer
''' lets exceptions reach the caller.
''' </summary>
Public Class CommonUtil

    ''' <summary>
    ''' オブジェクトを任意の型に変換して返します。
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="inObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertObject(Of T)(ByVal inObject As Object) As T
        ' Any exception in the conversion is swallowed by the Catch and yields the default of T;
        ' ConvertObject(Of Integer)("abc") fails in Convert.ChangeType and returns 0.
        Try
            Dim t1 As Type = GetType(T)

            ' Nothing and DBNull are treated alike, so a database null becomes an empty string
            ' when T is String and the default of T otherwise: 0 for Integer, Nothing for a
            ' reference or Nullable type.
            If inObject Is Nothing OrElse TypeOf inObject Is DBNull Then
                If t1.Equals(GetType(String)) Then
                    Return DirectCast(CObj(String.Empty), T)
                Else
                    Return Nothing
                End If
            Else
                ' Convert.ChangeType cannot target Nullable(Of X) directly, so the value is
                ' converted to X and the boxed result is unboxed into T by DirectCast; "5" with T
                ' = Integer? yields 5.
                If t1.IsGenericType AndAlso t1.GetGenericTypeDefinition().Equals(GetType(Nullable(Of ))) Then
                    Return DirectCast(Convert.ChangeType(inObject, Nullable.GetUnderlyingType(t1)), T)
                Else
                    Return DirectCast(Convert.ChangeType(inObject, t1), T)
                End If
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' 指定バイト数で文字列を切る
    ''' </summary>
    ''' <param name="stTarget">処理対象文字列</param>
    ''' <param name="iByteSize">バイトサイズ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CutCharacter(ByVal stTarget As String, ByVal iByteSize As Integer) As String
        Try
            If stTarget Is Nothing Then
                Return ""
            End If

            ' The limit is a byte budget, not a character count: in Shift_JIS half-width
            ' characters take one byte and full-width ones two.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

            Dim _byteTarget As Byte() = enc.GetBytes(stTarget)

            Dim _iByteSize As Integer = 0
            Dim firstFlg As Boolean = False

            '文字列がバイト数を越えているかどうか
            If enc.GetByteCount(stTarget) < iByteSize Then
                ' When the text fits, all bytes are decoded and no ellipsis is added; the equal
                ' case below does the same.
                _iByteSize = enc.GetByteCount(stTarget)
            ElseIf enc.GetByteCount(stTarget) > iByteSize Then
                ' Two bytes are held back for the ellipsis added below, which is two bytes in
                ' Shift_JIS, so a 12-byte string cut to 10 keeps 8 bytes plus the ellipsis. A
                ' limit below 2 gives a negative count, GetString throws, and the Catch leads to
                ' an empty string.
                _iByteSize = iByteSize - 2
                firstFlg = True
            ElseIf enc.GetByteCount(stTarget) = iByteSize Then
                _iByteSize = iByteSize
            End If

            Dim stTarget2 As String = enc.GetString(_byteTarget, 0, _iByteSize)

            ' When the cut falls inside a two-byte character, the decoded tail can come out as a
            ' null character or "・", so the cut is redone one byte shorter and a space fills the
            ' freed byte, keeping the byte total unchanged; a genuine trailing "・" is replaced the
            ' same way.
            If stTarget2.EndsWith(ControlChars.NullChar) Or stTarget2.EndsWith("・") Then
                '全角の場合文字化けが起きるため全角スペースにする
                stTarget2 = enc.GetString(_byteTarget, 0, _iByteSize - 1) & " "
            End If

            ' firstFlg is set only in the over-limit branch, so the ellipsis marks real truncation
            ' and never appears on text that fit.
            If firstFlg Then
                '省略記号追加
                stTarget2 = stTarget2 & "…"
            End If

            '文字数を指定したものを返す
            Return stTarget2
        Catch ex As Exception
        End Try
        ' Reached only after an exception, such as the negative byte count described above.
        Return String.Empty

    End Function

    ''' <summary>
    ''' 年切出し
    ''' </summary>
    ''' <param name="InDate">対象日付</param>
    ''' <returns>切出し年</returns>
    ''' <remarks></remarks>
    Public Shared Function CutYear(ByVal InDate As String) As String

        '年切出し
        Try
            ' The parts come out zero-padded, so month 3 is returned by CutMonth as "03"; an
            ' unparsable or Nothing input returns an empty string.
            Dim dtmConv As DateTime
            '日付型に変換できる場合
            If DateTime.TryParse(InDate, dtmConv) Then
                Return dtmConv.ToString("yyyy")
            End If
        Catch ex As Exception
        End Try
        Return String.Empty

    End Function

    ''' <summary>
    ''' 月切出し
    ''' </summary>
    ''' <param name="InDate">対象日付</param>
    ''' <returns>切出し月</returns>
    ''' <remarks></remarks>
    Public Shared Function CutMonth(ByVal InDate As String) As String

        '月切出し
        Try
            ' Same pattern as CutYear, with two-digit months.
            Dim dtmConv As DateTime
            '日付型に変換できる場合
            If DateTime.TryParse(InDate, dtmConv) Then
                Return dtmConv.ToString("MM")
            End If
        Catch ex As Exception
        End Try
        Return String.Empty

    End Function

    ''' <summary>
    ''' 日切出し
    ''' </summary>
    ''' <param name="InDate">対象日付</param>
    ''' <returns>切出し日</returns>
    ''' <remarks></remarks>
    Public Shared Function CutDay(ByVal InDate As String) As String

        '日切出し
        Try
            ' Same pattern as CutYear; day 1 becomes "01".
            Dim dtmConv As DateTime
            '日付型に変換できる場合
            If DateTime.TryParse(InDate, dtmConv) Then
                Return dtmConv.ToString("dd")
            End If
        Catch ex As Exception
        End Try
        Return String.Empty

    End Function

    ''' <summary>
    ''' 和暦を西暦の日付文字列に変換する
    ''' </summary>
    ''' <param name="inDate">対象日付(yyyy年M月d日)を前提とする</param>
    ''' <remarks></remarks>
    Public Shared Function ReJapaneseDate(ByVal InDate As String) As String

        Try
            Dim jpCulture As System.Globalization.CultureInfo
            ' ja-JP formats with the Gregorian calendar by default; swapping in JapaneseCalendar
            ' makes the "gg" era and "y" era-year specifiers in the pattern parse against Japanese
            ' eras.
            jpCulture = New System.Globalization.CultureInfo("ja-JP", True)
            jpCulture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
            Dim dat As DateTime
            dat = DateTime.ParseExact(InDate, "ggy年M月d日", jpCulture)
            ' The DateTime becomes the String return value through Visual Basic's implicit
            ' conversion, so the output format follows that conversion, not the input pattern;
            ' input not matching the pattern exactly throws and ends in the empty string below.
            Return dat
        Catch ex As Exception
        End Try
        Return String.Empty


    End Function

    ''' <summary>
    ''' 和暦で年を返す
    ''' </summary>
    ''' <param name="inDate">年月日の日付</param>
    ''' <returns>和暦yy年</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertJapaneseDate(ByVal inDate As String) As String

        Try
            Dim dtmConv As DateTime
            '日付型に変換できる場合
            If DateTime.TryParse(inDate, dtmConv) Then
                '日本語暦の設定を行う
                Dim DtmCultural As New System.Globalization.CultureInfo("ja-JP")
                ' Only the output uses the Japanese calendar; "ggyy年" writes the era name and a
                ' two-digit era year, era year 2 becoming "02".
                DtmCultural.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
                '指定の書式で出力
                Return dtmConv.ToString("ggyy年", DtmCultural)
            End If
        Catch ex As Exception
        End Try
        Return String.Empty

    End Function


    ''' <summary>
    ''' 和暦の年月日で返す
    ''' </summary>
    ''' <param name="inDate">年月日の日付</param>
    ''' <returns>和暦yy年mm月dd日</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertJapaneseDateFull(ByVal inDate As String) As String

        Try
            Dim dtmConv As DateTime
            '日付型に変換できる場合
            If DateTime.TryParse(inDate, dtmConv) Then
                '日本語暦の設定を行う
                Dim DtmCultural As New System.Globalization.CultureInfo("ja-JP")
                ' Same parsing as ConvertJapaneseDate, with two-digit month and day after the era
                ' year.
                DtmCultural.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
                '指定の書式で出力
                Return dtmConv.ToString("ggyy年MM月dd日", DtmCultural)
            End If
        Catch ex As Exception
        End Try
        Return String.Empty

    End Function

    ''' <summary>
    ''' 和暦の年月で返す
    ''' </summary>
    ''' <param name="inDate">年月日の日付</param>
    ''' <returns>和暦yy年mm月</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertJapaneseDateYearMonth(ByVal inDate As String) As String

        Try
            Dim dtmConv As DateTime
            '日付型に変換できる場合
            If DateTime.TryParse(inDate, dtmConv) Then
                '日本語暦の設定を行う
                Dim DtmCultural As New System.Globalization.CultureInfo("ja-JP")
                ' Like ConvertJapaneseDateFull but stopping at the month.
                DtmCultural.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
                '指定の書式で出力
                Return dtmConv.ToString("ggyy年MM月", DtmCultural)
            End If
        Catch ex As Exception
        End Try
        Return String.Empty

    End Function

    '日付を和暦年yyで返す。
    Public Shared Function ConvertJapaneseDateYearMeisai(ByVal inDate As String) As String


        Try
            Dim dtmConv As DateTime
            '日付型に変換できる場合
            If DateTime.TryParse(inDate, dtmConv) Then
                '日本語暦の設定を行う
                Dim DtmCultural As New System.Globalization.CultureInfo("ja-JP")
                ' "yy" without "gg" gives only the two-digit era year, so equal results can belong
                ' to different eras; ConvertJapaneseYear produces identical output.
                DtmCultural.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
                '指定の書式で出力
                Return dtmConv.ToString("yy", DtmCultural)
            End If
        Catch ex As Exception
        End Try
        Return String.Empty

    End Function


    '''<summary> 
    ''' 誕生日から現在の年齢を計算して返す 
    '''</summary> 
    '''<param name="birthDate">誕生日</param> 
    '''<param name="today">現在の日付</param> 
    '''<returns>年齢</returns> 
    Public Shared Function GetAge(ByVal birthDate As DateTime, ByVal today As DateTime) As Integer
        ' The plain year difference overcounts by one until this year's birthday: 20 years apart
        ' with the birthday tomorrow, AddYears(-20) lands one day before the birth date and 19 is
        ' returned.
        Dim age As Integer = today.Year - birthDate.Year

        '誕生日が来ていない場合は1才引く 
        If today.AddYears(-age) < birthDate Then
            ' For a leap-day birth date, AddYears clamps to the 28th in non-leap years, so the new
            ' age counts from the following day.
            age -= 1
        End If

        Return age
    End Function

    ''' <summary>
    ''' 和暦を返す
    ''' </summary>
    ''' <param name="inDate">日付</param>
    ''' <returns>和暦yy</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertJapaneseYear(ByVal inDate As String) As String
        Try
            Dim dtmConv As DateTime
            '日付型に変換できる場合
            If DateTime.TryParse(inDate, dtmConv) Then
                '日本語暦の設定を行う
                Dim DtmCultural As New System.Globalization.CultureInfo("ja-JP")
                ' Identical to ConvertJapaneseDateYearMeisai: the two-digit era year with no era
                ' name.
                DtmCultural.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
                '指定の書式で出力
                Return dtmConv.ToString("yy", DtmCultural)
            End If
        Catch ex As Exception
        End Try
        Return String.Empty

    End Function

    ''' <summary>
    ''' フォルダーにあるHos.CnViewer.exeを呼び出します
    ''' </summary>
    ''' <param name="strFolderName">フォルダーの名前。</param>
    ''' <param name="strOutPutFileName">プレビューする書類のファイル名</param>
    ''' <remarks></remarks>
    Public Shared Sub Open_ReporsViewer(ByVal strFolderName As String, ByVal strOutPutFileName As String)

        Dim prcCampfsViewer As New Process
        Try
            ' Double quotes keep a path or file name containing spaces together as one argument.
            prcCampfsViewer.StartInfo.FileName = """" & strFolderName & "\Hos.CnViewer.exe" & """"
            prcCampfsViewer.StartInfo.Arguments = "/mc """ & strOutPutFileName & """"
            ' A start failure such as a missing executable is not caught and reaches the caller,
            ' while Finally still disposes the Process; the call returns only after the viewer
            ' exits.
            prcCampfsViewer.Start()
            ' 起動したプロセスが終了するまで待機する
            prcCampfsViewer.WaitForExit()
        Finally
            prcCampfsViewer.Dispose()
        End Try

    End Sub

End Class
