''' <summary>
''' 帳票日付の週（月曜～日曜）と月の初日・末日を yyyymmdd で持つ。
''' </summary>
Public Class cls日付管理
    Public mintStart週日付 As Integer
    Public mintEnd週日付 As Integer
    Public mintStart月日付 As Integer
    Public mintEnd月日付 As Integer

    Public Sub sub週月日付設定(ByVal dtm As Date)
        ' Shifts DayOfWeek (Sunday 0) to a Monday-based offset: for Wednesday 2026/12/16, (3+6)
        ' Mod 7 = 2, so Monday is 12/14 and the week runs 20261214 to 20261220.
        Dim dtm月曜 As Date = dtm.AddDays(-((CInt(dtm.DayOfWeek) + 6) Mod 7))
        Dim dtm月初 As New Date(dtm.Year, dtm.Month, 1)
        mintStart週日付 = fncYMD(dtm月曜)
        mintEnd週日付 = fncYMD(dtm月曜.AddDays(6))
        mintStart月日付 = fncYMD(dtm月初)
        ' The day before the next month's first, so leap years fall out: February 2028 ends
        ' 20280229.
        mintEnd月日付 = fncYMD(dtm月初.AddMonths(1).AddDays(-1))
    End Sub

    Private Shared Function fncYMD(ByVal dtm As Date) As Integer
        ' 2026/12/14 gives 20261214, so these integers sort in date order.
        Return dtm.Year * 10000 + dtm.Month * 100 + dtm.Day
    End Function
End Class
