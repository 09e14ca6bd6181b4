''' <summary>
''' データファイルの表を持ち、名称を引く。印刷 SEQ もここで数える。
''' </summary>
Public Class clsCommDB
    Public mdtsData As DataSet
    ''' <summary>
    ''' Counts from 1 to 999; it starts at 0, so the first subPrintSEQ_Count gives 1.
    ''' </summary>
    Public mintPrintSEQ_999 As Integer = 0

    ''' <summary>印刷ごとに一つ進め、999 の次は 1 に戻る。</summary>
    Public Sub subPrintSEQ_Count()
        ' Wraps at 999 or above, so the sequence runs 998, 999, 1.
        mintPrintSEQ_999 = If(mintPrintSEQ_999 >= 999, 1, mintPrintSEQ_999 + 1)
    End Sub

    ''' <summary>表 strTable から、列名と値の組 aobjKey が全て合う行の strName 列を返す。無ければ ""。</summary>
    Public Function fnc名称取得(ByVal strTable As String, ByVal strName As String, ByVal ParamArray aobjKey() As Object) As String
        If mdtsData.Tables(strTable) Is Nothing Then Return ""
        For Each drw As DataRow In mdtsData.Tables(strTable).Rows
            Dim blnHit As Boolean = True
            ' aobjKey alternates column name and value, so ("KAISYA", 1, "TENPO", 5) is two pairs;
            ' with no pairs at all the first row matches.
            For intK As Integer = 0 To aobjKey.Length - 1 Step 2
                ' Both sides are compared as strings, so the Integer 5 matches a stored "5".
                If CStr(drw(CStr(aobjKey(intK)))) <> CStr(aobjKey(intK + 1)) Then blnHit = False
            Next
            ' The first matching row in table order wins.
            If blnHit Then Return CStr(drw(strName))
        Next
        Return ""
    End Function
End Class
