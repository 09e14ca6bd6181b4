''' <summary>
''' MT2241 の共通部：グローバル変数、名称取得、明細データ作成と起動。
''' </summary>
Public Module modMT2241
    ''' <summary>
    ''' Captions NM1 to NM20 of one HEADER row, stored by its NO.
    ''' </summary>
    Public Structure udt帳票ヘッダー項目
        Dim mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5 As String
        Dim mstrHeaderNm6, mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10 As String
        Dim mstrHeaderNm11, mstrHeaderNm12, mstrHeaderNm13, mstrHeaderNm14, mstrHeaderNm15 As String
        Dim mstrHeaderNm16, mstrHeaderNm17, mstrHeaderNm18, mstrHeaderNm19, mstrHeaderNm20 As String
    End Structure

    ''' <summary>
    ''' One radio group: FLAG 1 shows it, GBXNM is its caption, CHKNM1 to CHKNM8 are the choices,
    ''' and empty ones are skipped.
    ''' </summary>
    Public Structure udtラジオボックス項目
        Dim mintFlag As Integer
        Dim mstrGbxNm As String
        Dim mstrchkNm1, mstrchkNm2, mstrchkNm3, mstrchkNm4, mstrchkNm5, mstrchkNm6, mstrchkNm7, mstrchkNm8 As String
    End Structure

    Public gdtbMain As DataTable            '明細（内訳の単位に集計済み）
    Public gdtbTenpoTotal As DataTable      '店舗合計、TENPO が主キー
    Public gintIniTotalPage As Integer      '1:総ページ数を出さない
    Public gintIni会社 As Integer
    Public gintIni処理店舗 As Integer        '99999:全店舗
    Public gstrPGMID As String = "MT2241"
    ''' <summary>
    ''' The running assembly's version as a dotted string.
    ''' </summary>
    Public gstrVER As String = Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
    Public gHeaderTitle As String
    Public gintRbnFlag1 As Integer          '内訳 1:カラー 2:サイズ 3:カラー→サイズ 4:サイズ→カラー
    ''' <summary>
    ''' The slot number chosen in radio group 1, 2 or 3, or 0 when that group is off.
    ''' </summary>
    Public gintRbn1_Type As Integer
    Public gintRbn2_Type As Integer
    Public gintRbn3_Type As Integer
    Public gintCOLOR_Type As Integer        '1:カラーコードを出さない
    Public gintSIZE_Type As Integer         '1:サイズコードを出さない
    ''' <summary>
    ''' Indices 0 to 2, filled by NO from HEADER; a NO outside that range throws.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(2) As udt帳票ヘッダー項目
    ''' <summary>
    ''' The form reads indices 1 to 3.
    ''' </summary>
    Public gudtラジオボックス項目Data(3) As udtラジオボックス項目
    Public gFrmプリント範囲 As frmプリント範囲
    Public gobjCommDB As clsCommDB
    Public gcntFP As cntFP
    Public gobjEigyo As clsEigyo
    Public gobj日付管理 As cls日付管理

    ''' <summary>
    ''' gsubMainData作成 both creates these columns in gdtbMain and adds each URIAGE row's values into
    ''' them, so every name here must exist in URIAGE.
    ''' </summary>
    Private ReadOnly mastrKINGAKU() As String = {"D_KOSU", "D_URKEI", "ZD_URKEI", "W_KOSU", "W_URKEI", "ZW_URKEI", "M_KOSU", "M_URKEI", "ZM_URKEI"}

    ''' <summary>起動。引数はデータファイル。</summary>
    Public Sub Main(ByVal astrArgs() As String)
        ' astrArgs(0) is the data file path; starting with no argument throws.
        gsub初期設定(astrArgs(0))
        ' Shows the form and returns when it closes.
        Application.Run(gFrmプリント範囲)
    End Sub

    ''' <summary>exe と同じ所の定義ファイルとデータファイルを読み、グローバルと画面を作る。</summary>
    Public Sub gsub初期設定(ByVal strDataFile As String)
        Dim dtsDef As New DataSet
        ' The definition file is found next to the executable, whatever the working directory.
        dtsDef.ReadXml(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MT2241_Def.xml"))
        ' Only the first SETTING row is read, and its five numeric columns must be present and
        ' convertible by CInt.
        Dim drwSet As DataRow = dtsDef.Tables("SETTING").Rows(0)
        gintIni会社 = CInt(drwSet("KAISYA"))
        gintIni処理店舗 = CInt(drwSet("SYORI_TENPO"))
        gintIniTotalPage = CInt(drwSet("TOTALPAGE"))
        gintCOLOR_Type = CInt(drwSet("COLOR_TYPE"))
        gintSIZE_Type = CInt(drwSet("SIZE_TYPE"))
        gHeaderTitle = fncStr(drwSet, "TITLE")

        For Each drw As DataRow In dtsDef.Tables("HEADER").Rows
            ' NO picks the slot, so rows may come in any order, and a repeated NO overwrites the
            ' earlier one.
            With gudt帳票ヘッダー項目Data(CInt(drw("NO")))
                .mstrHeaderNm1 = fncStr(drw, "NM1") : .mstrHeaderNm2 = fncStr(drw, "NM2") : .mstrHeaderNm3 = fncStr(drw, "NM3")
                .mstrHeaderNm4 = fncStr(drw, "NM4") : .mstrHeaderNm5 = fncStr(drw, "NM5") : .mstrHeaderNm6 = fncStr(drw, "NM6")
                .mstrHeaderNm7 = fncStr(drw, "NM7") : .mstrHeaderNm8 = fncStr(drw, "NM8") : .mstrHeaderNm9 = fncStr(drw, "NM9")
                .mstrHeaderNm10 = fncStr(drw, "NM10") : .mstrHeaderNm11 = fncStr(drw, "NM11") : .mstrHeaderNm12 = fncStr(drw, "NM12")
                .mstrHeaderNm13 = fncStr(drw, "NM13") : .mstrHeaderNm14 = fncStr(drw, "NM14") : .mstrHeaderNm15 = fncStr(drw, "NM15")
                .mstrHeaderNm16 = fncStr(drw, "NM16") : .mstrHeaderNm17 = fncStr(drw, "NM17") : .mstrHeaderNm18 = fncStr(drw, "NM18")
                .mstrHeaderNm19 = fncStr(drw, "NM19") : .mstrHeaderNm20 = fncStr(drw, "NM20")
            End With
        Next
        For Each drw As DataRow In dtsDef.Tables("RADIO").Rows
            ' Same by NO for RADIO; FLAG must be numeric.
            With gudtラジオボックス項目Data(CInt(drw("NO")))
                .mintFlag = CInt(drw("FLAG"))
                .mstrGbxNm = fncStr(drw, "GBXNM")
                .mstrchkNm1 = fncStr(drw, "CHKNM1") : .mstrchkNm2 = fncStr(drw, "CHKNM2") : .mstrchkNm3 = fncStr(drw, "CHKNM3")
                .mstrchkNm4 = fncStr(drw, "CHKNM4") : .mstrchkNm5 = fncStr(drw, "CHKNM5") : .mstrchkNm6 = fncStr(drw, "CHKNM6")
                .mstrchkNm7 = fncStr(drw, "CHKNM7") : .mstrchkNm8 = fncStr(drw, "CHKNM8")
            End With
        Next

        ' The form must exist before ITEM rows are stored, since they go into its gudt項目Data; its
        ' OnLoad runs only when it is shown, so it sees them.
        gFrmプリント範囲 = New frmプリント範囲
        For Each drw As DataRow In dtsDef.Tables("ITEM").Rows
            ' Each ITEM row replaces the whole entry for its NO.
            gFrmプリント範囲.gudt項目Data(CInt(drw("NO"))) = New frmプリント範囲.udt項目 With {
                .mintFlag = CInt(drw("FLAG")), .mintPosY = CInt(drw("POSY")),
                .mstrName = fncStr(drw, "NAME"), .mintToTxtFlag = CInt(drw("TOFLAG"))}
        Next

        Dim dtsData As New DataSet
        dtsData.ReadXml(strDataFile)
        ' gobjCommDB keeps this DataSet for all name lookups and for gsubMainData作成.
        gobjCommDB = New clsCommDB With {.mdtsData = dtsData}
        gcntFP = New cntFP
        gobjEigyo = New clsEigyo
        ' Main and the test helper both call this before anything else, so these shared objects
        ' always exist by the time the form is shown.
        gobj日付管理 = New cls日付管理
    End Sub

    Private Function fncStr(ByVal drw As DataRow, ByVal strCol As String) As String
        ' A missing column and a DBNull both give "", so optional columns may be left out.
        If Not drw.Table.Columns.Contains(strCol) OrElse IsDBNull(drw(strCol)) Then Return ""
        Return CStr(drw(strCol))
    End Function

    ''' <summary>
    ''' データファイルのカラー・サイズ単位の行のうち印刷範囲に入るものを、内訳の単位に集計して gdtbMain に入れる
    ''' （1:カラー 2:サイズ 3,4:カラーとサイズ）。SUB1 は一段目のコード、並びは店舗・メーカー・品番・一段目・二段目。
    ''' 印刷範囲は YMD が日付の日で、店舗・メーカー（数）と品番（文字）が From～To の中（空の側は開く）。
    ''' gdtbTenpoTotal にはその日の店舗合計を全店舗分入れる。
    ''' </summary>
    Public Sub gsubMainData作成(ByVal intMode As Integer)
        ' YMD in the data is compared as text, so it must be written as yyyyMMdd without
        ' separators, e.g. 20261216.
        Dim strYMD As String = Format(CDate(gFrmプリント範囲.txt日付From.Text), "yyyyMMdd")
        ' Rebuilt on each print; every store's total for that day is kept, whatever the store
        ' range.
        gdtbTenpoTotal = New DataTable
        gdtbTenpoTotal.Columns.Add("TENPO", GetType(Integer))
        For Each str As String In {"D_URKEI", "W_URKEI", "M_URKEI"}
            gdtbTenpoTotal.Columns.Add(str, GetType(Decimal))
        Next
        ' With this key, a second row for the same store on the same day throws on Add.
        gdtbTenpoTotal.PrimaryKey = {gdtbTenpoTotal.Columns("TENPO")}
        For Each drw As DataRow In gobjCommDB.mdtsData.Tables("TENPO_TOTAL").Rows
            If CStr(drw("YMD")) = strYMD Then
                gdtbTenpoTotal.Rows.Add(CInt(drw("TENPO")), CDec(drw("D_URKEI")), CDec(drw("W_URKEI")), CDec(drw("M_URKEI")))
            End If
        Next
        Dim dtb As New DataTable
        For Each str As String In {"TENPO", "MAKER", "COLOR", "SIZE"}
            dtb.Columns.Add(str, GetType(Integer))
        Next
        For Each str As String In {"HINBAN", "SUB1", "COLORNM", "SIZENM"}
            dtb.Columns.Add(str, GetType(String))
        Next
        For Each str As String In mastrKINGAKU
            ' DefaultValue 0 gives a new row a zero start, so the first addition below works.
            dtb.Columns.Add(str, GetType(Decimal)).DefaultValue = 0D
        Next
        ' Maps each group key to its one row.
        Dim dicRow As New Dictionary(Of String, DataRow)
        For Each drwURI As DataRow In gobjCommDB.mdtsData.Tables("URIAGE").Rows
            With gFrmプリント範囲
                ' With 品番 From A001 To B001, ordinal text comparison lets "A010" and "B001" in but
                ' keeps "B0010" out, since it sorts after "B001".
                If CStr(drwURI("YMD")) <> strYMD OrElse Not fnc範囲内(drwURI("TENPO"), .txt店舗From, .txt店舗To, True) _
                    OrElse Not fnc範囲内(drwURI("MAKER"), .txtメーカーFrom, .txtメーカーTo, True) _
                    OrElse Not fnc範囲内(drwURI("HINBAN"), .txt品番From, .txt品番to, False) Then Continue For
            End With
            ' Mode 2 folds every colour to 0 and mode 1 every size to 0, so those rows merge;
            ' modes 3 and 4 keep both codes.
            Dim intColor As Integer = If(intMode = 2, 0, CInt(drwURI("COLOR")))
            Dim intSize As Integer = If(intMode = 1, 0, CInt(drwURI("SIZE")))
            ' Store 1, maker 10, 品番 A001, colour 3 in mode 1 gives "1<tab>10<tab>A001<tab>3<tab>0"
            ' for every size, so all sizes add into one row.
            Dim strKey As String = String.Join(vbTab, drwURI("TENPO"), drwURI("MAKER"), drwURI("HINBAN"), intColor, intSize)
            Dim drw As DataRow = Nothing
            If Not dicRow.TryGetValue(strKey, drw) Then
                drw = dtb.NewRow
                drw("TENPO") = CInt(drwURI("TENPO")) : drw("MAKER") = CInt(drwURI("MAKER")) : drw("HINBAN") = CStr(drwURI("HINBAN"))
                ' The names come from the first URIAGE row of each group; later rows don't change
                ' them.
                drw("COLOR") = intColor : drw("COLORNM") = If(intMode = 2, "", CStr(drwURI("COLORNM")))
                drw("SIZE") = intSize : drw("SIZENM") = If(intMode = 1, "", CStr(drwURI("SIZENM")))
                ' SUB1 holds the outer breakdown code as text: colour in mode 3, size in mode 4,
                ' and empty in modes 1 and 2.
                drw("SUB1") = If(intMode = 3, CStr(intColor), If(intMode = 4, CStr(intSize), ""))
                dtb.Rows.Add(drw)
                dicRow.Add(strKey, drw)
            End If
            For Each str As String In mastrKINGAKU
                ' Every amount column is added up; a DBNull amount makes CDec throw.
                drw(str) = CDec(drw(str)) + CDec(drwURI(str))
            Next
        Next
        Dim dtv As New DataView(dtb)
        ' Mode 4 sorts size before colour so that size is the outer level; in modes 1 and 2 the
        ' folded column is all 0, so the other code alone sets the order.
        dtv.Sort = "TENPO, MAKER, HINBAN, " & If(intMode = 4, "SIZE, COLOR", "COLOR, SIZE")
        ' ToTable copies the rows into a new table in the view's sort order.
        gdtbMain = dtv.ToTable
    End Sub

    ''' <summary>値が From～To の中か。空の From・To はその側を開く。blnNum は数で、他は文字で比べる。</summary>
    Private Function fnc範囲内(ByVal obj As Object, ByVal txtFrom As TextBox, ByVal txtTo As TextBox, ByVal blnNum As Boolean) As Boolean
        ' Numeric mode converts both sides with CDec, so 9 falls inside 1 to 20 even though "9"
        ' sorts after "20" as text; a non-numeric entry throws.
        Dim fncCmp As Func(Of String, Integer) = Function(str) If(blnNum, Decimal.Compare(CDec(obj), CDec(str)), String.CompareOrdinal(CStr(obj), str))
        ' Both bounds are inclusive: with From 10 and To 20, 10 and 20 pass and 21 fails.
        Return (txtFrom.Text = "" OrElse fncCmp(txtFrom.Text) >= 0) AndAlso (txtTo.Text = "" OrElse fncCmp(txtTo.Text) <= 0)
    End Function

    Public Function FncTenpo_Nm_Get(ByVal intTenpo As Integer) As String
        ' The store code is matched as text against TENPO; an unknown store gives "".
        Return gobjCommDB.fnc名称取得("TENPO", "TENPONM", "TENPO", intTenpo)
    End Function

    Public Function FncMAKER_Nm_Get(ByVal intMaker As Integer) As String
        Return gobjCommDB.fnc名称取得("MAKER", "MAKERNM", "MAKER", intMaker)
    End Function

    Public Function gFnc品番名称取得(ByVal intMaker As Integer, ByVal strHinban As String) As String
        ' Maker and 品番 must both match, so the same 品番 under two makers can carry different names.
        Return gobjCommDB.fnc名称取得("HINBAN", "HINBANNM", "MAKER", intMaker, "HINBAN", strHinban)
    End Function
End Module
