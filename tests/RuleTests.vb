''' <summary>帳票が頼る規則：週と月、内訳の集計と並び、印刷 SEQ。</summary>
Public Class RuleTests
    <Fact>
    Sub WeekIsMondayToSunday_MonthIsFirstToLastDay()
        ' Dates come back as yyyyMMdd integers. 2026/01/01 is a Thursday, so its week starts on
        ' Monday 2025/12/29 while the month stays January. 2028 is a leap year, so February ends
        ' on the 29th.
        Dim obj As New cls日付管理
        obj.sub週月日付設定(#12/20/2026#)
        Assert.Equal({20261214, 20261220, 20261201, 20261231}, {obj.mintStart週日付, obj.mintEnd週日付, obj.mintStart月日付, obj.mintEnd月日付})
        obj.sub週月日付設定(#1/1/2026#)
        Assert.Equal({20251229, 20260104, 20260101, 20260131}, {obj.mintStart週日付, obj.mintEnd週日付, obj.mintStart月日付, obj.mintEnd月日付})
        obj.sub週月日付設定(#2/14/2028#)
        Assert.Equal({20280214, 20280220, 20280201, 20280229}, {obj.mintStart週日付, obj.mintEnd週日付, obj.mintStart月日付, obj.mintEnd月日付})
    End Sub

    <Fact>
    Sub MainData_SumsToTheModeAndSorts()
        gsub初期設定(SamplePath)
        gFrmプリント範囲.txt日付From.Text = "2026/12/16"
        ' Mode 2 gives 10 rows with store 99999 sorted last. COLOR is 0 and SUB1 and COLORNM are
        ' empty, so colour is folded away. Mode 4 orders by SUB1 then COLOR.
        gsubMainData作成(2)
        Assert.Equal(10, gdtbMain.Rows.Count)
        Dim drw As DataRow = gdtbMain.Rows(0)
        Assert.Equal({"1", "10", "A001", "0", "1", "", "", "S", "600", "500"},
                     {drw("TENPO"), drw("MAKER"), drw("HINBAN"), drw("COLOR"), drw("SIZE"), drw("SUB1"), drw("COLORNM"), drw("SIZENM"), drw("D_URKEI"), drw("ZD_URKEI")}.Select(Function(o) CStr(o)))
        Assert.Equal(99999, gdtbMain.Rows(9)("TENPO"))
        gsubMainData作成(4)
        Assert.Equal({"1/1", "1/2", "2/1", "2/2"}, gdtbMain.Rows.Cast(Of DataRow).Take(4).Select(Function(d) d("SUB1") & "/" & d("COLOR")))
    End Sub

    <Fact>
    Sub PrintSEQ_StartsAgainAfter999()
        ' The counter steps 998 → 999 and then wraps to 1, not 0.
        Dim obj As New clsCommDB With {.mintPrintSEQ_999 = 998}
        obj.subPrintSEQ_Count()
        Assert.Equal(999, obj.mintPrintSEQ_999)
        obj.subPrintSEQ_Count()
        Assert.Equal(1, obj.mintPrintSEQ_999)
    End Sub
End Class
