''' <summary>
''' 営業情報。会社・店舗・日付(yyyymmdd)を入れて天気を引く。
''' </summary>
Public Class clsEigyo
    Public mintKAISYA As Integer
    Public mintTENPO As Integer
    Public mintYMD As Integer
    Public mstrTENKINM1 As String = ""

    ''' <summary>データファイルにその会社・店舗・日の天気があれば mstrTENKINM1 に入れて True。</summary>
    Public Function Fnc日付_３天気名称() As Boolean
        ' A missing table or row, or a found row whose TENKINM is empty, leaves mstrTENKINM1 as ""
        ' and so gives False.
        mstrTENKINM1 = gobjCommDB.fnc名称取得("TENKI", "TENKINM", "KAISYA", mintKAISYA, "TENPO", mintTENPO, "YMD", mintYMD)
        Return mstrTENKINM1 <> ""
    End Function
End Class
