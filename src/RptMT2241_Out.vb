''' <summary>
''' Prints a sales report from the rows of gdtbMain using ActiveReports, one detail line per row,
''' with footers for the SUB1, item, maker and store groups. The constructor loads the .rpx layout
''' and binds each section by name and each control by its position. DataInitialize then registers
''' the unbound fields and fills the page-header condition labels, and FetchData copies one row per
''' call into those fields until the captured row count is reached. The detail and footer Format
''' handlers compute percentage columns from store totals in gdtbTenpoTotal, keyed by mintTenpo, the
''' store of the last formatted detail. Those handlers also share the shading counter mint網掛 and the
''' page-header labels lblHH_*, so the engine's section order decides what each one shows.
''' </summary>
Public Class RptMT2241_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Index into gdtbMain of the next row FetchData will read. It starts at 0 and nothing but
    ''' FetchData advances it, so one report instance passes through the table once and does not
    ''' rewind.
    ''' </summary>
    Dim mintI As Integer = 0            '明細行
    ''' <summary>
    ''' Shading counter read by Detail_Format: an even value paints the line white and an odd value
    ''' paints it WhiteSmoke. DataInitialize sets it to 0 and each detail line adds 1. The SUB1,
    ''' maker and store footers reset it, so the first line after those footers gets a known colour.
    ''' </summary>
    Dim mint網掛 As Integer = 1
    'クラス内グローバル変数
    Dim mintGyo As Integer
    Dim mintDataMax As Integer  '行数
    ''' <summary>
    ''' The row count is taken when the instance is constructed, because field initializers run
    ''' before the constructor body. gdtbMain must already hold its final rows at that point:
    ''' FetchData stops at this count and DataInitialize uses it as the progress-bar maximum, so
    ''' rows added later are never printed.
    ''' </summary>
    Dim mintDitailMax As Integer = gdtbMain.Rows.Count '行数
    Dim mintMaxPage As Integer
    Dim mintPage As Integer
    Dim mbln1LinePrint As Boolean
    Dim mintInitFlag As Integer = 0
    ''' <summary>
    ''' Store code of the most recently formatted detail line. The item, SUB1 and maker footers use
    ''' it as the gdtbTenpoTotal key for their share columns.
    ''' </summary>
    Dim mintTenpo As Integer

    ''' <summary>
    ''' Loading the layout in the constructor means every section and control exists, and the
    ''' WithEvents handlers are attached, before the engine raises DataInitialize.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    ''' <summary>
    ''' Loads the layout and binds each section by name and each control by its index in its
    ''' section's Controls collection. The indexes must follow the control order stored in the
    ''' layout. If a control is added, removed or reordered there, a cast here throws, or a field
    ''' ends up pointing at a different control of the same type. Assigning the WithEvents section
    ''' fields is what attaches the Format handlers further down.
    ''' </summary>
    Public Sub InitializeReport()
        ' The second argument names the layout as an embedded resource found through this type, so
        ' the .rpx must be compiled into the assembly under exactly that name.
        Me.LoadLayout(Me.GetType, "MT2241.RptMT2241_Out.rpx")
        ' Section names must match the names stored in the layout. A missing name leaves nothing
        ' usable to cast, and the matching Format handler is never attached.
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GrpHTENPO = CType(Me.Sections("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHMAKER = CType(Me.Sections("GrpHMAKER"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHHINBAN = CType(Me.Sections("GrpHHINBAN"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHSUB1 = CType(Me.Sections("GrpHSUB1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GrpFSUB1 = CType(Me.Sections("GrpFSUB1"), DataDynamics.ActiveReports.GroupFooter)
        Me.GrpFHINBAN = CType(Me.Sections("GrpFHINBAN"), DataDynamics.ActiveReports.GroupFooter)
        Me.GrpFMAKER = CType(Me.Sections("GrpFMAKER"), DataDynamics.ActiveReports.GroupFooter)
        Me.GrpFTENPO = CType(Me.Sections("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' PageHeader controls 0 to 84 are bound in order. The index, not the field name, decides
        ' which control each field receives, so the labels used by sub検索条件設定処理 depend on this
        ' order.
        Me.txtHead = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Label1 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblTENPO = CType(Me.PageHeader.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblHH_TENPO_CD = CType(Me.PageHeader.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblHH_TENPO_NM = CType(Me.PageHeader.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.PageHeader.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.PageHeader.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.PageHeader.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.PageHeader.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.PageHeader.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.PageHeader.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.PageHeader.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.PageHeader.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.PageHeader.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.PageHeader.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.PageHeader.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.PageHeader.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.PageHeader.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.PageHeader.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.PageHeader.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.PageHeader.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.PageHeader.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.PageHeader.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.PageHeader.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.PageHeader.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.PageHeader.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.PageHeader.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.PageHeader.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.PageHeader.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.PageHeader.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.PageHeader.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.PageHeader.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.PageHeader.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.PageHeader.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.PageHeader.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.PageHeader.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.PageHeader.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.PageHeader.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.PageHeader.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.PageHeader.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.PageHeader.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.PageHeader.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.PageHeader.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.PageHeader.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.PageHeader.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl12 = CType(Me.PageHeader.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.PageHeader.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl13 = CType(Me.PageHeader.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lblMAKER = CType(Me.PageHeader.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lblHH_MAKER_CD = CType(Me.PageHeader.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lblHH_MAKER_NM = CType(Me.PageHeader.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.PageHeader.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lblH20 = CType(Me.PageHeader.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.PageHeader.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.PageHeader.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.PageHeader.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.PageHeader.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.PageHeader.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lblH5 = CType(Me.PageHeader.Controls(68), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(Me.PageHeader.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lblH21 = CType(Me.PageHeader.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lblH9 = CType(Me.PageHeader.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.PageHeader.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.PageHeader.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.PageHeader.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.PageHeader.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.PageHeader.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lblH3 = CType(Me.PageHeader.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(Me.PageHeader.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lblH1 = CType(Me.PageHeader.Controls(79), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.PageHeader.Controls(80), DataDynamics.ActiveReports.Line)
        Me.LineHead = CType(Me.PageHeader.Controls(81), DataDynamics.ActiveReports.Line)
        Me.lblTENKI = CType(Me.PageHeader.Controls(82), DataDynamics.ActiveReports.Label)
        Me.lblH22 = CType(Me.PageHeader.Controls(83), DataDynamics.ActiveReports.Label)
        Me.lblH23 = CType(Me.PageHeader.Controls(84), DataDynamics.ActiveReports.Label)
        ' The item group header holds one control: the item code box that Detail_Format reads for
        ' the bookmark text.
        Me.txtHINBAN_CD = CType(Me.GrpHHINBAN.Controls(0), DataDynamics.ActiveReports.TextBox)
        ' Detail controls: twelve day, week and month boxes, the SUB2 code and name, three
        ' prior-period amount boxes, and four store and maker labels. Detail_Format parses the
        ' text of these boxes and labels.
        Me.txtD_KOSU = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtD_KINGAKU = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtD_KOUSEI = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtD_ZENNEN = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtW_KOSU = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtW_KINGAKU = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtW_KOUSEI = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtW_ZENNEN = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KINGAKU = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOUSEI = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtM_ZENNEN = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtSUB2_CD = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtSUB2_NM = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtZD_KINGAKU = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtZW_KINGAKU = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtZM_KINGAKU = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.lblD_Tenpo_CD = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblD_Tenpo_NM = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblD_Maker_CD = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblD_Maker_NM = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Label)
        ' SUB1 footer controls: the SUB1 code and name, one line, fifteen total and percentage
        ' boxes, and four store and maker labels that GrpFSUB1_Format copies to the page header.
        Me.txtSUB1_CD = CType(Me.GrpFSUB1.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtSUB1_NM = CType(Me.GrpFSUB1.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Line3 = CType(Me.GrpFSUB1.Controls(2), DataDynamics.ActiveReports.Line)
        Me.txtSD_ZENNEN = CType(Me.GrpFSUB1.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtSD_KOUSEI = CType(Me.GrpFSUB1.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtSD_KINGAKU = CType(Me.GrpFSUB1.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtSD_KOSU = CType(Me.GrpFSUB1.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtSZD_KINGAKU = CType(Me.GrpFSUB1.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtSW_ZENNEN = CType(Me.GrpFSUB1.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtSW_KOUSEI = CType(Me.GrpFSUB1.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtSW_KINGAKU = CType(Me.GrpFSUB1.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtSW_KOSU = CType(Me.GrpFSUB1.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtSZW_KINGAKU = CType(Me.GrpFSUB1.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtSM_ZENNEN = CType(Me.GrpFSUB1.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtSM_KOUSEI = CType(Me.GrpFSUB1.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtSM_KINGAKU = CType(Me.GrpFSUB1.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtSM_KOSU = CType(Me.GrpFSUB1.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtSZM_KINGAKU = CType(Me.GrpFSUB1.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.lblS_Tenpo_CD = CType(Me.GrpFSUB1.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblS_Tenpo_NM = CType(Me.GrpFSUB1.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblS_Maker_CD = CType(Me.GrpFSUB1.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblS_Maker_NM = CType(Me.GrpFSUB1.Controls(21), DataDynamics.ActiveReports.Label)
        ' Item footer controls follow the same pattern as the SUB1 footer. Their store code label,
        ' lblH_Tenpo_CD, is also read by PageHeader_Format and hidden by Detail_Format.
        Me.Line4 = CType(Me.GrpFHINBAN.Controls(0), DataDynamics.ActiveReports.Line)
        Me.txtHD_ZENNEN = CType(Me.GrpFHINBAN.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtHD_KOUSEI = CType(Me.GrpFHINBAN.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtHD_KINGAKU = CType(Me.GrpFHINBAN.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtHD_KOSU = CType(Me.GrpFHINBAN.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtHZD_KINGAKU = CType(Me.GrpFHINBAN.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtHW_ZENNEN = CType(Me.GrpFHINBAN.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtHW_KOUSEI = CType(Me.GrpFHINBAN.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtHW_KINGAKU = CType(Me.GrpFHINBAN.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtHW_KOSU = CType(Me.GrpFHINBAN.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtHZW_KINGAKU = CType(Me.GrpFHINBAN.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtHM_ZENNEN = CType(Me.GrpFHINBAN.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtHM_KOUSEI = CType(Me.GrpFHINBAN.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtHM_KINGAKU = CType(Me.GrpFHINBAN.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtHM_KOSU = CType(Me.GrpFHINBAN.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtHZM_KINGAKU = CType(Me.GrpFHINBAN.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.Label = CType(Me.GrpFHINBAN.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblH_Tenpo_CD = CType(Me.GrpFHINBAN.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblH_Tenpo_nm = CType(Me.GrpFHINBAN.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblH_Maker_CD = CType(Me.GrpFHINBAN.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblH_Maker_NM = CType(Me.GrpFHINBAN.Controls(20), DataDynamics.ActiveReports.Label)
        ' Maker footer controls: a caption label that DataInitialize renames, a line, fifteen
        ' total and percentage boxes, and four store and maker labels.
        Me.lblMaker_T = CType(Me.GrpFMAKER.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Line = CType(Me.GrpFMAKER.Controls(1), DataDynamics.ActiveReports.Line)
        Me.txtMAKER_D_ZENNEN = CType(Me.GrpFMAKER.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_D_KOUSEI = CType(Me.GrpFMAKER.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_D_KINGAKU = CType(Me.GrpFMAKER.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_D_KOSU = CType(Me.GrpFMAKER.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_ZD_KINGAKU = CType(Me.GrpFMAKER.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_W_ZENNEN = CType(Me.GrpFMAKER.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_W_KOUSEI = CType(Me.GrpFMAKER.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_W_KINGAKU = CType(Me.GrpFMAKER.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_W_KOSU = CType(Me.GrpFMAKER.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_ZW_KINGAKU = CType(Me.GrpFMAKER.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_M_ZENNEN = CType(Me.GrpFMAKER.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_M_KOUSEI = CType(Me.GrpFMAKER.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_M_KINGAKU = CType(Me.GrpFMAKER.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_M_KOSU = CType(Me.GrpFMAKER.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_ZM_KINGAKU = CType(Me.GrpFMAKER.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.lblM_Tenpo_CD = CType(Me.GrpFMAKER.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblM_Tenpo_NM = CType(Me.GrpFMAKER.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblM_Maker_CD = CType(Me.GrpFMAKER.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblM_Maker_NM = CType(Me.GrpFMAKER.Controls(20), DataDynamics.ActiveReports.Label)
        ' Store footer controls. This block lists the month boxes before the week and day boxes,
        ' unlike the maker footer, so the indexes here are not interchangeable with the maker
        ' footer's.
        Me.lblTenpo_T = CType(Me.GrpFTENPO.Controls(0), DataDynamics.ActiveReports.Label)
        Me.txtTENPO_M_ZENNEN = CType(Me.GrpFTENPO.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOUSEI = CType(Me.GrpFTENPO.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KINGAKU = CType(Me.GrpFTENPO.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU = CType(Me.GrpFTENPO.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_W_ZENNEN = CType(Me.GrpFTENPO.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_W_KOUSEI = CType(Me.GrpFTENPO.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_W_KINGAKU = CType(Me.GrpFTENPO.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_W_KOSU = CType(Me.GrpFTENPO.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_D_ZENNEN = CType(Me.GrpFTENPO.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_D_KOUSEI = CType(Me.GrpFTENPO.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_D_KINGAKU = CType(Me.GrpFTENPO.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_D_KOSU = CType(Me.GrpFTENPO.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.Line2 = CType(Me.GrpFTENPO.Controls(13), DataDynamics.ActiveReports.Line)
        Me.txtTENPO_ZD_KINGAKU = CType(Me.GrpFTENPO.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_ZW_KINGAKU = CType(Me.GrpFTENPO.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_ZM_KINGAKU = CType(Me.GrpFTENPO.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.lblT_Tenpo_CD = CType(Me.GrpFTENPO.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblT_Tenpo_NM = CType(Me.GrpFTENPO.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblT_Maker_CD = CType(Me.GrpFTENPO.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblT_Maker_NM = CType(Me.GrpFTENPO.Controls(20), DataDynamics.ActiveReports.Label)
    End Sub
    ''' <summary>
    ''' The sections are declared WithEvents so that the Handles clauses below attach when
    ''' InitializeReport assigns them. Until then they are Nothing, and no Format handler can run.
    ''' </summary>
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHMAKER As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHHINBAN As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHSUB1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GrpFSUB1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GrpFHINBAN As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GrpFMAKER As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private lblTENPO As DataDynamics.ActiveReports.Label
    Private lblHH_TENPO_CD As DataDynamics.ActiveReports.Label
    Private lblHH_TENPO_NM As DataDynamics.ActiveReports.Label
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lbl13 As DataDynamics.ActiveReports.Label
    Private lblMAKER As DataDynamics.ActiveReports.Label
    Private lblHH_MAKER_CD As DataDynamics.ActiveReports.Label
    Private lblHH_MAKER_NM As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lblTENKI As DataDynamics.ActiveReports.Label
    Private lblH22 As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private txtHINBAN_CD As DataDynamics.ActiveReports.TextBox
    Private txtD_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtD_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtD_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtD_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtW_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtW_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtW_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtW_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtM_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtM_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtM_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtSUB2_CD As DataDynamics.ActiveReports.TextBox
    Private txtSUB2_NM As DataDynamics.ActiveReports.TextBox
    Private txtZD_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtZW_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtZM_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private lblD_Tenpo_CD As DataDynamics.ActiveReports.Label
    Private lblD_Tenpo_NM As DataDynamics.ActiveReports.Label
    Private lblD_Maker_CD As DataDynamics.ActiveReports.Label
    Private lblD_Maker_NM As DataDynamics.ActiveReports.Label
    Private txtSUB1_CD As DataDynamics.ActiveReports.TextBox
    Private txtSUB1_NM As DataDynamics.ActiveReports.TextBox
    Private Line3 As DataDynamics.ActiveReports.Line
    Private txtSD_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtSD_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtSD_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtSD_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtSZD_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtSW_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtSW_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtSW_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtSW_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtSZW_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtSM_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtSM_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtSM_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtSM_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtSZM_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private lblS_Tenpo_CD As DataDynamics.ActiveReports.Label
    Private lblS_Tenpo_NM As DataDynamics.ActiveReports.Label
    Private lblS_Maker_CD As DataDynamics.ActiveReports.Label
    Private lblS_Maker_NM As DataDynamics.ActiveReports.Label
    Private Line4 As DataDynamics.ActiveReports.Line
    Private txtHD_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtHD_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtHD_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtHD_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtHZD_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtHW_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtHW_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtHW_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtHW_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtHZW_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtHM_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtHM_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtHM_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtHM_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtHZM_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private Label As DataDynamics.ActiveReports.Label
    Private lblH_Tenpo_CD As DataDynamics.ActiveReports.Label
    Private lblH_Tenpo_nm As DataDynamics.ActiveReports.Label
    Private lblH_Maker_CD As DataDynamics.ActiveReports.Label
    Private lblH_Maker_NM As DataDynamics.ActiveReports.Label
    Private lblMaker_T As DataDynamics.ActiveReports.Label
    Private Line As DataDynamics.ActiveReports.Line
    Private txtMAKER_D_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_D_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_D_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_D_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_ZD_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_W_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_W_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_W_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_W_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_ZW_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_M_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_M_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_M_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_M_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_ZM_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private lblM_Tenpo_CD As DataDynamics.ActiveReports.Label
    Private lblM_Tenpo_NM As DataDynamics.ActiveReports.Label
    Private lblM_Maker_CD As DataDynamics.ActiveReports.Label
    Private lblM_Maker_NM As DataDynamics.ActiveReports.Label
    Private lblTenpo_T As DataDynamics.ActiveReports.Label
    Private txtTENPO_M_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_W_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_W_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_W_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_W_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_D_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_D_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_D_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_D_KOSU As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line
    Private txtTENPO_ZD_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_ZW_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_ZM_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private lblT_Tenpo_CD As DataDynamics.ActiveReports.Label
    Private lblT_Tenpo_NM As DataDynamics.ActiveReports.Label
    Private lblT_Maker_CD As DataDynamics.ActiveReports.Label
    Private lblT_Maker_NM As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Runs once before the first FetchData. It sets up page-number display, fills the header
    ''' condition labels, registers every unbound field that FetchData writes, resets the per-run
    ''' counters and sets the fields that stay the same for the whole report.
    ''' </summary>
    Private Sub RptMT2241_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize

        ' When gintIniTotalPage is 1, the per-page number box and its caption are hidden and
        ' Label6 is moved. txtTotalPage's running summary then spans the whole report instead of
        ' restarting.
        If gintIniTotalPage = 1 Then
            Label6.Left = 9.66
            txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            txtPage.Visible = False
            Label5.Visible = False
        End If

        '検索条件設定処理()
        Call sub検索条件設定処理()

        Dim i As Integer
        ' Entry 2 of gudt帳票ヘッダー項目Data supplies the store and maker captions. Its first name
        ' becomes the page-header store caption with ':' appended and the store-footer caption
        ' wrapped as '[name合計]'. Its second name is used the same way for the maker caption and
        ' the maker footer.
        i = 2  '店舗
        lblTENPO.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm1.Trim & ":"
        lblTenpo_T.Text = "[" & gudt帳票ヘッダー項目Data(i).mstrHeaderNm1.Trim & "合計]"
        lblMAKER.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm2.Trim & ":"
        lblMaker_T.Text = "[" & gudt帳票ヘッダー項目Data(i).mstrHeaderNm2.Trim & "合計]"

        ' Every field that this handler or FetchData assigns must be added here. A name used later
        ' without being added here would not exist in Fields when the value is set.
        Fields.Add("PGMID")
        Fields.Add("VER")
        Fields.Add("SEQ")
        Fields.Add("DATE")
        Fields.Add("TITLE")
        Fields.Add("H_TENPO_CD")   '店舗コード
        Fields.Add("H_TENPO_NM")   '店舗名称
        Fields.Add("H_MAKER_CD")      'メーカー
        Fields.Add("H_MAKER_NM")      'メーカー名
        Fields.Add("TENPO_KEY")
        Fields.Add("MAKER_KEY")
        Fields.Add("HINBAN_KEY")
        Fields.Add("SUB1_KEY")
        Fields.Add("TENPOMAKER_KEY")
        Fields.Add("HINBAN_CD")
        Fields.Add("HINBAN_NM")
        Fields.Add("SUB1_CD")
        Fields.Add("SUB1_NM")
        Fields.Add("SUB2_CD")
        Fields.Add("SUB2_NM")
        Fields.Add("D_KOSU")
        Fields.Add("D_KINGAKU")
        Fields.Add("D_KOUSEI")
        Fields.Add("D_ZENNEN")
        Fields.Add("W_KOSU")
        Fields.Add("W_KINGAKU")
        Fields.Add("W_KOUSEI")
        Fields.Add("W_ZENNEN")
        Fields.Add("M_KOSU")
        Fields.Add("M_KINGAKU")
        Fields.Add("M_KOUSEI")
        Fields.Add("M_ZENNEN")
        Fields.Add("ZD_KINGAKU")
        Fields.Add("ZW_KINGAKU")
        Fields.Add("ZM_KINGAKU")
        Fields.Add("TENPO_NM")
        Fields.Add("MAKER_NM")

        ' Resets the per-run state. Setting mint網掛 to 0 makes the first printed line white.
        mintInitFlag = 0
        mint網掛 = 0
        mintPage = 0
        mintGyo = 0
        mbln1LinePrint = True

        'フィールドへの出力は、以下のように行います!20020730!!!!!!!!!!!!!!!!!!!!
        Fields("PGMID").Value = gstrPGMID
        ' These five header fields are set once here and never reassigned by FetchData, so every
        ' page header shows the same program ID, version, sequence and title.
        Fields("VER").Value = gstrVER
        ' The '#######0' pattern prints the sequence with no separators or padding; for example,
        ' 42 prints as '42' and 0 prints as '0'.
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' The timestamp is taken once from Now, so every page shows when data initialization ran,
        ' not when that page was formatted. The text before the date pattern is printed as a fixed
        ' prefix.
        Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        Fields("TITLE").Value = gHeaderTitle
        ' Progress-bar maximum. FetchData writes the number of rows read so far to index 1 after
        ' each row.
        gcntFP.mcntFPintPbar(0) = mintDitailMax
    End Sub

    ''' <summary>
    ''' Called by the engine once per detail record. Once mintI passes the captured row count it
    ''' returns EOF. Otherwise it loads row mintI into the unbound fields and derives names from
    ''' code lookups. It then builds share and prior-year percentage strings for the day, week and
    ''' month, and advances mintI and the progress display.
    ''' </summary>
    Private Sub RptMT2241_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        Dim drwDitail As DataRow                        'レコード オブジェクト
        Dim astrKey(0) As Object
        Dim drwDetil2 As DataRow                        'レコード オブジェクト
        ' Rows 0 to mintDitailMax-1 are valid, so mintI reaching mintDitailMax ends the data. An
        ' empty table ends it on the first call, and no detail line is printed.
        If mintI > mintDitailMax - 1 Then
            eArgs.EOF = True
            Exit Sub
        End If
        drwDitail = gdtbMain.Rows(mintI)

        ' The key fields hold the raw codes as text. Store and maker codes go through '####0', so
        ' 7 becomes '7' with no padding. Item and SUB1 values are taken as-is with CStr.
        Fields("TENPO_KEY").Value = Format(drwDitail("TENPO"), "####0")
        Fields("MAKER_KEY").Value = Format(drwDitail("MAKER"), "####0")
        Fields("HINBAN_KEY").Value = CStr(drwDitail("HINBAN"))
        Fields("SUB1_KEY").Value = CStr(drwDitail("SUB1"))
        ' Store and maker are combined into one number, store × 1,000,000 + maker; for example,
        ' store 12 with maker 345 gives 12,000,345. The value changes whenever either part
        ' changes, as long as maker codes stay below 1,000,000. CLng keeps the all-stores code
        ' from overflowing: 99999 × 1,000,000 is 99,999,000,000, beyond the Integer range.
        Fields("TENPOMAKER_KEY").Value = CLng(drwDitail("TENPO")) * 1000000 + CLng(drwDitail("MAKER"))

        Fields("H_TENPO_CD").Value = Format(drwDitail("TENPO"), "####0")   '店舗コード
        ' Store code 99999 marks the all-stores total row. It gets a fixed name instead of a
        ' store-master lookup; Detail_Format hides the item-footer store code for it.
        If CInt(drwDitail("TENPO")) = 99999 Then
            Fields("H_TENPO_NM").Value = "全店舗合計"
            Fields("TENPO_NM").Value = "店舗合計"
        Else
            ' Store names come from FncTenpo_Nm_Get, which is called once for each of the two name
            ' fields. CInt requires the TENPO column to hold a number.
            Fields("H_TENPO_NM").Value = FncTenpo_Nm_Get(CInt(drwDitail("TENPO")))       '店舗名称
            Fields("TENPO_NM").Value = FncTenpo_Nm_Get(CInt(drwDitail("TENPO")))         '店舗名称
        End If

        Fields("H_MAKER_CD").Value = Format(drwDitail("MAKER"), "####0")      'メーカー
        ' The maker name is looked up twice in the same way, once for the page-header field and
        ' once for the field used in the body.
        Fields("H_MAKER_NM").Value = FncMAKER_Nm_Get(CInt(drwDitail("MAKER")))          'メーカー名
        Fields("MAKER_NM").Value = FncMAKER_Nm_Get(CInt(drwDitail("MAKER")))          'メーカー名

        Fields("HINBAN_CD").Value = CStr(drwDitail("HINBAN"))
        ' The item name lookup needs both the maker code and the item code, so the same item code
        ' can resolve to different names under different makers.
        Fields("HINBAN_NM").Value = gFnc品番名称取得(CInt(drwDitail("MAKER")), CStr(drwDitail("HINBAN")))

        '小計合計時に使用するフィールドデータ編集
        lblHH_TENPO_CD.Text = lblD_Tenpo_CD.Text
        ' The page-header lblHH_* labels are overwritten here and in every footer's Format
        ' handler, so a page header shows whatever the last of these wrote. Here they receive what
        ' the detail labels still show, which is the previously formatted line, because this row
        ' is formatted only after FetchData returns.
        lblHH_TENPO_NM.Text = lblD_Tenpo_NM.Text
        lblHH_MAKER_CD.Text = lblD_Maker_CD.Text
        lblHH_MAKER_NM.Text = lblD_Maker_NM.Text

        ' gintRbnFlag1 picks the sub-breakdown. Values 1 and 2 leave SUB1 blank and put the COLOR
        ' columns or the SIZE columns into SUB2. Value 3 puts COLOR in SUB1 and SIZE in SUB2, and
        ' value 4 swaps them. Any other value assigns none of the four SUB fields for this row.
        Select Case gintRbnFlag1
            Case 1
                Fields("SUB1_CD").Value = ""
                Fields("SUB1_NM").Value = ""
                Fields("SUB2_CD").Value = Format(CInt(drwDitail("COLOR")), "####0")
                Fields("SUB2_NM").Value = CStr(drwDitail("COLORNM"))
            Case 2
                Fields("SUB1_CD").Value = ""
                Fields("SUB1_NM").Value = ""
                Fields("SUB2_CD").Value = Format(CInt(drwDitail("SIZE")), "####0")
                Fields("SUB2_NM").Value = CStr(drwDitail("SIZENM"))
            Case 3
                Fields("SUB1_CD").Value = Format(CInt(drwDitail("COLOR")), "####0")   'カラー
                Fields("SUB1_NM").Value = CStr(drwDitail("COLORNM"))
                Fields("SUB2_CD").Value = Format(CInt(drwDitail("SIZE")), "####0")
                Fields("SUB2_NM").Value = CStr(drwDitail("SIZENM"))
            Case 4
                Fields("SUB1_CD").Value = Format(CInt(drwDitail("SIZE")), "####0")
                Fields("SUB1_NM").Value = CStr(drwDitail("SIZENM"))  'サイズ
                Fields("SUB2_CD").Value = Format(CInt(drwDitail("COLOR")), "####0")   'カラー
                Fields("SUB2_NM").Value = CStr(drwDitail("COLORNM"))
        End Select

        ' Amounts are formatted as '###,###,##0'; for example, 1234567 becomes '1,234,567' and 0
        ' becomes '0'. Detail_Format and the footers later parse these strings back with CDec, so
        ' the format must stay parseable as a number.
        Fields("D_KOSU").Value = Format(drwDitail("D_KOSU"), "###,###,##0")
        Fields("D_KINGAKU").Value = Format(drwDitail("D_URKEI"), "###,###,##0")
        Fields("ZD_KINGAKU").Value = Format(drwDitail("ZD_URKEI"), "###,###,##0")

        ' gdtbTenpoTotal is searched through Rows.Find, so it needs a one-column primary key on
        ' the store code; Find throws without one. The all-stores row is found under 99999 like
        ' any other store.
        astrKey(0) = drwDitail("TENPO")
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)
        If drwDetil2 Is Nothing Then
            Fields("D_KOUSEI").Value = ""
        Else
            ' Share = row amount ÷ store total × 100; for example, 2,500 against 10,000 gives
            ' '25.00%'. It is blank when the store has no total row or either amount is 0, which
            ' also avoids a Decimal division by zero. Negative amounts still produce a negative
            ' percentage here.
            If CDec(drwDitail("D_URKEI")) = 0 Or CDec(drwDetil2("D_URKEI")) = 0 Then
                Fields("D_KOUSEI").Value = ""
            Else
                Fields("D_KOUSEI").Value = Format(CDec(drwDitail("D_URKEI")) / CDec(drwDetil2("D_URKEI")) * 100, "###0.00") & "%"
            End If
        End If

        ' Prior-year ratio = current amount ÷ prior amount × 100; for example, 12,000 against
        ' 10,000 gives '120.00%'. It is blank when either amount is 0.
        If CDec(drwDitail("D_URKEI")) = 0 Or CDec(drwDitail("ZD_URKEI")) = 0 Then
            Fields("D_ZENNEN").Value = ""
        Else
            Fields("D_ZENNEN").Value = Format(CDec(drwDitail("D_URKEI")) / CDec(drwDitail("ZD_URKEI")) * 100, "###0.00") & "%"
        End If

        ' The week columns repeat the day steps with the W_ columns, and the store total row is
        ' searched again with the same key.
        Fields("W_KOSU").Value = Format(drwDitail("W_KOSU"), "###,###,##0")
        Fields("W_KINGAKU").Value = Format(drwDitail("W_URKEI"), "###,###,##0")
        Fields("ZW_KINGAKU").Value = Format(drwDitail("ZW_URKEI"), "###,###,##0")
        astrKey(0) = drwDitail("TENPO")
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)
        If drwDetil2 Is Nothing Then
            Fields("W_KOUSEI").Value = ""
        Else
            If CDec(drwDitail("W_URKEI")) = 0 Or CDec(drwDetil2("W_URKEI")) = 0 Then
                Fields("W_KOUSEI").Value = ""
            Else
                Fields("W_KOUSEI").Value = Format(CDec(drwDitail("W_URKEI")) / CDec(drwDetil2("W_URKEI")) * 100, "###0.00") & "%"
            End If
        End If
        If CDec(drwDitail("W_URKEI")) = 0 Or CDec(drwDitail("ZW_URKEI")) = 0 Then
            Fields("W_ZENNEN").Value = ""
        Else
            Fields("W_ZENNEN").Value = Format(CDec(drwDitail("W_URKEI")) / CDec(drwDitail("ZW_URKEI")) * 100, "###0.00") & "%"
        End If

        ' The month columns repeat the same steps with the M_ columns. Share and prior-year values
        ' come from M_URKEI and ZM_URKEI in the same way.
        Fields("M_KOSU").Value = Format(drwDitail("M_KOSU"), "###,###,##0")
        Fields("M_KINGAKU").Value = Format(drwDitail("M_URKEI"), "###,###,##0")
        Fields("ZM_KINGAKU").Value = Format(drwDitail("ZM_URKEI"), "###,###,##0")
        astrKey(0) = drwDitail("TENPO")
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)
        If drwDetil2 Is Nothing Then
            Fields("M_KOUSEI").Value = ""
        Else
            If CDec(drwDitail("M_URKEI")) = 0 Or CDec(drwDetil2("M_URKEI")) = 0 Then
                Fields("M_KOUSEI").Value = ""
            Else
                Fields("M_KOUSEI").Value = Format(CDec(drwDitail("M_URKEI")) / CDec(drwDetil2("M_URKEI")) * 100, "###0.00") & "%"
            End If
        End If

        If CDec(drwDitail("M_URKEI")) = 0 Or CDec(drwDitail("ZM_URKEI")) = 0 Then
            Fields("M_ZENNEN").Value = ""
        Else
            Fields("M_ZENNEN").Value = Format(CDec(drwDitail("M_URKEI")) / CDec(drwDitail("ZM_URKEI")) * 100, "###0.00") & "%"
        End If

        ' mintI advances only after every field has been set, so an exception above leaves it
        ' pointing at the row that failed.
        mintI = mintI + 1
        ' The progress position is the count of rows read so far; for example, 3 after the third
        ' row of 10.
        gcntFP.mcntFPintPbar(1) = mintI
        gcntFP.cntsubFP_Disp(6)

        'データが存在する場合はこの行を追加
        eArgs.EOF = False '帳票印刷を続行

    End Sub

    ''' <summary>
    ''' Runs after FetchData has loaded a row and the detail controls show it. It records the row's
    ''' store for the footers, hides lines with no current quantities or amounts, adds a navigation
    ''' bookmark and alternates the background colour.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Visible is reset first because the same section object is reused for every row. Without
        ' the reset, a hidden previous line would keep this one hidden too.
        Detail.Visible = True
        ' The group footers that follow take their shares against the store of this row, and the
        ' item footer hides its store code for the all-stores rows. FetchData has already read the
        ' next row when they are formatted.
        mintTenpo = CInt(lblD_Tenpo_CD.Text)
        ' The assignment above needs the detail store label to hold digits; an empty or
        ' non-numeric label makes CInt throw.
        lblH_Tenpo_CD.Visible = mintTenpo <> 99999
        ' A line is hidden only when all six current quantities and amounts parse to 0. Prior-year
        ' amounts are not checked, so a line with only prior-year sales is hidden. And does not
        ' short-circuit, so all six boxes are parsed every time, and any non-numeric text throws.
        If CDec(txtD_KOSU.Text) = 0 And CDec(txtW_KOSU.Text) = 0 And CDec(txtM_KOSU.Text) = 0 _
            And CDec(txtD_KINGAKU.Text) = 0 And CDec(txtW_KINGAKU.Text) = 0 And CDec(txtM_KINGAKU.Text) = 0 Then
            Detail.Visible = False
        End If
        ' Each backslash starts a nested level in the bookmark tree: store, then maker, then item.
        ' For example: '(caption:12)name\(caption:345)name\(品番:A100)'. Hidden lines still add
        ' their bookmark.
        Detail.AddBookmark("(" & lblTENPO.Text.Trim & lblD_Tenpo_CD.Text & ")" & lblD_Tenpo_NM.Text & _
                           "\" & "(" & lblMAKER.Text.Trim & lblD_Maker_CD.Text & ")" & lblD_Maker_NM.Text & _
                           "\" & "(品番:" & txtHINBAN_CD.Text & ")")

        ' The counter's parity chooses the colour: 0 gives white and 1 gives WhiteSmoke. The
        ' counter also advances for hidden lines, so shading follows fetched rows, and a footer
        ' reset decides the colour of the next group's first line.
        If mint網掛 Mod 2 = 0 Then
            Detail.BackColor = Color.White
        Else
            Detail.BackColor = Color.WhiteSmoke
        End If
        mint網掛 = mint網掛 + 1
    End Sub

    ''' <summary>
    ''' Maker footer. It copies its store and maker labels into the page-header lblHH_* labels, then
    ''' computes share and prior-year percentages for the day, week and month. The inputs are the
    ''' totals its boxes show when it is formatted. Finally it resets shading so the next group
    ''' starts white.
    ''' </summary>
    Private Sub GrpFMAKER_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFMAKER.Format
        '小合計
        Dim drwDetil2 As DataRow
        Dim astrKey(0) As Object

        lblHH_TENPO_CD.Text = lblM_Tenpo_CD.Text
        lblHH_TENPO_NM.Text = lblM_Tenpo_NM.Text
        lblHH_MAKER_CD.Text = lblM_Maker_CD.Text
        lblHH_MAKER_NM.Text = lblM_Maker_NM.Text

        ' The current store is the store of the group's last row (see Detail_Format).
        astrKey(0) = mintTenpo
        ' The share is blank when the store has no total row; otherwise it uses the same ×100
        ' formula and zero checks as the detail, applied to the maker total. For example, 40,000
        ' against a store total of 160,000 gives '25.00%'.
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)
        If drwDetil2 Is Nothing Then
            txtMAKER_D_KOUSEI.Text = ""
        Else
            If CDec(txtMAKER_D_KINGAKU.Text) = 0 Or CDec(drwDetil2("D_URKEI")) = 0 Then
                txtMAKER_D_KOUSEI.Text = ""
            Else
                txtMAKER_D_KOUSEI.Text = Format(CDec(txtMAKER_D_KINGAKU.Text) / CDec(drwDetil2("D_URKEI")) * 100, "###0.00") & "%"
            End If
        End If
        ' Prior-year ratio for the maker: current total ÷ prior total × 100, blank if either is 0.
        ' Both values are parsed from box text, so they must read as numbers.
        If CDec(txtMAKER_D_KINGAKU.Text) = 0 Or CDec(txtMAKER_ZD_KINGAKU.Text) = 0 Then
            txtMAKER_D_ZENNEN.Text = ""
        Else
            txtMAKER_D_ZENNEN.Text = Format(CDec(txtMAKER_D_KINGAKU.Text) / CDec(txtMAKER_ZD_KINGAKU.Text) * 100, "###0.00") & "%"
        End If
        ' The week share repeats the lookup with the same mintTenpo key and uses W_URKEI from the
        ' store total row.
        astrKey(0) = mintTenpo
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)
        If drwDetil2 Is Nothing Then
            txtMAKER_W_KOUSEI.Text = ""
        Else
            If CDec(txtMAKER_W_KINGAKU.Text) = 0 Or CDec(drwDetil2("W_URKEI")) = 0 Then
                txtMAKER_W_KOUSEI.Text = ""
            Else
                txtMAKER_W_KOUSEI.Text = Format(CDec(txtMAKER_W_KINGAKU.Text) / CDec(drwDetil2("W_URKEI")) * 100, "###0.00") & "%"
            End If
        End If
        If CDec(txtMAKER_W_KINGAKU.Text) = 0 Or CDec(txtMAKER_ZW_KINGAKU.Text) = 0 Then
            txtMAKER_W_ZENNEN.Text = ""
        Else
            txtMAKER_W_ZENNEN.Text = Format(CDec(txtMAKER_W_KINGAKU.Text) / CDec(txtMAKER_ZW_KINGAKU.Text) * 100, "###0.00") & "%"
        End If
        ' The month share repeats the lookup again and uses M_URKEI.
        astrKey(0) = mintTenpo
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)
        If drwDetil2 Is Nothing Then
            txtMAKER_M_KOUSEI.Text = ""
        Else
            If CDec(txtMAKER_M_KINGAKU.Text) = 0 Or CDec(drwDetil2("M_URKEI")) = 0 Then
                txtMAKER_M_KOUSEI.Text = ""
            Else
                txtMAKER_M_KOUSEI.Text = Format(CDec(txtMAKER_M_KINGAKU.Text) / CDec(drwDetil2("M_URKEI")) * 100, "###0.00") & "%"
            End If
        End If
        If CDec(txtMAKER_M_KINGAKU.Text) = 0 Or CDec(txtMAKER_ZM_KINGAKU.Text) = 0 Then
            txtMAKER_M_ZENNEN.Text = ""
        Else
            txtMAKER_M_ZENNEN.Text = Format(CDec(txtMAKER_M_KINGAKU.Text) / CDec(txtMAKER_ZM_KINGAKU.Text) * 100, "###0.00") & "%"
        End If
        ' Reset to 0 so the first detail line after a maker footer is white.
        mint網掛 = 0
    End Sub
    ''' <summary>
    ''' Store footer. It follows the same steps as the maker footer, but every share is taken
    ''' against the all-stores row, so it shows the store's portion of the whole. For the all-stores
    ''' group, the share is 100.00% when its totals equal that row's values.
    ''' </summary>
    Private Sub GrpFTENPO_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFTENPO.Format
        '中小計
        Dim drwDetil2 As DataRow
        Dim astrKey(0) As Object

        lblHH_TENPO_CD.Text = lblT_Tenpo_CD.Text
        lblHH_TENPO_NM.Text = lblT_Tenpo_NM.Text
        lblHH_MAKER_CD.Text = lblT_Maker_CD.Text
        lblHH_MAKER_NM.Text = lblT_Maker_NM.Text

        ' The key here is the fixed all-stores code, unlike the item, SUB1 and maker footers,
        ' which use mintTenpo. For example, a store total of 30,000 against 120,000 for all stores
        ' gives '25.00%'.
        astrKey(0) = 99999
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)
        If drwDetil2 Is Nothing Then
            txtTENPO_D_KOUSEI.Text = ""
        Else
            If CDec(txtTENPO_D_KINGAKU.Text) = 0 Or CDec(drwDetil2("D_URKEI")) = 0 Then
                txtTENPO_D_KOUSEI.Text = ""
            Else
                txtTENPO_D_KOUSEI.Text = Format(CDec(txtTENPO_D_KINGAKU.Text) / CDec(drwDetil2("D_URKEI")) * 100, "###0.00") & "%"
            End If
        End If

        ' Prior-year ratio for the store: current total ÷ prior total × 100, blank when either is
        ' 0.
        If CDec(txtTENPO_D_KINGAKU.Text) = 0 Or CDec(txtTENPO_ZD_KINGAKU.Text) = 0 Then
            txtTENPO_D_ZENNEN.Text = ""
        Else
            txtTENPO_D_ZENNEN.Text = Format(CDec(txtTENPO_D_KINGAKU.Text) / CDec(txtTENPO_ZD_KINGAKU.Text) * 100, "###0.00") & "%"
        End If

        astrKey(0) = 99999
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)
        If drwDetil2 Is Nothing Then
            txtTENPO_W_KOUSEI.Text = ""
        Else
            If CDec(txtTENPO_W_KINGAKU.Text) = 0 Or CDec(drwDetil2("W_URKEI")) = 0 Then
                txtTENPO_W_KOUSEI.Text = ""
            Else
                txtTENPO_W_KOUSEI.Text = Format(CDec(txtTENPO_W_KINGAKU.Text) / CDec(drwDetil2("W_URKEI")) * 100, "###0.00") & "%"
            End If
        End If
        If CDec(txtTENPO_W_KINGAKU.Text) = 0 Or CDec(txtTENPO_ZW_KINGAKU.Text) = 0 Then
            txtTENPO_W_ZENNEN.Text = ""
        Else
            txtTENPO_W_ZENNEN.Text = Format(CDec(txtTENPO_W_KINGAKU.Text) / CDec(txtTENPO_ZW_KINGAKU.Text) * 100, "###0.00") & "%"
        End If

        astrKey(0) = 99999
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)
        If drwDetil2 Is Nothing Then
            txtTENPO_M_KOUSEI.Text = ""
        Else
            If CDec(txtTENPO_M_KINGAKU.Text) = 0 Or CDec(drwDetil2("M_URKEI")) = 0 Then
                txtTENPO_M_KOUSEI.Text = ""
            Else
                txtTENPO_M_KOUSEI.Text = Format(CDec(txtTENPO_M_KINGAKU.Text) / CDec(drwDetil2("M_URKEI")) * 100, "###0.00") & "%"
            End If
        End If
        If CDec(txtTENPO_M_KINGAKU.Text) = 0 Or CDec(txtTENPO_ZM_KINGAKU.Text) = 0 Then
            txtTENPO_M_ZENNEN.Text = ""
        Else
            txtTENPO_M_ZENNEN.Text = Format(CDec(txtTENPO_M_KINGAKU.Text) / CDec(txtTENPO_ZM_KINGAKU.Text) * 100, "###0.00") & "%"
        End If
        ' Reset to 0 so the next store's first line is white.
        mint網掛 = 0
    End Sub
    ''' <summary>
    ''' Shows weather text for the store on this page. It clears lblTENKI first, so a page without a
    ''' lookup result shows nothing. Unless the item footer's store code reads 99999, it loads
    ''' gobjEigyo with company, store and date, and shows the returned name when the lookup returns
    ''' True.
    ''' </summary>
    Private Sub PageHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageHeader.Format
        lblTENKI.Text = ""

        ' CInt needs lblH_Tenpo_CD to hold digits when the header is formatted. The label's text
        ' is read even while it is hidden, because Detail_Format changes only its Visible
        ' property.
        If CInt(lblH_Tenpo_CD.Text) <> 99999 Then
            With gobjEigyo
                .mintKAISYA = gintIni会社
                .mintTENPO = CInt(lblH_Tenpo_CD.Text)
                ' The date comes from lblH4, which sub検索条件設定処理 copies from the form's start-date
                ' box, with '/' removed; for example, '2004/01/15' becomes 20040115. Any other
                ' separator or extra text makes CInt fail.
                .mintYMD = CInt(Replace(lblH4.Text, "/", ""))
                ' 天気取得
                If .Fnc日付_３天気名称() = True Then
                    lblTENKI.Text = "天候" & " : " & .mstrTENKINM1
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' SUB1 footer. It copies its labels into lblHH_*, decides whether it is visible, then fills
    ''' the share and prior-year percentages. It finally sets the shading counter to 1.
    ''' </summary>
    Private Sub GrpFSUB1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFSUB1.Format

        '中分類の小計
        '小計の項目内容をセット
        lblHH_TENPO_CD.Text = lblS_Tenpo_CD.Text
        lblHH_TENPO_NM.Text = lblS_Tenpo_NM.Text
        lblHH_MAKER_CD.Text = lblS_Maker_CD.Text
        lblHH_MAKER_NM.Text = lblS_Maker_NM.Text

        ' The footer is hidden for gintRbnFlag1 1 and 2, where FetchData leaves SUB1 blank, and
        ' also when all six totals are 0. The percentages below are still computed while it is
        ' hidden.
        GrpFSUB1.Visible = True
        Select Case gintRbnFlag1
            Case 1, 2
                GrpFSUB1.Visible = False
        End Select

        If CDec(txtSD_KOSU.Text) = 0 And CDec(txtSW_KOSU.Text) = 0 And CDec(txtSM_KOSU.Text) = 0 _
            And CDec(txtSD_KINGAKU.Text) = 0 And CDec(txtSW_KINGAKU.Text) = 0 And CDec(txtSM_KINGAKU.Text) = 0 Then
            GrpFSUB1.Visible = False
        End If

        Dim astrKey(0) As Object

        ' The three share boxes are cleared first, so a skipped value shows blank instead of the
        ' previous group's figure.
        txtSD_KOUSEI.Text = "" : txtSW_KOUSEI.Text = "" : txtSM_KOUSEI.Text = ""
        astrKey(0) = mintTenpo
        Dim drwDetil2 As DataRow
        'データキー作成（データテーブルキー順）

        '検索

        'キーをセットし検索
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)

        ' If the store has no total row, all three shares stay blank.
        If drwDetil2 Is Nothing Then

        Else
            ' Unlike the detail, maker and store code, here an amount ≤ 0 leaves the box blank, so
            ' negative totals show no percentage. The '0.00%' format multiplies by 100 itself:
            ' 2,500 ÷ 10,000 = 0.25 prints '25.00%', the same as the ×100 form used elsewhere for
            ' positive values.
            If CDec(txtSD_KINGAKU.Text) <= 0 Or CDec(drwDetil2("D_URKEI")) <= 0 Then

            Else
                txtSD_KOUSEI.Text = Format(CDec(txtSD_KINGAKU.Text) / CDec(drwDetil2("D_URKEI")), "0.00%")

            End If
            If CDec(txtSW_KINGAKU.Text) <= 0 Or CDec(drwDetil2("W_URKEI")) <= 0 Then

            Else
                txtSW_KOUSEI.Text = Format(CDec(txtSW_KINGAKU.Text) / CDec(drwDetil2("W_URKEI")), "0.00%")

            End If
            If CDec(txtSM_KINGAKU.Text) <= 0 Or CDec(drwDetil2("M_URKEI")) <= 0 Then
            Else
                txtSM_KOUSEI.Text = Format(CDec(txtSM_KINGAKU.Text) / CDec(drwDetil2("M_URKEI")), "0.00%")
            End If
        End If


        ' The prior-year boxes are cleared for the same reason as the share boxes above.
        txtSD_ZENNEN.Text = "" : txtSW_ZENNEN.Text = "" : txtSM_ZENNEN.Text = ""

        ' The prior-year ratio has no ×100 because the percent format scales it: 12,000 ÷ 10,000 =
        ' 1.2 prints '120.00%'.
        If CDec(txtSD_KINGAKU.Text) <= 0 Or CDec(txtSZD_KINGAKU.Text) <= 0 Then
        Else
            txtSD_ZENNEN.Text = Format(CDec(txtSD_KINGAKU.Text) / CDec(txtSZD_KINGAKU.Text), "0.00%")
        End If

        If CDec(txtSW_KINGAKU.Text) <= 0 Or CDec(txtSZW_KINGAKU.Text) <= 0 Then
        Else
            txtSW_ZENNEN.Text = Format(CDec(txtSW_KINGAKU.Text) / CDec(txtSZW_KINGAKU.Text), "0.00%")
        End If

        If CDec(txtSM_KINGAKU.Text) <= 0 Or CDec(txtSZM_KINGAKU.Text) <= 0 Then
        Else
            txtSM_ZENNEN.Text = Format(CDec(txtSM_KINGAKU.Text) / CDec(txtSZM_KINGAKU.Text), "0.00%")
        End If
        ' Set to 1, not 0, so the line after a SUB1 footer is WhiteSmoke.
        mint網掛 = 1
    End Sub
    ''' <summary>
    ''' Item footer. It does the same calculations as the SUB1 footer against mintTenpo's store
    ''' total, with ≤ 0 giving blank. It changes neither its own visibility nor the shading counter,
    ''' so line colours carry on across item groups.
    ''' </summary>
    Private Sub GrpFHINBAN_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFHINBAN.Format

        lblHH_TENPO_CD.Text = lblH_Tenpo_CD.Text
        lblHH_TENPO_NM.Text = lblH_Tenpo_nm.Text
        lblHH_MAKER_CD.Text = lblH_Maker_CD.Text
        lblHH_MAKER_NM.Text = lblH_Maker_NM.Text

        Dim astrKey(0) As Object

        ' All six percentage boxes are cleared before they are computed, so a skipped value never
        ' shows the previous item's figure.
        txtHD_KOUSEI.Text = "" : txtHW_KOUSEI.Text = "" : txtHM_KOUSEI.Text = ""
        ' mintTenpo holds the store of the last detail line formatted before this footer.
        astrKey(0) = mintTenpo
        Dim drwDetil2 As DataRow
        'データキー作成（データテーブルキー順）

        '検索

        'キーをセットし検索
        drwDetil2 = gdtbTenpoTotal.Rows.Find(astrKey)

        If drwDetil2 Is Nothing Then

        Else
            If CDec(txtHD_KINGAKU.Text) <= 0 Or CDec(drwDetil2("D_URKEI")) <= 0 Then

            Else
                txtHD_KOUSEI.Text = Format(CDec(txtHD_KINGAKU.Text) / CDec(drwDetil2("D_URKEI")), "0.00%")

            End If
            If CDec(txtHW_KINGAKU.Text) <= 0 Or CDec(drwDetil2("W_URKEI")) <= 0 Then

            Else
                txtHW_KOUSEI.Text = Format(CDec(txtHW_KINGAKU.Text) / CDec(drwDetil2("W_URKEI")), "0.00%")

            End If
            If CDec(txtHM_KINGAKU.Text) <= 0 Or CDec(drwDetil2("M_URKEI")) <= 0 Then
            Else
                txtHM_KOUSEI.Text = Format(CDec(txtHM_KINGAKU.Text) / CDec(drwDetil2("M_URKEI")), "0.00%")
            End If
        End If


        txtHD_ZENNEN.Text = "" : txtHW_ZENNEN.Text = "" : txtHM_ZENNEN.Text = ""

        ' Prior-year ratio through the percent format, e.g. 9,000 ÷ 12,000 = 0.75 prints '75.00%'.
        If CDec(txtHD_KINGAKU.Text) <= 0 Or CDec(txtHZD_KINGAKU.Text) <= 0 Then
        Else
            txtHD_ZENNEN.Text = Format(CDec(txtHD_KINGAKU.Text) / CDec(txtHZD_KINGAKU.Text), "0.00%")
        End If

        If CDec(txtHW_KINGAKU.Text) <= 0 Or CDec(txtHZW_KINGAKU.Text) <= 0 Then
        Else
            txtHW_ZENNEN.Text = Format(CDec(txtHW_KINGAKU.Text) / CDec(txtHZW_KINGAKU.Text), "0.00%")
        End If

        If CDec(txtHM_KINGAKU.Text) <= 0 Or CDec(txtHZM_KINGAKU.Text) <= 0 Then
        Else
            txtHM_ZENNEN.Text = Format(CDec(txtHM_KINGAKU.Text) / CDec(txtHZM_KINGAKU.Text), "0.00%")
        End If

    End Sub
    ''' <summary>
    ''' Fills the page-header condition area. It collects the active print-range conditions into a
    ''' table, sorts them by POSY and places them into the numbered label slots. Then it sets the
    ''' radio-box captions, the column-header captions and the code-box visibility for the chosen
    ''' breakdown.
    ''' </summary>
    Private Sub sub検索条件設定処理()
        Dim OUT_dtb検索条件 As DataTable
        Dim wdtb検索条件 As DataTable
        Dim intJ As Integer
        ' Sorting by POSY means a condition's slot on the page follows its POSY rank, not its
        ' kind.
        Dim strOrderBy As String = " POSY " 'タイトル位置でソート

        wdtb検索条件 = New DataTable 'テーブル定義
        subdtbTilet_New_Set(wdtb検索条件)

        ' intJ starts at -1 and Sub検索条件格納 adds 1 per row, so it ends as the last row index, or
        ' stays -1 when no condition is active.
        intJ = -1
        Call Sub検索条件格納(wdtb検索条件, intJ)

        Dim dtv As DataView
        Dim drv As DataRowView
        'ソート処理
        dtv = wdtb検索条件.DefaultView
        OUT_dtb検索条件 = wdtb検索条件.Clone '構造コピー
        'ソート条件設定
        dtv.Sort = strOrderBy
        '最終検索実行
        For Each drv In dtv
            OUT_dtb検索条件.ImportRow(drv.Row)
        Next
        wdtb検索条件.Clear()
        wdtb検索条件 = OUT_dtb検索条件


        ' Passing intJ as the last index works because the sorted copy holds exactly the rows that
        ' were counted.
        Call Sub検索条件設定(wdtb検索条件, intJ)

        wdtb検索条件 = Nothing

        ' For each of radio-box groups 2, 1 and 3 whose mintFlag is 1, the matching label is shown
        ' with the group name, two spaces and the caption of the chosen option 1 to 8. An option
        ' outside 1 to 8 leaves the label visible with its layout text.
        With gudtラジオボックス項目Data(2)
            If .mintFlag = 1 Then
                lbl11.Visible = True
                Select Case gintRbn2_Type
                    Case 1 : lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm1
                    Case 2 : lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm2
                    Case 3 : lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm3
                    Case 4 : lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm4
                    Case 5 : lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm5
                    Case 6 : lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm6
                    Case 7 : lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm7
                    Case 8 : lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm8

                End Select
            End If
        End With
        With gudtラジオボックス項目Data(1)
            If .mintFlag = 1 Then
                lbl12.Visible = True
                Select Case gintRbn1_Type
                    Case 1 : lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm1
                    Case 2 : lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm2
                    Case 3 : lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm3
                    Case 4 : lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm4
                    Case 5 : lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm5
                    Case 6 : lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm6
                    Case 7 : lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm7
                    Case 8 : lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm8

                End Select
            End If
        End With
        With gudtラジオボックス項目Data(3)
            If .mintFlag = 1 Then
                lbl13.Visible = True
                Select Case gintRbn3_Type
                    Case 1 : lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm1
                    Case 2 : lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm2
                    Case 3 : lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm3
                    Case 4 : lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm4
                    Case 5 : lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm5
                    Case 6 : lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm6
                    Case 7 : lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm7
                    Case 8 : lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm8

                End Select
            End If
        End With

        ' Column and period captions come from entry 1. lblH4 receives the raw start-date text,
        ' which PageHeader_Format later converts to a number for the weather lookup.
        With gudt帳票ヘッダー項目Data(1)
            lblH1.Text = .mstrHeaderNm1 '表示件数：
            lblH2.Text = .mstrHeaderNm2 '表示順：
            lblH3.Text = .mstrHeaderNm3 '日付：
            lblH4.Text = gFrmプリント範囲.txt日付From.Text                    '日付From 20021101
            ' '0000/00/00' turns an integer date such as 20040105 into '2004/01/05', and the start
            ' and end dates are joined with '-'.
            lblH5.Text = Format(gobj日付管理.mintStart週日付, "0000/00/00") & "-" & Format(gobj日付管理.mintEnd週日付, "0000/00/00")    '前年同週 20040101
            lblH6.Text = Format(gobj日付管理.mintStart月日付, "0000/00/00") & "-" & Format(gobj日付管理.mintEnd月日付, "0000/00/00")    '前年同月 20040101
            lblH9.Text = .mstrHeaderNm9 '項目：年間
            lblH10.Text = .mstrHeaderNm10 '年間数量
            lblH11.Text = .mstrHeaderNm11 '年間金額
            lblH12.Text = .mstrHeaderNm12 '年間構成比
            lblH13.Text = .mstrHeaderNm13 '年間前年比
            lblH14.Text = .mstrHeaderNm14 '年間前年同曜日比較
            lblH15.Text = .mstrHeaderNm15 '週間数量
            lblH16.Text = .mstrHeaderNm16 '週間金額
            lblH17.Text = .mstrHeaderNm17 '週間構成比
            lblH18.Text = .mstrHeaderNm18 '週間前年比
            lblH19.Text = .mstrHeaderNm19 '月間数量
            lblH20.Text = .mstrHeaderNm20 '月間金額
        End With
        With gudt帳票ヘッダー項目Data(2)
            lblH21.Text = .mstrHeaderNm3 'ソート１条件：
        End With

        ' gintRbnFlag1 sets the SUB1 and SUB2 column captions to match what FetchData puts into
        ' those fields. For 1 and 2 the SUB1 caption is empty because SUB1 is left blank.
        With gudt帳票ヘッダー項目Data(2)
            Select Case gintRbnFlag1
                Case 1
                    lblH22.Text = ""
                    lblH23.Text = .mstrHeaderNm4 'ソート２条件：カラー
                    '開始コードが1,終了コードが999,有効フラグが「０」の場合
                    If gintCOLOR_Type = 1 Then
                        '帳票上コード項目は非表示
                        txtSUB2_CD.Visible = False
                    End If
                Case 2
                    lblH22.Text = ""
                    lblH23.Text = .mstrHeaderNm5 'ソート２条件：サイズ
                    '開始コードが1,終了コードが999,有効フラグが「０」の場合
                    If gintSIZE_Type = 1 Then
                        '帳票上コード項目は非表示
                        txtSUB2_CD.Visible = False
                    End If
                Case 3
                    lblH22.Text = .mstrHeaderNm4 'ソート２条件：カラー
                    lblH23.Text = .mstrHeaderNm5 'ソート２条件：サイズ
                    '開始コードが1,終了コードが999,有効フラグが「０」の場合
                    If gintCOLOR_Type = 1 Then
                        '帳票上コード項目は非表示
                        txtSUB1_CD.Visible = False
                    End If
                    '開始コードが1,終了コードが999,有効フラグが「０」の場合
                    If gintSIZE_Type = 1 Then
                        '帳票上コード項目は非表示
                        txtSUB2_CD.Visible = False
                    End If
                Case 4
                    lblH22.Text = .mstrHeaderNm5 'ソート２条件：サイズ
                    lblH23.Text = .mstrHeaderNm4 'ソート２条件：カラー
                    '開始コードが1,終了コードが999,有効フラグが「０」の場合
                    If gintSIZE_Type = 1 Then
                        '帳票上コード項目は非表示
                        txtSUB1_CD.Visible = False
                    End If
                    '開始コードが1,終了コードが999,有効フラグが「０」の場合
                    If gintCOLOR_Type = 1 Then
                        '帳票上コード項目は非表示
                        txtSUB2_CD.Visible = False
                    End If
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Defines the five columns of the condition table. The defaults matter: a row whose TO and
    ''' TOFLAG are never assigned gets '' and 0, so Sub検索条件設定 can convert TOFLAG with CInt and keeps
    ''' the range labels hidden. It must run on a table with no columns, because adding an existing
    ''' column name throws.
    ''' </summary>
    Private Sub subdtbTilet_New_Set(ByRef dtbtitle As DataTable) '検索条件用データテーブルのレイアウトを作る
        dtbtitle.Clear()
        dtbtitle.Columns.Add("NAME", GetType(String))
        dtbtitle.Columns.Add("POSY", GetType(Integer))
        dtbtitle.Columns.Add("FROM", GetType(String))
        ' The column is named 'To' while the rows write 'TO'. DataRow lookup by name falls back to
        ' a case-insensitive match when only one column fits, so both names reach this column.
        dtbtitle.Columns.Add("To", GetType(String))
        dtbtitle.Columns.Add("TOFLAG", GetType(Integer))
        dtbtitle.Columns("NAME").DefaultValue = ""
        dtbtitle.Columns("POSY").DefaultValue = 0
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0
    End Sub

    ''' <summary>
    ''' Walks item slots 1 to 23 of the print-range form and appends one row per active condition.
    ''' Each row holds the POSY, the name without '*', the from and to text, and the to-flag. Flag 1
    ''' adds a normal row. For slots 1, 6, 7, 8 and 19, flag 10 or 11 adds a row with no range. intJ
    ''' goes up once per added row.
    ''' </summary>
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intJ As Integer)
        Dim drwTitle As DataRow   'レコード オブジェクト
        Dim intI As Integer
        For intI = 1 To 23

            With gFrmプリント範囲

                Select Case intI
                    Case 1  '店舗

                        ' The store row is added when its flag is 1 or when a single store is
                        ' configured (gintIni処理店舗 not 99999). The To part is filled only in the
                        ' 99999 case, so a single-store run shows just the From store. With flag
                        ' 10 or 11 and a single store, both blocks run and this slot adds two
                        ' rows.
                        If .gudt項目Data(intI).mintFlag = 1 Or gintIni処理店舗 <> 99999 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt店舗From.Text
                            If gintIni処理店舗 = 99999 Then
                                drwTitle("TO") = gFrmプリント範囲.txt店舗To.Text
                                drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(drwTitle)
                            '自由選択コードがセットされている場合
                        End If

                        ' Flag 10 or 11 adds a row whose FROM is the literal '自由選択', with TO empty
                        ' and TOFLAG 0, so no range is printed for it.
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = "自由選択"
                            drwTitle("TO") = ""
                            drwTitle("TOFLAG") = 0
                            dtbTitle.Rows.Add(drwTitle)
                        End If

                    Case 2  '期間

                        ' The period row depends on the form's 年月 label being visible, not on the
                        ' slot's flag.
                        If gFrmプリント範囲.lbl年月.Visible = True Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt年月From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt年月To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)

                        End If

                    Case 3  '日付
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt日付From.Text
                            ' The date's To part and its flag are filled only when the form's To
                            ' box is visible. Otherwise the column defaults leave TOFLAG at 0 and
                            ' the page shows only the From date.
                            If gFrmプリント範囲.txt日付To.Visible = True Then
                                drwTitle("TO") = gFrmプリント範囲.txt日付To.Text
                                drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(drwTitle)

                        End If

                    ' Slots 4 to 23 follow one pattern: flag 1 copies the slot's own From and To
                    ' boxes and its TOFLAG. Any other flag adds nothing, except in the slots that
                    ' also have a 10/11 block.
                    Case 4  '大分類
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt大分類From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt大分類To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If


                    Case 5  '分類
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt分類From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt分類To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If


                    Case 6  '部門
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt部門From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt部門To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                            '自由選択コードがセットされている場合
                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = "自由選択"
                            drwTitle("TO") = ""
                            drwTitle("TOFLAG") = 0
                            dtbTitle.Rows.Add(drwTitle)
                        End If

                    Case 7  '仕入先
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt仕入先To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = "自由選択"
                            drwTitle("TO") = ""
                            drwTitle("TOFLAG") = 0
                            dtbTitle.Rows.Add(drwTitle)
                        End If
                    Case 8  'メーカー
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            drwTitle("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                            '自由選択コードがセットされている場合
                        End If

                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = "自由選択"
                            drwTitle("TO") = ""
                            drwTitle("TOFLAG") = 0
                            dtbTitle.Rows.Add(drwTitle)
                        End If

                    Case 9  '商品
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt商品From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt商品To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If


                    Case 10  '得意先
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt得意先From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt得意先To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If
                    Case 11  '担当者
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt担当者From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt担当者To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If

                    Case 12  'クラス
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            drwTitle("TO") = gFrmプリント範囲.txtクラスTo.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If


                    Case 13  '委託
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt委託From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt委託To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If


                    Case 14  'レポート
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            drwTitle("TO") = gFrmプリント範囲.txtレポートTo.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If


                    Case 15  'レジ
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            drwTitle("TO") = gFrmプリント範囲.txtレジTo.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If


                    Case 16  '品番
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt品番From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt品番to.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If


                    Case 17  'カラー
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            drwTitle("TO") = gFrmプリント範囲.txtカラーTo.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If


                    Case 18  'サイズ
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            drwTitle("TO") = gFrmプリント範囲.txtサイズTo.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If


                    Case 19  '季節
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt季節From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt季節To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = "自由選択"
                            drwTitle("TO") = ""
                            drwTitle("TOFLAG") = 0
                            dtbTitle.Rows.Add(drwTitle)
                        End If
                    Case 20  '年月日
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt年月日From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt年月日To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If
                    Case 21  '年月日２
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt年月日２From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt年月日２To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If

                    Case 22  '年月日３
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt年月日３From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt年月日３To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If
                    Case 23  '年月日４
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drwTitle = dtbTitle.NewRow()
                            drwTitle("POSY") = .gudt項目Data(intI).mintPosY  '項目POSY格納
                            drwTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "") '項目名称格納
                            drwTitle("FROM") = gFrmプリント範囲.txt年月日４From.Text
                            drwTitle("TO") = gFrmプリント範囲.txt年月日４To.Text
                            drwTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drwTitle)
                        End If
                End Select
            End With

        Next


    End Sub

    ''' <summary>
    ''' Copies rows 0 to intmax of the sorted table into label slots 1 to 10. Row n goes to slot
    ''' n+1, with its name and From labels, plus the separator and To labels when TOFLAG is 1. The
    ''' Case comments name the slots, but which condition lands in a slot depends only on the POSY
    ''' order. Rows past index 9 have no slot and are skipped, and intmax = -1 runs no iteration.
    ''' </summary>
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)
        Dim drwTitle As DataRow   'レコード オブジェクト
        Dim intI As Integer
        For intI = 0 To intmax
            drwTitle = dtbTitle.Rows(intI)
            Select Case intI
                Case 0  '店舗
                    ' TOFLAG 1 shows the separator and To labels; any other value leaves them as
                    ' the layout defines them.
                    If CInt(drwTitle("TOFLAG")) = 1 Then
                        With lbl1Kara
                            .Visible = True
                        End With
                        With lbl1To
                            .Visible = True
                            .Text = CStr(drwTitle("TO"))
                        End With
                    End If
                    ' The name and From labels are shown for every row placed, including rows
                    ' whose FROM is the '自由選択' literal.
                    With lbl1
                        .Visible = True
                    End With
                    With lbl1From
                        .Visible = True
                    End With
                    lbl1.Text = CStr(drwTitle("NAME"))
                    lbl1From.Text = CStr(drwTitle("FROM"))
                Case 1  '期間
                    If CInt(drwTitle("TOFLAG")) = 1 Then
                        With lbl2Kara
                            .Visible = True
                        End With
                        With lbl2To
                            .Visible = True
                            .Text = CStr(drwTitle("TO"))
                        End With
                    End If
                    With lbl2
                        .Visible = True
                    End With
                    With lbl2From
                        .Visible = True
                    End With
                    lbl2.Text = CStr(drwTitle("NAME"))
                    lbl2From.Text = CStr(drwTitle("FROM"))
                Case 2  '年月日
                    If CInt(drwTitle("TOFLAG")) = 1 Then
                        With lbl3Kara
                            .Visible = True
                        End With
                        With lbl3To
                            .Visible = True
                            .Text = CStr(drwTitle("TO"))
                        End With
                    End If
                    With lbl3
                        .Visible = True
                    End With
                    With lbl3From
                        .Visible = True
                    End With
                    lbl3.Text = CStr(drwTitle("NAME"))
                    lbl3From.Text = CStr(drwTitle("FROM"))
                Case 3  '大分類
                    If CInt(drwTitle("TOFLAG")) = 1 Then
                        With lbl4Kara
                            .Visible = True
                        End With
                        With lbl4To
                            .Visible = True
                            .Text = CStr(drwTitle("TO"))
                        End With
                    End If
                    With lbl4
                        .Visible = True
                    End With
                    With lbl4From
                        .Visible = True
                    End With
                    lbl4.Text = CStr(drwTitle("NAME"))
                    lbl4From.Text = CStr(drwTitle("FROM"))
                Case 4  '分類
                    If CInt(drwTitle("TOFLAG")) = 1 Then
                        With lbl5Kara
                            .Visible = True
                        End With
                        With lbl5To
                            .Visible = True
                            .Text = CStr(drwTitle("TO"))
                        End With
                    End If
                    With lbl5
                        .Visible = True
                    End With
                    With lbl5From
                        .Visible = True
                    End With
                    lbl5.Text = CStr(drwTitle("NAME"))
                    lbl5From.Text = CStr(drwTitle("FROM"))
                Case 5  '部門
                    If CInt(drwTitle("TOFLAG")) = 1 Then
                        With lbl6Kara
                            .Visible = True
                        End With
                        With lbl6To
                            .Visible = True
                            .Text = CStr(drwTitle("TO"))
                        End With
                    End If
                    With lbl6
                        .Visible = True
                    End With
                    With lbl6From
                        .Visible = True
                    End With
                    lbl6.Text = CStr(drwTitle("NAME"))
                    lbl6From.Text = CStr(drwTitle("FROM"))
                Case 6  '仕入先
                    If CInt(drwTitle("TOFLAG")) = 1 Then
                        With lbl7Kara
                            .Visible = True
                        End With
                        With lbl7To
                            .Visible = True
                            .Text = CStr(drwTitle("TO"))
                        End With
                    End If
                    With lbl7
                        .Visible = True
                    End With
                    With lbl7From
                        .Visible = True
                    End With
                    lbl7.Text = CStr(drwTitle("NAME"))
                    lbl7From.Text = CStr(drwTitle("FROM"))
                Case 7  'メーカー
                    If CInt(drwTitle("TOFLAG")) = 1 Then
                        With lbl8Kara
                            .Visible = True
                        End With
                        With lbl8To
                            .Visible = True
                            .Text = CStr(drwTitle("TO"))
                        End With
                    End If
                    With lbl8
                        .Visible = True
                    End With
                    With lbl8From
                        .Visible = True
                    End With
                    lbl8.Text = CStr(drwTitle("NAME"))
                    lbl8From.Text = CStr(drwTitle("FROM"))
                Case 8  '商品
                    If CInt(drwTitle("TOFLAG")) = 1 Then
                        With lbl9Kara
                            .Visible = True
                        End With
                        With lbl9To
                            .Visible = True
                            .Text = CStr(drwTitle("TO"))
                        End With
                    End If
                    With lbl9
                        .Visible = True
                    End With
                    With lbl9From
                        .Visible = True
                    End With
                    lbl9.Text = CStr(drwTitle("NAME"))
                    lbl9From.Text = CStr(drwTitle("FROM"))
                Case 9  '得意先'品番
                    If CInt(drwTitle("TOFLAG")) = 1 Then
                        With lbl10Kara
                            .Visible = True
                        End With
                        With lbl10To
                            .Visible = True
                            .Text = CStr(drwTitle("TO"))
                        End With
                    End If
                    With lbl10
                        .Visible = True
                    End With
                    With lbl10From
                        .Visible = True
                    End With
                    lbl10.Text = CStr(drwTitle("NAME"))
                    lbl10From.Text = CStr(drwTitle("FROM"))
            End Select
        Next
    End Sub

End Class
