''' <summary>
''' Holds the user-facing Japanese message texts as constants, grouped by login, search, date input,
''' selection, count checks, confirmation and results. None carry formatting placeholders, and many
''' begin with a particle such as が, を or に, so they read only as the tail of a sentence and need an
''' item name put in front.
''' </summary>
Public Class Message

    'ログイン時
    Public Const USER_ID_ERR01 As String = "ユーザーIDを入力して下さい。"
    ''' <summary>
    ''' ERR02 and ERR03 both concern the four-digit user ID: one for the length, the other for
    ''' digits only.
    ''' </summary>
    Public Const USER_ID_ERR02 As String = "ユーザーIDは4桁で入力して下さい。"
    Public Const USER_ID_ERR03 As String = "ユーザーIDは４桁の数値を入力してください。"

    Public Const PASSWORD_ERR01 As String = "パスワードを入力して下さい。"
    Public Const PASSWORD_ERR02 As String = "パスワードは３文字以上です。"

    Public Const LOGIN_ERR01 As String = "社員情報が存在しません。"
    Public Const LOGIN_ERR02 As String = "在職社員IDではありません。"
    Public Const LOGIN_ERR03 As String = "パスワードに誤りがあります。"

    '検索関連
    Public Const SEACH_ERR01 As String = "検索結果がありません。"
    Public Const SEACH_ERR02 As String = "が登録されていません。"

    '年
    Public Const YEAR_ERR01 As String = "処理年を入力してください。"
    Public Const YEAR_ERR02 As String = "処理年は数値を入力してください。"
    Public Const YEAR_ERR03 As String = "処理年は西暦で入力してください。"
    '月
    Public Const MONTH_ERR01 As String = "処理月を入力してください。"
    Public Const MONTH_ERR02 As String = "処理月は数値を入力してください。"

    '日
    Public Const DAY_ERR01 As String = "処理日を入力してください。"
    Public Const DAY_ERR02 As String = "処理日は数値を入力してください。"

    '年月
    Public Const YEARMONTH_ERR01 As String = "処理年月の入力に誤りがあります。"

    '年月日
    Public Const YEARMONTHDAY_ERR01 As String = "処理年月日の入力に誤りがあります。"

    '選択
    Public Const SELECT_ERR01 As String = "を選択してください。"

    '枚数
    Public Const KSOUKATU_ERR01 As String = "枚数は数値を入力してください。"
    Public Const KSOUKATU_ERR02 As String = "合計枚数と一致していません。"

    '作成確認
    Public Const COM_NEXT01 As String = "のデータを作成しますか？"
    ''' <summary>
    ''' A complete sentence, unlike the fragments around it, so it is shown without a prefix.
    ''' </summary>
    Public Const COM_NEXT02 As String = "プログラムを終了します。"

    '処理成功
    Public Const COM_SUCCESS01 As String = "が完了しました。"

    '処理失敗
    Public Const COM_ERR01 As String = "に失敗しました。"
    Public Const COM_ERR02 As String = "は出来ません。"
    Public Const COM_ERR03 As String = "が含まれています。"
    Public Const COM_ERR04 As String = "がありません。"
    Public Const COM_ERR05 As String = "を入力してください。"
    ''' <summary>
    ''' Same text as SELECT_ERR01.
    ''' </summary>
    Public Const COM_ERR06 As String = "を選択してください。"
    Public Const COM_ERR07 As String = "に誤りがあります。"
    Public Const COM_ERR08 As String = "以内で入力してください。"
    '変更確認
    Public Const COM_MODIFY01 As String = "処理中のデータが破棄されます。よろしいですか？"

End Class
