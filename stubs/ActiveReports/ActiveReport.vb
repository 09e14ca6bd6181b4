' Stand-in for the ActiveReports report engine (DataDynamics.ActiveReports), not the engine itself.
' It loads the .rpx layout, runs the report over the rows that FetchData gives, closes and opens
' the groups, sums the SubTotal boxes, breaks the pages and gives them as plain text.

Public Class ActiveReport
    Public Event DataInitialize As EventHandler
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    Public Class FetchEventArgs
        Inherits EventArgs
        Public EOF As Boolean
    End Class

    ''' <summary>ページに置いた文字一つ。TotalPage は総ページ数を後で入れる印。</summary>
    Private Structure udtPlaced
        Dim Left As Single
        Dim Top As Single
        Dim Text As String
        Dim TotalPage As Boolean
    End Structure

    Public ReadOnly Sections As New Dictionary(Of String, Section)
    Public ReadOnly Fields As New FieldCollection
    Public ReadOnly Document As New Document
    Friend ReadOnly mlstBookmarkWait As New List(Of String)
    Private ReadOnly mlstSection As New List(Of Section)
    Private ReadOnly mlstPages As New List(Of List(Of udtPlaced))
    Private mlstPage As List(Of udtPlaced)      '作成中のページ、ページ間は Nothing
    Private msngPrintHeight As Single
    Private msngFoot As Single                  'ページフッターの高さ
    Private msngY As Single
    Private mintPage As Integer
    Private mblnBody As Boolean

    ''' <summary>型のアセンブリからレイアウト(XML)を読み、セクションとコントロールをファイル順に作る。</summary>
    Public Sub LoadLayout(ByVal typ As Type, ByVal strResource As String)
        Dim xdoc As New XmlDocument
        Using stm As IO.Stream = typ.Assembly.GetManifestResourceStream(strResource)
            xdoc.Load(stm)
        End Using
        msngPrintHeight = fncInch(xdoc.DocumentElement, "PrintHeight")
        For Each xsec As XmlElement In xdoc.DocumentElement.SelectNodes("*")
            Dim sec As Section
            Select Case xsec.Name
                Case "PageHeader" : sec = New PageHeader
                Case "GroupHeader" : sec = New GroupHeader With {.DataField = xsec.GetAttribute("DataField")}
                Case "Detail" : sec = New Detail
                Case "GroupFooter" : sec = New GroupFooter
                ' Any other section element, such as ReportHeader or ReportFooter, is built here
                ' as a PageFooter, while ActiveReports keeps them as their own once-per-report
                ' sections.
                Case Else : sec = New PageFooter
            End Select
            sec.Name = xsec.GetAttribute("Name")
            sec.Height = fncInch(xsec, "Height")
            sec.mrpt = Me
            For Each xctl As XmlElement In xsec.SelectNodes("*")
                Dim ctl As ARControl
                Select Case xctl.Name
                    Case "TextBox"
                        ctl = New TextBox With {.OutputFormat = xctl.GetAttribute("OutputFormat"),
                            .SummaryType = xctl.GetAttribute("SummaryType"),
                            .SummaryGroup = xctl.GetAttribute("SummaryGroup"),
                            .SummaryRunning = If(xctl.GetAttribute("SummaryRunning") = "All", SummaryRunning.All, SummaryRunning.None)}
                    Case "Label" : ctl = New Label
                    ' Every control that is neither TextBox nor Label becomes a Line and, having
                    ' no text, prints nothing, while ActiveReports draws pictures, shapes and
                    ' lines.
                    Case Else : ctl = New Line
                End Select
                ctl.Left = fncInch(xctl, "Left")
                ctl.Top = fncInch(xctl, "Top")
                ctl.Text = xctl.GetAttribute("Text")
                ctl.DataField = xctl.GetAttribute("DataField")
                ctl.Visible = xctl.GetAttribute("Visible") <> "False"
                sec.Controls.Add(ctl)
            Next
            mlstSection.Add(sec)
            Sections.Add(sec.Name, sec)
        Next
        msngFoot = mlstSection.OfType(Of PageFooter).Sum(Function(pf) pf.Height)
    End Sub

    Private Shared Function fncInch(ByVal xel As XmlElement, ByVal strAttr As String) As Single
        If xel.GetAttribute(strAttr) = "" Then Return 0
        Return Single.Parse(xel.GetAttribute(strAttr), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>DataInitialize の後、EOF まで FetchData を呼び、一行ごとにグループを閉じて開き明細を置く。</summary>
    Public Sub Run()
        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        Dim lstGH As List(Of GroupHeader) = mlstSection.OfType(Of GroupHeader).ToList
        Dim lstGF As List(Of GroupFooter) = mlstSection.OfType(Of GroupFooter).ToList   '内側から
        ' Only SubTotal is summed; a GrandTotal or PageTotal box is neither filled nor totalled
        ' here, though ActiveReports totals it.
        Dim lstSum As List(Of TextBox) = (From sec In mlstSection From txt In sec.Controls.OfType(Of TextBox)
                                          Where txt.SummaryType = "SubTotal" Select txt).ToList
        Dim astrKey(lstGH.Count - 1) As String
        Dim blnData As Boolean = False
        Do
            Dim eArgs As New FetchEventArgs
            RaiseEvent FetchData(Me, eArgs)
            If eArgs.EOF Then Exit Do
            ' 変わった一番外側のグループから内側を全部閉じる（前の行の値のまま）
            Dim intOpen As Integer = 0
            If blnData Then
                intOpen = lstGH.Count
                For intK As Integer = lstGH.Count - 1 To 0 Step -1
                    If CStr(Fields(lstGH(intK).DataField).Value) <> astrKey(intK) Then intOpen = intK
                Next
                subCloseGroups(lstGF, lstGH.Count - intOpen)
            End If
            blnData = True
            For Each sec As Section In mlstSection
                For Each ctl As ARControl In sec.Controls
                    Dim txt As TextBox = TryCast(ctl, TextBox)
                    If ctl.DataField <> "" AndAlso (txt Is Nothing OrElse txt.SummaryType = "") Then
                        ctl.Text = fncShow(Fields(ctl.DataField).Value, If(txt Is Nothing, "", txt.OutputFormat))
                    End If
                Next
            Next
            For intK As Integer = intOpen To lstGH.Count - 1
                astrKey(intK) = CStr(Fields(lstGH(intK).DataField).Value)
                For Each txt As TextBox In lstSum
                    If txt.SummaryGroup = lstGH(intK).Name Then txt.mdecSum = 0
                Next
                subFormat(lstGH(intK))
            Next
            For Each sec As Detail In mlstSection.OfType(Of Detail)
                subFormat(sec)
            Next
            For Each txt As TextBox In lstSum
                If CStr(Fields(txt.DataField).Value) <> "" Then txt.mdecSum += CDec(Fields(txt.DataField).Value)
                txt.Text = fncShow(txt.mdecSum, txt.OutputFormat)
            Next
        Loop
        If blnData Then
            subCloseGroups(lstGF, lstGH.Count)
            subEndPage()
        End If
        For Each lst As List(Of udtPlaced) In mlstPages
            Document.Pages.Add(fncPageText(lst, mlstPages.Count))
        Next
    End Sub

    Private Shared Function fncShow(ByVal objValue As Object, ByVal strFormat As String) As String
        If strFormat = "" Then Return CStr(objValue)
        Return Format(objValue, strFormat)
    End Function

    Private Sub subCloseGroups(ByVal lstGF As List(Of GroupFooter), ByVal intCount As Integer)
        For intJ As Integer = 0 To Math.Min(intCount, lstGF.Count) - 1
            subFormat(lstGF(intJ))
        Next
    End Sub

    ''' <summary>Format を起こし、Visible なら入るページに置く。しおりはそのページで記録する。</summary>
    Private Sub subFormat(ByVal sec As Section)
        sec.subFormat()
        If sec.Visible Then
            If mlstPage Is Nothing Then subStartPage()
            If mblnBody AndAlso msngY + sec.Height > msngPrintHeight - msngFoot Then
                subEndPage()
                subStartPage()
            End If
            subPlace(sec)
            mblnBody = True
        End If
        For Each str As String In mlstBookmarkWait
            Document.Bookmarks.Add(str & "  " & CStr(If(mlstPage Is Nothing, mintPage + 1, mintPage)))
        Next
        mlstBookmarkWait.Clear()
    End Sub

    Private Sub subStartPage()
        mintPage += 1
        mlstPage = New List(Of udtPlaced)
        msngY = 0
        mblnBody = False
        For Each sec As PageHeader In mlstSection.OfType(Of PageHeader)
            sec.subFormat()
            If sec.Visible Then subPlace(sec)
        Next
    End Sub

    Private Sub subEndPage()
        For Each sec As PageFooter In mlstSection.OfType(Of PageFooter)
            sec.subFormat()
            msngY = msngPrintHeight - sec.Height
            If sec.Visible Then subPlace(sec)
        Next
        mlstPages.Add(mlstPage)
        mlstPage = Nothing
    End Sub

    Private Sub subPlace(ByVal sec As Section)
        For Each ctl As ARControl In sec.Controls
            If ctl.Visible Then
                Dim txt As TextBox = TryCast(ctl, TextBox)
                Dim udt As New udtPlaced With {.Left = ctl.Left, .Top = msngY + ctl.Top, .Text = ctl.Text}
                If txt IsNot Nothing AndAlso txt.SummaryType = "PageCount" Then
                    If txt.SummaryRunning = SummaryRunning.All Then udt.Text = CStr(mintPage) Else udt.TotalPage = True
                End If
                If udt.Text <> "" OrElse udt.TotalPage Then mlstPage.Add(udt)
            End If
        Next
        msngY += sec.Height
    End Sub

    ''' <summary>ページを行にする。行は Top 順、文字は Left の 0.1 インチを一桁とする桁から（全角は二桁）。</summary>
    Private Shared Function fncPageText(ByVal lst As List(Of udtPlaced), ByVal intTotal As Integer) As String
        ' Pages come out as text on a 0.1-inch column grid, whereas ActiveReports draws them as
        ' graphics, so lines and colours never show here.
        Dim sb As New Text.StringBuilder
        For Each grp In lst.GroupBy(Function(udt) Math.Round(udt.Top, 2)).OrderBy(Function(g) g.Key)
            Dim intCol As Integer = 0
            For Each udt As udtPlaced In grp.OrderBy(Function(u) u.Left)
                Dim str As String = If(udt.TotalPage, CStr(intTotal), udt.Text)
                Dim intPad As Integer = Math.Max(CInt(udt.Left * 10) - intCol, If(intCol > 0, 1, 0))
                sb.Append(" "c, intPad)
                sb.Append(str)
                intCol += intPad + str.Sum(Function(ch) If(AscW(ch) >= &H2E80 AndAlso Not (AscW(ch) >= &HFF61 AndAlso AscW(ch) <= &HFF9F), 2, 1))
            Next
            sb.AppendLine()
        Next
        Return sb.ToString
    End Function
End Class

''' <summary>出来上がった帳票。ページとしおりの文字。</summary>
Public Class Document
    Public ReadOnly Pages As New List(Of String)
    Public ReadOnly Bookmarks As New List(Of String)

    ''' <summary>ページを改ページ文字で区切り、最後に重複を除いたしおりとそのページ。</summary>
    Public ReadOnly Property Text As String
        Get
            Dim str As String = String.Join(ControlChars.FormFeed, Pages)
            If Bookmarks.Count = 0 Then Return str
            Return str & vbNewLine & String.Join(vbNewLine, Bookmarks.Distinct) & vbNewLine
        End Get
    End Property
End Class
