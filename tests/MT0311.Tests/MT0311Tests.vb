''' <summary>
''' The jobs of MT0311, through the print range form and rptRENRATEC as Sub Main and 印刷 join them.
''' </summary>
Public Class MT0311Tests

    ' Opens the print range form as Sub Main does.
    Private Function Start() As frmプリント範囲
        ' The global is set as in Main, but Show is used instead of Application.Run so the test
        ' goes on; Load runs here and reads MT0311.xml.
        gFrmプリント範囲 = New frmプリント範囲
        gFrmプリント範囲.Show()
        Return gFrmプリント範囲
    End Function

    ' Puts the rows "KUBN|TENPO|SIIRE_NM|HDATE|KOSU" in the form's data, prints 2026/12/01 to 2026/12/31
    ' and returns the pages of the preview.
    Private Function Print(ByVal frm As frmプリント範囲, ByVal ParamArray rows() As String) As List(Of List(Of ARControl))
        Dim dt = frm.mdsData.Tables("DENPYO")
        ' The rows loaded from the XML are cleared, so only the given rows can print.
        dt.Rows.Clear()
        For Each r In rows
            Dim v = r.Split("|"c)
            Dim dr = dt.NewRow
            dr("KUBN") = v(0) : dr("TENPO") = v(1) : dr("SIIRE_NM") = v(2) : dr("HDATE") = v(3) : dr("KOSU") = v(4)
            dt.Rows.Add(dr)
        Next
        frm.txt日付From.Text = "2026/12/01"
        frm.txt日付To.Text = "2026/12/31"
        ' PerformClick runs the click handler before returning. The preview it opens is the last
        ' open form, and its first control is the viewer, which is the only control that handler
        ' adds.
        frm.btn印刷.PerformClick()
        Dim preview = Application.OpenForms(Application.OpenForms.Count - 1)
        Return CType(preview.Controls(0), Viewer.Viewer).Document.Pages
    End Function

    ' The texts that the named control printed on the page, joined by commas.
    Private Function Texts(ByVal page As List(Of ARControl), ByVal name As String) As String
        ' Gives an empty string when no control of that name is on the page.
        Return String.Join(",", page.Where(Function(c) c.Name = name).Select(Function(c) c.Text))
    End Function

    <Fact>
    Public Sub StartLoadsTheCompanyRecord()
        Dim frm = Start()
        Assert.Equal("株式会社みなと商店", frm.gudtSystmInfo.mstrNM)
        Assert.Equal("みなとビル4F", frm.gudtSystmInfo.mstrADDR2)
        Assert.Equal("03-1234-5679", frm.gudtSystmInfo.mstrFAX)
    End Sub

    <Fact>
    Public Sub PrintShowsEachSupplierAsItsOwnSlip()
        ' A has 45 rows and B has three, but B's 2027/01/01 row lies outside the range. C alone
        ' has KUBN 2, so it gets its own slip.
        Dim rows = Enumerable.Repeat("1|01|A|2026/12/02|2", 45).Concat({"1|01|B|2026/12/03|2", "1|01|B|2026/12/31|2", "1|01|B|2027/01/01|2", "2|01|C|2026/12/01|5"})
        Dim pages = Print(Start(), rows.ToArray)

        Assert.Equal(4, pages.Count)
        Assert.Equal({"仕 入 伝 票", "仕 入 伝 票", "仕 入 伝 票", "返 品 伝 票"}, pages.Select(Function(p) Texts(p, "txtTitle")))
        Assert.Equal({"A", "A", "B", "C"}, pages.Select(Function(p) Texts(p, "txtSIIRE_NM")))
        ' Only A's slip spans two pages, so only A's pages are numbered "n - 2"; the single-page
        ' slips leave the number, the hyphen and the total blank.
        Assert.Equal({"1 - 2", "2 - 2", "  ", "  "}, pages.Select(Function(p) Texts(p, "txtPageNum") & " " & Texts(p, "lblHifun") & " " & Texts(p, "txtPageTotal")))
        Assert.StartsWith("1,2,3,", Texts(pages(0), "txtLINE"))
        ' Line numbers run on across A's two pages and end at 45.
        Assert.EndsWith(",45", Texts(pages(1), "txtLINE"))
        Assert.Equal("1,2", Texts(pages(2), "txtLINE"))
        ' The total prints only on a slip's last page: A has 45 × 2 = 90, B has 2 + 2 = 4 from its
        ' two in-range rows, and C has 5.
        Assert.Equal({"", "90", "4", "5"}, pages.Select(Function(p) Texts(p, "txtTKOSU")))
        Assert.Equal("株式会社みなと商店", Texts(pages(3), "lblCompany"))
        Assert.Equal("TEL: 03-1234-5678", Texts(pages(3), "lblTel"))
        Assert.Equal("FAX: 03-1234-5679", Texts(pages(3), "lblFax"))
        ' The printed range is the text typed into the form, joined by the ～ label.
        Assert.Equal("2026/12/01 ～ 2026/12/31", Texts(pages(3), "txt発注日Start") & " " & Texts(pages(3), "lbl発注日から") & " " & Texts(pages(3), "txt発注日End"))
        Assert.Matches("^印字日時 : \d{4}年\d\d月\d\d日 \d\d:\d\d:\d\d$", Texts(pages(1), "lblDATE"))
    End Sub

    <Fact>
    Public Sub TitleFollowsTheSlipType()
        ' Each KUBN gets its own slip; 1, 2, 3, 4, 11 and 12 have their own titles, and X, which
        ' is none of them, gets 区分不明.
        Dim pages = Print(Start(), "1|01|A|2026/12/01|1", "2|01|A|2026/12/01|1", "3|01|A|2026/12/01|1", "4|01|A|2026/12/01|1",
                          "11|01|A|2026/12/01|1", "12|01|A|2026/12/01|1", "X|01|A|2026/12/01|1")
        Assert.Equal({"仕 入 伝 票", "現金仕入 伝 票", "現金返品 伝 票", "返 品 伝 票", "値 引 伝 票", "売価変更 伝 票", "区分不明 伝 票"},
                     pages.Select(Function(p) Texts(p, "txtTitle")))
    End Sub

    <Fact>
    Public Sub HiddenEndDatePrintsTheStartDateAlone()
        Dim frm = Start()
        ' The test expects that hiding the end box leaves out both the end date and the ～ label.
        frm.txt日付To.Visible = False
        Dim page = Print(frm, "1|01|A|2026/12/01|1")(0)
        Assert.Equal("2026/12/01", Texts(page, "txt発注日Start"))
        Assert.Equal("", Texts(page, "txt発注日End") & Texts(page, "lbl発注日から"))
    End Sub

End Class
