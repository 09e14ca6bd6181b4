''' <summary>
''' 印刷範囲の画面（メイン画面）。項目定義に従って条件と内訳を並べ、印刷で帳票を作りページを標準出力に書く。
''' </summary>
Public Class frmプリント範囲
    Inherits Form

    ''' <summary>
    ''' One condition row, filled by gsub初期設定 from the ITEM table; an entry with no ITEM row keeps
    ''' mintFlag 0 and stays hidden.
    ''' </summary>
    Public Structure udt項目
        Dim mintFlag As Integer         '0:使わない
        Dim mintPosY As Integer
        Dim mstrName As String          '* は必須
        Dim mintToTxtFlag As Integer    '1:To も入れる
    End Structure

    ''' <summary>
    ''' OnLoad and the print check read indices 1 to 23 only.
    ''' </summary>
    Public gudt項目Data(23) As udt項目
    ''' <summary>
    ''' OnLoad uses this as item 2's label instead of creating a new one.
    ''' </summary>
    Friend lbl年月 As New Label
    Friend txt店舗From, txt店舗To As New TextBox
    Friend txt年月From, txt年月To As New TextBox
    Friend txt日付From, txt日付To As New TextBox
    Friend txt大分類From, txt大分類To As New TextBox
    Friend txt分類From, txt分類To As New TextBox
    Friend txt部門From, txt部門To As New TextBox
    Friend txt仕入先From, txt仕入先To As New TextBox
    Friend txtメーカーFrom, txtメーカーTo As New TextBox
    Friend txt商品From, txt商品To As New TextBox
    Friend txt得意先From, txt得意先To As New TextBox
    Friend txt担当者From, txt担当者To As New TextBox
    Friend txtクラスFrom, txtクラスTo As New TextBox
    Friend txt委託From, txt委託To As New TextBox
    Friend txtレポートFrom, txtレポートTo As New TextBox
    Friend txtレジFrom, txtレジTo As New TextBox
    Friend txt品番From, txt品番to As New TextBox
    Friend txtカラーFrom, txtカラーTo As New TextBox
    Friend txtサイズFrom, txtサイズTo As New TextBox
    Friend txt季節From, txt季節To As New TextBox
    Friend txt年月日From, txt年月日To As New TextBox
    Friend txt年月日２From, txt年月日２To As New TextBox
    Friend txt年月日３From, txt年月日３To As New TextBox
    Friend txt年月日４From, txt年月日４To As New TextBox
    Friend WithEvents btn印刷 As New Button With {.Text = "印刷"}
    '項目 1～23 の From/To
    Private ReadOnly matx(,) As TextBox = {{txt店舗From, txt店舗To}, {txt年月From, txt年月To}, {txt日付From, txt日付To},
        {txt大分類From, txt大分類To}, {txt分類From, txt分類To}, {txt部門From, txt部門To}, {txt仕入先From, txt仕入先To},
        {txtメーカーFrom, txtメーカーTo}, {txt商品From, txt商品To}, {txt得意先From, txt得意先To}, {txt担当者From, txt担当者To},
        {txtクラスFrom, txtクラスTo}, {txt委託From, txt委託To}, {txtレポートFrom, txtレポートTo}, {txtレジFrom, txtレジTo},
        {txt品番From, txt品番to}, {txtカラーFrom, txtカラーTo}, {txtサイズFrom, txtサイズTo}, {txt季節From, txt季節To},
        {txt年月日From, txt年月日To}, {txt年月日２From, txt年月日２To}, {txt年月日３From, txt年月日３To}, {txt年月日４From, txt年月日４To}}
    ''' <summary>
    ''' Indices 1 to 3 match gudtラジオボックス項目Data; index 0 is never set.
    ''' </summary>
    Private ReadOnly mgbx(3) As GroupBox     'ラジオボックス、使わない組は Nothing

    ''' <summary>使う項目を POSY の行に、使うラジオボックスをその下に並べる。使わない項目の枠は出さない。</summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Text = gstrPGMID & " " & gHeaderTitle
        ' Ends 30 below the lowest used item's POSY, or stays 10 if none is used; the radio groups
        ' start there.
        Dim intY As Integer = 10
        For intI As Integer = 1 To 23
            With gudt項目Data(intI)
                Dim blnUse As Boolean = .mintFlag <> 0
                ' The To box shows only for a used item with TOFLAG 1.
                Dim blnTo As Boolean = blnUse And .mintToTxtFlag = 1
                Dim lbl As Label = If(intI = 2, lbl年月, New Label)
                lbl.Text = .mstrName
                lbl.SetBounds(10, .mintPosY, 100, 20)
                lbl.Visible = blnUse
                ' Columns: label at x 10, From at 110, "～" at 225, To at 250.
                matx(intI - 1, 0).SetBounds(110, .mintPosY, 110, 20)
                matx(intI - 1, 0).Visible = blnUse
                matx(intI - 1, 1).SetBounds(250, .mintPosY, 110, 20)
                matx(intI - 1, 1).Visible = blnTo
                ' Hidden boxes are still added, so every TextBox sits on the form even when its
                ' item is unused.
                Controls.AddRange({lbl, matx(intI - 1, 0), matx(intI - 1, 1)})
                If blnTo Then Controls.Add(New Label With {.Text = "～", .Bounds = New Rectangle(225, matx(intI - 1, 0).Top, 20, 20)})
                ' Used items at POSY 10 and 70 give intY = 100.
                If blnUse Then intY = Math.Max(intY, .mintPosY + 30)
            End With
        Next
        For intN As Integer = 1 To 3
            With gudtラジオボックス項目Data(intN)
                ' Only groups with FLAG 1 are built; the others leave mgbx(intN) as Nothing, which
                ' fncRbn reads as 0.
                If .mintFlag = 1 Then
                    mgbx(intN) = New GroupBox With {.Bounds = New Rectangle(10, intY, 480, 50)}
                    mgbx(intN).Text = .mstrGbxNm
                    Dim astr() As String = {.mstrchkNm1, .mstrchkNm2, .mstrchkNm3, .mstrchkNm4, .mstrchkNm5, .mstrchkNm6, .mstrchkNm7, .mstrchkNm8}
                    For intK As Integer = 1 To 8
                        ' Empty names are skipped, but Tag keeps the slot number intK: with names
                        ' only in slots 1 and 3, the second button's Tag is 3.
                        If astr(intK - 1) <> "" Then
                            ' Controls.Count is read before Add, so only the first button added
                            ' starts checked, and each later button sits 115 further right.
                            mgbx(intN).Controls.Add(New RadioButton With {.Text = astr(intK - 1), .Tag = intK,
                                .Checked = mgbx(intN).Controls.Count = 0, .Bounds = New Rectangle(10 + 115 * mgbx(intN).Controls.Count, 18, 115, 24)})
                        End If
                    Next
                    Controls.Add(mgbx(intN))
                    ' Each group takes its 50 height plus a 10 gap.
                    intY += 60
                End If
            End With
        Next
        btn印刷.SetBounds(10, intY, 100, 30)
        Controls.Add(btn印刷)
        ' Leaves room below the button's top for its 30 height.
        ClientSize = New Size(500, intY + 40)
        ' MyBase.OnLoad raises Load last, so Load handlers see the finished layout.
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>ラジオボックス intN で選ばれた選択肢の番号（mstrchkNm の番号）。使わない組は 0。</summary>
    Private Function fncRbn(ByVal intN As Integer) As Integer
        If mgbx(intN) Is Nothing Then Return 0
        ' Tag holds the slot number set in OnLoad, 1 to 8; buttons inside one GroupBox exclude
        ' each other, so only one is checked.
        Return CInt(mgbx(intN).Controls.OfType(Of RadioButton).First(Function(rbn) rbn.Checked).Tag)
    End Function

    ''' <summary>必須項目を確かめ、内訳どおりに明細を作り、帳票を作ってページを標準出力に書く。</summary>
    Private Sub btn印刷_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn印刷.Click
        For intI As Integer = 1 To 23
            With gudt項目Data(intI)
                ' Required means the name contains "*"; only the From box is tested, and the first
                ' missing item stops printing.
                If .mintFlag <> 0 AndAlso InStr(.mstrName, "*") > 0 AndAlso matx(intI - 1, 0).Text = "" Then
                    ' The "*" is stripped for the message, so "*店舗" asks for 店舗.
                    MessageBox.Show(Replace(.mstrName, "*", "") & "を入力してください。", Text)
                    Exit Sub
                End If
            End With
        Next
        ' Only group 1 drives the breakdown: its slot number becomes gintRbnFlag1, which
        ' gsubMainData作成 reads as 1 colour, 2 size, 3 colour→size, 4 size→colour.
        gintRbn1_Type = fncRbn(1)
        gintRbn2_Type = fncRbn(2)
        gintRbn3_Type = fncRbn(3)
        gintRbnFlag1 = gintRbn1_Type
        gsubMainData作成(gintRbnFlag1)
        ' txt日付From must parse with CDate; gsubMainData作成 has already parsed it above, so a bad
        ' date throws there first.
        gobj日付管理.sub週月日付設定(CDate(txt日付From.Text))
        ' The SEQ advances once per print, before the report runs.
        gobjCommDB.subPrintSEQ_Count()
        Dim rpt As New RptMT2241_Out
        rpt.Run()
        ' The progress window is closed once Run returns.
        gcntFP.subFP_Close()
        ' Pages go to standard output, which the test helper redirects and reads.
        Console.Write(rpt.Document.Text)
    End Sub
End Class
