<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>起動と同じに定義とサンプルを読み、画面に打ち込み、印刷を押してページを読む。</summary>
Module Helper
    Function SamplePath() As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MT2241_Sample.xml")
    End Function

    Function Print(ByVal strMode As String, Optional ByVal actBefore As Action = Nothing) As String
        ' Reloads the definitions and the sample on every call, so each test gets a fresh form and
        ' data set.
        gsub初期設定(SamplePath)
        Dim frm As frmプリント範囲 = gFrmプリント範囲
        ' Show raises OnLoad, which builds the radio buttons that the loop below looks for.
        frm.Show()
        Try
            frm.txt店舗From.Text = "1" : frm.txt店舗To.Text = "99999"
            frm.txt日付From.Text = "2026/12/16"
            frm.txtメーカーFrom.Text = "10" : frm.txtメーカーTo.Text = "20"
            frm.txt品番From.Text = "A001" : frm.txt品番to.Text = "B001"
            For Each gbx As GroupBox In frm.Controls.OfType(Of GroupBox)
                For Each rbn As RadioButton In gbx.Controls.OfType(Of RadioButton)
                    ' A button whose text equals strMode is checked in whichever group holds it;
                    ' if no text matches, each group keeps its first choice.
                    If rbn.Text = strMode Then rbn.Checked = True
                Next
            Next
            ' Runs after the defaults are typed, e.g. to change a box or to call RemoveRows.
            If actBefore IsNot Nothing Then actBefore()
            Dim swr As New IO.StringWriter
            Dim twrOld As IO.TextWriter = Console.Out
            ' Output is redirected only around the click and restored even if printing throws.
            Console.SetOut(swr)
            Try
                frm.btn印刷.PerformClick()
            Finally
                Console.SetOut(twrOld)
            End Try
            Return swr.ToString
        Finally
            frm.Close()
        End Try
    End Function

    ''' <summary>行を "|" で繋ぎ、続く空白を一つにする（字下げは空白一つで残る）。</summary>
    Function Flat(ByVal str As String) As String
        ' Splits on CRLF, LF and form feed, so page breaks become "|" as well.
        Dim astr() As String = str.Split({vbNewLine, vbLf, vbFormFeed}, StringSplitOptions.None)
        ' The lines "AB  1  " and "" become "|AB 1||".
        Return "|" & String.Join("|", astr.Select(Function(s) Text.RegularExpressions.Regex.Replace(s.TrimEnd, "\s+", " "))) & "|"
    End Function

    ''' <summary>データファイルの売上行のうち、店舗が条件に合うものを除く。</summary>
    Sub RemoveRows(ByVal fnc As Func(Of String, Boolean))
        Dim dtb As DataTable = gobjCommDB.mdtsData.Tables("URIAGE")
        ' Walks backwards so that RemoveAt doesn't shift rows still to be checked.
        For intI As Integer = dtb.Rows.Count - 1 To 0 Step -1
            If fnc(CStr(dtb.Rows(intI)("TENPO"))) Then dtb.Rows.RemoveAt(intI)
        Next
    End Sub
End Module
