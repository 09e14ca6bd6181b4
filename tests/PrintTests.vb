''' <summary>印刷範囲の画面から印刷し、出たページを読む。</summary>
Public Class PrintTests
    <Fact>
    Sub ColourThenSize_PrintsDetailsAndTotals()
        ' In this mode a colour row (starting at the left edge, e.g. "|1 赤") carries indented size
        ' rows (" 1 S"). Each row holds quantity, amount, composition ratio and year-on-year ratio
        ' for the day, week and month. S's 400 of 本店's 1,600 gives 25.00%.
        Dim str As String = Flat(Print("カラー→サイズ"))
        Assert.Contains("| 1 S 2 400 25.00% 80.00% 10 2,000 25.00% 80.00% 40 8,000 25.00% 80.00%|", str)
        Assert.Contains("| 2 M 1 600 37.50% 120.00% 3 1,800 22.50% 120.00% 12 7,200 22.50% 120.00%|", str)
        Assert.DoesNotContain("白", str)
        ' 赤's 1,000 of the store's 1,600 gives 62.50%.
        Assert.Contains("|1 赤 3 1,000 62.50% 100.00% 13 3,800 47.50% 95.00% 52 15,200 47.50% 95.00%|", str)
        Assert.Contains("|[品番合計] 1 4 1,200 75.00% 92.31% 19 5,800 72.50% 96.67% 76 23,200 72.50% 96.67%|", str)
        Assert.Contains("|[品番合計] 1 2 400 25.00% 100.00% 5 2,200 27.50% 110.00% 20 8,800 27.50% 110.00%|", str)
        Assert.Contains("|[品番合計] 2 3 800 400.00% 7 1,900", str)
        ' Under store 99999, composition divides by that store's 2,400: 2,000/2,400 = 83.33% and
        ' 400/2,400 = 16.67%.
        Assert.Contains("|[品番合計] 7 2,000 83.33%", str)
        Assert.Contains("|[品番合計] 2 400 16.67%", str)
        Assert.Contains("|[メーカー合計] 20 XYZ工業| 2 400 25.00% 100.00% 5 2,200 27.50% 110.00% 20 8,800 27.50% 110.00%|", str)
        ' A store total's composition is taken against the 99999 row: 1,600/2,400 = 66.67%.
        Assert.Contains("|[店舗合計] 1 本店| 6 1,600 66.67% 94.12% 24 8,000 80.81% 100.00% 96 32,000 82.90% 100.00%|", str)
        Assert.Contains("|[店舗合計] 99999 店舗合計| 9 2,400 100.00% 126.32% 31 9,900 100.00% 101.02% 118 38,600 100.00% 102.93%|", str)
        ' The group heading chains store, maker and item code with backslashes.
        Assert.Contains("|(店舗:99999)全店舗合計\(メーカー:10)ABC商事\(品番:A001) 2|", str)
    End Sub

    <Fact>
    Sub OtherBreakdowns_FollowTheMode()
        ' In a single-breakdown mode the rows are indented and no outer level row is printed.
        Dim str As String = Flat(Print("カラー"))
        Assert.Contains("| カラー 数量 金額 構成比 前年比 数量", str)
        Assert.Contains("| 1 赤 3 1,000 62.50% 100.00% 13 3,800", str)
        Assert.DoesNotContain("|1 赤", str)
        str = Flat(Print("サイズ"))
        Assert.Contains("| サイズ 数量 金額", str)
        Assert.Contains("| 1 S 3 600 37.50% 120.00% 14 2,800 35.00% 80.00% 56 11,200 35.00% 80.00%|", str)
        Assert.DoesNotContain("|1 S", str)
        str = Flat(Print("サイズ→カラー"))
        Assert.Contains("|サイズ カラー 数量 金額", str)
        Assert.Contains("|1 S 3 600 37.50% 120.00% 14 2,800 35.00% 80.00% 56 11,200 35.00% 80.00%|", str)
        ' With gintCOLOR_Type set to 1 the colour code is dropped and only the name prints;
        ' gintSIZE_Type does the same for sizes, while the nested colour rows keep their code.
        str = Flat(Print("カラー", Sub() gintCOLOR_Type = 1))
        Assert.Contains("| 赤 3 1,000 62.50%", str)
        str = Flat(Print("サイズ→カラー", Sub() gintSIZE_Type = 1))
        Assert.Contains("| S 3 600 37.50%", str)
        Assert.Contains("| 1 赤 2 400 25.00% 80.00%", str)
    End Sub

    <Fact>
    Sub PageHeader_ShowsConditionsDatesAndPages()
        ' Pages are split on form feeds; this sample fills exactly two.
        Dim astr() As String = Print("カラー→サイズ").Split(vbFormFeed)
        Dim str As String = Flat(astr(0))
        Assert.Equal(2, astr.Length)
        Assert.Contains("|PGMID: MT2241 VER: 1.0.0.0 SEQ: 1 カラー・サイズ別売上日報 1 / 2 頁|", str)
        Assert.Contains("|店舗 1 ～ 99999|日付 2026/12/16 内訳 カラー→サイズ|メーカー 10 ～ 20|品番 A001 ～ B001 ", str)
        Assert.Contains("|品番 日付： 2026/12/16 週間： 2026/12/14-2026/12/20 月間： 2026/12/01-2026/12/31|", str)
        Assert.Contains(" 2 / 2 頁|", Flat(astr(1)))
        ' With gintIniTotalPage = 1 pages print only their own number with no "/ total". Moving
        ' item 8's Y to 200 puts 天候 after the メーカー range instead of the 品番 range.
        str = Flat(Print("カラー", Sub()
                                      gintIniTotalPage = 1
                                      gFrmプリント範囲.gudt項目Data(8).mintPosY = 200
                                  End Sub))
        Assert.Contains(" 1 頁|", str)
        Assert.Contains(" 2 頁|", str)
        Assert.DoesNotContain("/ 2", str)
        Assert.Contains("|品番 A001 ～ B001|メーカー 10 ～ 20 天候 : 晴れ|", str)
    End Sub

    <Fact>
    Sub Weather_OnlyForAStoreThatHasIt()
        Assert.Contains("|品番 A001 ～ B001 天候 : 晴れ|", Flat(Print("カラー")))
        ' Removing the rows matched by "1" still prints 駅前店 but no 天候. Keeping only "99999" prints
        ' 全店舗合計 without it too.
        Dim str As String = Print("カラー", Sub() RemoveRows(Function(s) s = "1"))
        Assert.Contains("駅前店", str)
        Assert.DoesNotContain("天候", str)
        str = Print("カラー", Sub() RemoveRows(Function(s) s <> "99999"))
        Assert.Contains("全店舗合計", str)
        Assert.DoesNotContain("天候", str)
    End Sub

    <Fact>
    Sub ErrorPaths_StoreWithoutTotal()
        ' These rows print fewer percentages. Per period only one ratio remains, and 青's day
        ' figures show none, so the test checks that blank ratio cells do not shift the columns.
        Dim str As String = Flat(Print("カラー→サイズ"))
        Assert.Contains("| 1 S 1 300 150.00% 3 900 90.00% 10 3,000 120.00%|", str)
        Assert.Contains("|2 青 2 500 4 1,000 125.00% 12 3,600 120.00%|", str)
    End Sub

    <Fact>
    Sub PrintRange_SelectsTheDayAndTheRanges()
        ' An empty From leaves the lower bound open, and To = 10 excludes store 99999.
        Dim str As String = Flat(Print("カラー", Sub()
                                                  gFrmプリント範囲.txt店舗From.Text = ""
                                                  gFrmプリント範囲.txt店舗To.Text = "10"
                                              End Sub))
        Assert.Contains("|[店舗合計] 1 本店|", str)
        Assert.Contains("|[店舗合計] 2 駅前店|", str)
        Assert.DoesNotContain("99999", str)
        str = Print("カラー", Sub()
                               gFrmプリント範囲.txtメーカーFrom.Text = "9"
                               gFrmプリント範囲.txtメーカーTo.Text = "10"
                           End Sub)
        Assert.Contains("ABC商事", str)
        Assert.DoesNotContain("XYZ工業", str)
        str = Print("カラー", Sub()
                               ' Item code "B" as From keeps ポロシャツ and drops Tシャツ, and the empty
                               ' To is open-ended.
                               gFrmプリント範囲.txt品番From.Text = "B"
                               gFrmプリント範囲.txt品番to.Text = ""
                           End Sub)
        Assert.Contains("ポロシャツ", str)
        Assert.DoesNotContain("Tシャツ", str)
        ' Another day changes every figure and drops 駅前店, and a day with no data prints an empty
        ' string.
        str = Flat(Print("カラー", Sub() gFrmプリント範囲.txt日付From.Text = "2026/12/17"))
        Assert.Contains("| 1 赤 5 1,500 50.00% 150.00% 15 3,500 50.00% 100.00% 45 9,500 25.00% 95.00%|", str)
        Assert.DoesNotContain("駅前店", str)
        Assert.Equal("", Print("カラー", Sub() gFrmプリント範囲.txt日付From.Text = "2026/12/18"))
    End Sub
End Class
