''' <summary>
''' Shared constants: placeholder end-of-applicability month and date strings, plus Short codes 1 to
''' 5 for the Kaigo levels, 11 and 12 for YouSien, and 99 for Jiritu.
''' </summary>
Public Class KaigodoConst
    '適用終了年月日
    Public Const ETekiyoMonth = "9999/99"
    Public Const ETekiyoDate = "9999/99/99"

    Public Const Kaigo1value As Short = 1
    Public Const Kaigo2value As Short = 2
    Public Const Kaigo3value As Short = 3
    Public Const Kaigo4value As Short = 4
    Public Const Kaigo5value As Short = 5

    Public Const YouSien1value As Short = 11
    Public Const YouSien2value As Short = 12

    Public Const Jirituvalue As Short = 99

End Class
