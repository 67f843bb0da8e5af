' Prints slips as an ActiveReports report whose layout comes from an embedded .rpx resource. Rows
' are grouped by KUBN, TENPO and SIIRE_NM, and each SIIRE_NM group is one slip that starts on a
' new page. InitializeReport must run first: it binds the section and control fields that every
' handler below uses. DataInitialize then sets up the groups, the page-count summaries and the
' header text taken from the shared gFrmプリント範囲 object. During rendering, the KUBN code picks the
' slip title, detail rows get running line numbers, and the page numbering is hidden on
' single-page slips.
Imports System.Math
Imports MT0311.modMT0311

Public Class rptRENRATEC
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region " ActiveReport デザイナで生成されたコード "

    ''' <summary>
    ''' Calls InitializeReport, so every section and control field is bound before any event handler
    ''' in this class can run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、ActiveReport デザイナで必要です。
        InitializeReport()
    End Sub

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to these sections. Each one stays Nothing
    ''' until InitializeReport looks it up by name in Sections.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GroupHeader2 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GroupHeader3 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GroupHeader4 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GroupHeader5 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter5 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GroupFooter4 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GroupFooter3 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GroupFooter2 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    ''' <summary>
    ''' Control fields are filled by position within their section in InitializeReport, not by name.
    ''' Their order here has no effect.
    ''' </summary>
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtTitle As DataDynamics.ActiveReports.TextBox
    Private txtKUBN As DataDynamics.ActiveReports.TextBox
    Private txtSIIRE_NM As DataDynamics.ActiveReports.TextBox
    Private Line17 As DataDynamics.ActiveReports.Line
    Private Label11 As DataDynamics.ActiveReports.Label
    Private lblCompany As DataDynamics.ActiveReports.Label
    Private lblFax As DataDynamics.ActiveReports.Label
    Private lblTel As DataDynamics.ActiveReports.Label
    Private lblAddress2 As DataDynamics.ActiveReports.Label
    Private lblAddress1 As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Shape3 As DataDynamics.ActiveReports.Shape
    Private txtTENPO_NM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO As DataDynamics.ActiveReports.TextBox
    Private Label As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private Shape6 As DataDynamics.ActiveReports.Shape
    Private txtMEMO As DataDynamics.ActiveReports.TextBox
    Private txtDENP As DataDynamics.ActiveReports.TextBox
    Private txtPageTotal As DataDynamics.ActiveReports.TextBox
    Private txtPageNum As DataDynamics.ActiveReports.TextBox
    Private lblHifun As DataDynamics.ActiveReports.Label
    Private lbl処理日開始 As DataDynamics.ActiveReports.Label
    Private lbl発注日から As DataDynamics.ActiveReports.Label
    Private txt発注日Start As DataDynamics.ActiveReports.TextBox
    Private txt発注日End As DataDynamics.ActiveReports.TextBox
    Private Line63 As DataDynamics.ActiveReports.Line
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH25 As DataDynamics.ActiveReports.Label
    Private Line52 As DataDynamics.ActiveReports.Line
    Private Line53 As DataDynamics.ActiveReports.Line
    Private Line54 As DataDynamics.ActiveReports.Line
    Private Line56 As DataDynamics.ActiveReports.Line
    Private Line58 As DataDynamics.ActiveReports.Line
    Private Line59 As DataDynamics.ActiveReports.Line
    Private Line61 As DataDynamics.ActiveReports.Line
    Private Line62 As DataDynamics.ActiveReports.Line
    Private Line16 As DataDynamics.ActiveReports.Line
    Private Line As DataDynamics.ActiveReports.Line
    Private txtBIKO As DataDynamics.ActiveReports.TextBox
    Private txtUKIN As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_NM As DataDynamics.ActiveReports.TextBox
    Private txtLINE As DataDynamics.ActiveReports.TextBox
    Private txtJAN_NM As DataDynamics.ActiveReports.TextBox
    Private txtJAN As DataDynamics.ActiveReports.TextBox
    Private txtKOSU As DataDynamics.ActiveReports.TextBox
    Private Line64 As DataDynamics.ActiveReports.Line
    Private Line65 As DataDynamics.ActiveReports.Line
    Private Line66 As DataDynamics.ActiveReports.Line
    Private Line67 As DataDynamics.ActiveReports.Line
    Private Line69 As DataDynamics.ActiveReports.Line
    Private Line71 As DataDynamics.ActiveReports.Line
    Private Line72 As DataDynamics.ActiveReports.Line
    Private Line74 As DataDynamics.ActiveReports.Line
    Private Line75 As DataDynamics.ActiveReports.Line
    Private Line5 As DataDynamics.ActiveReports.Line
    Private Label7 As DataDynamics.ActiveReports.Label
    Private txtTKOSU As DataDynamics.ActiveReports.TextBox
    Private Line6 As DataDynamics.ActiveReports.Line
    Private Line10 As DataDynamics.ActiveReports.Line
    Private Line13 As DataDynamics.ActiveReports.Line

    'メモ: 以下のプロシージャは ActiveReports デザイナで必要です
    'ActiveReports デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    Public Sub InitializeReport()
        ' Everything after this depends on the loaded layout. Each section is found by its name,
        ' and each control by its index within its section's Controls. If controls are reordered
        ' or added in the designer, a CType here can throw InvalidCastException, or a field can
        ' silently point at a different control of the same type.
        Me.LoadLayout(Me.GetType, "MT0311.rptRENRATEC.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.GroupHeader2 = CType(Me.Sections("GroupHeader2"), DataDynamics.ActiveReports.GroupHeader)
        Me.GroupHeader3 = CType(Me.Sections("GroupHeader3"), DataDynamics.ActiveReports.GroupHeader)
        Me.GroupHeader4 = CType(Me.Sections("GroupHeader4"), DataDynamics.ActiveReports.GroupHeader)
        Me.GroupHeader5 = CType(Me.Sections("GroupHeader5"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter5 = CType(Me.Sections("GroupFooter5"), DataDynamics.ActiveReports.GroupFooter)
        Me.GroupFooter4 = CType(Me.Sections("GroupFooter4"), DataDynamics.ActiveReports.GroupFooter)
        Me.GroupFooter3 = CType(Me.Sections("GroupFooter3"), DataDynamics.ActiveReports.GroupFooter)
        Me.GroupFooter2 = CType(Me.Sections("GroupFooter2"), DataDynamics.ActiveReports.GroupFooter)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Example of index binding: PageHeader.Controls(0) must be a Label and Controls(1) a
        ' TextBox. This code binds no controls from GroupHeader2, so anything that section holds
        ' is reached only through the layout.
        Me.lblDATE = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.txtTitle = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtKUBN = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtSIIRE_NM = CType(Me.GroupHeader3.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Line17 = CType(Me.GroupHeader3.Controls(1), DataDynamics.ActiveReports.Line)
        Me.Label11 = CType(Me.GroupHeader3.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblCompany = CType(Me.GroupHeader3.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblFax = CType(Me.GroupHeader3.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblTel = CType(Me.GroupHeader3.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblAddress2 = CType(Me.GroupHeader3.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblAddress1 = CType(Me.GroupHeader3.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.GroupHeader3.Controls(8), DataDynamics.ActiveReports.Label)
        Me.Shape3 = CType(Me.GroupHeader3.Controls(9), DataDynamics.ActiveReports.Shape)
        Me.txtTENPO_NM = CType(Me.GroupHeader3.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO = CType(Me.GroupHeader3.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.Label = CType(Me.GroupHeader3.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.GroupHeader3.Controls(13), DataDynamics.ActiveReports.Label)
        Me.Shape6 = CType(Me.GroupHeader3.Controls(14), DataDynamics.ActiveReports.Shape)
        Me.txtMEMO = CType(Me.GroupHeader3.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtDENP = CType(Me.GroupHeader3.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtPageTotal = CType(Me.GroupHeader3.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtPageNum = CType(Me.GroupHeader3.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.lblHifun = CType(Me.GroupHeader3.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lbl処理日開始 = CType(Me.GroupHeader3.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lbl発注日から = CType(Me.GroupHeader3.Controls(21), DataDynamics.ActiveReports.Label)
        Me.txt発注日Start = CType(Me.GroupHeader3.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txt発注日End = CType(Me.GroupHeader3.Controls(23), DataDynamics.ActiveReports.TextBox)
        ' GroupHeader4 has one control bound here, and GroupHeader5 holds the column headings and
        ' rules. DataInitialize sets no grouping for these two sections, so their DataField and
        ' page behaviour come only from the layout.
        Me.Line63 = CType(Me.GroupHeader4.Controls(0), DataDynamics.ActiveReports.Line)
        Me.lblH18 = CType(Me.GroupHeader5.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.GroupHeader5.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.GroupHeader5.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.GroupHeader5.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.GroupHeader5.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblH23 = CType(Me.GroupHeader5.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblH25 = CType(Me.GroupHeader5.Controls(6), DataDynamics.ActiveReports.Label)
        Me.Line52 = CType(Me.GroupHeader5.Controls(7), DataDynamics.ActiveReports.Line)
        Me.Line53 = CType(Me.GroupHeader5.Controls(8), DataDynamics.ActiveReports.Line)
        Me.Line54 = CType(Me.GroupHeader5.Controls(9), DataDynamics.ActiveReports.Line)
        Me.Line56 = CType(Me.GroupHeader5.Controls(10), DataDynamics.ActiveReports.Line)
        Me.Line58 = CType(Me.GroupHeader5.Controls(11), DataDynamics.ActiveReports.Line)
        Me.Line59 = CType(Me.GroupHeader5.Controls(12), DataDynamics.ActiveReports.Line)
        Me.Line61 = CType(Me.GroupHeader5.Controls(13), DataDynamics.ActiveReports.Line)
        Me.Line62 = CType(Me.GroupHeader5.Controls(14), DataDynamics.ActiveReports.Line)
        Me.Line16 = CType(Me.GroupHeader5.Controls(15), DataDynamics.ActiveReports.Line)
        Me.Line = CType(Me.GroupHeader5.Controls(16), DataDynamics.ActiveReports.Line)
        Me.txtBIKO = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtUKIN = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_NM = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtLINE = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtJAN_NM = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtJAN = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.Line64 = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Line)
        Me.Line65 = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Line)
        Me.Line66 = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Line)
        Me.Line67 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Line)
        Me.Line69 = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Line)
        Me.Line71 = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Line)
        Me.Line72 = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Line)
        Me.Line74 = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Line)
        Me.Line75 = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.Line)
        Me.Line5 = CType(Me.GroupFooter5.Controls(0), DataDynamics.ActiveReports.Line)
        Me.Label7 = CType(Me.GroupFooter5.Controls(1), DataDynamics.ActiveReports.Label)
        Me.txtTKOSU = CType(Me.GroupFooter5.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.Line6 = CType(Me.GroupFooter5.Controls(3), DataDynamics.ActiveReports.Line)
        Me.Line10 = CType(Me.GroupFooter5.Controls(4), DataDynamics.ActiveReports.Line)
        Me.Line13 = CType(Me.GroupFooter5.Controls(5), DataDynamics.ActiveReports.Line)
    End Sub

#End Region

#Region " 内部変数宣言 "
    ''' <summary>
    ''' Incremented in Detail_Format and reset to zero in GroupFooter3_AfterPrint.
    ''' </summary>
    Private mintLineCnt As Integer = 0              '発注行数（伝票毎にクリア）
    ''' <summary>
    ''' Holds the line number printed in txtLINE. It follows the same increment and reset points as
    ''' mintLineCnt.
    ''' </summary>
    Private mintLineGyo As Integer = 0              '発注行（明細行毎にクリア）
#End Region

#Region " プロパティプロシージャ "
    ''' <summary>
    ''' DataInitialize runs once, before any data row is read. Group settings assigned here replace
    ''' whatever the layout gave these sections.
    ''' </summary>
    Private Sub rptRENRATEC_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        '改行（Enter）をスペースに返還（テキストボックス）
        With Me
            ' Turning off MultiLine and the detail section's CanGrow keeps every detail row at its
            ' designed height. Long maker names, item names or remarks therefore cannot push rows
            ' apart from the ruled lines drawn in the same section.
            .txtMAKER_NM.MultiLine = False
            .txtJAN_NM.MultiLine = False
            .txtBIKO.MultiLine = False
            .Detail.CanGrow = False
        End With

        'ヘッダサブ１グループ設定
        With Me.GroupHeader1
            ' A group breaks whenever its DataField value differs from the previous row. The data
            ' must therefore be sorted by KUBN, then TENPO, then SIIRE_NM, or the same slip will
            ' print more than once.
            .DataField = "KUBN"
            ' RepeatStyle.All reprints this header on every page of the group. Each reprint raises
            ' GroupHeader1_BeforePrint again, so the title is set again from the current txtKUBN.
            .GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.All
            .KeepTogether = True
            .NewPage = DataDynamics.ActiveReports.NewPage.None
            .RepeatStyle = DataDynamics.ActiveReports.RepeatStyle.All
        End With
        'ヘッダサブ２グループ設定
        With Me.GroupHeader2
            .DataField = "TENPO"
            .GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.All
            .KeepTogether = True
            .NewPage = DataDynamics.ActiveReports.NewPage.None
            .RepeatStyle = DataDynamics.ActiveReports.RepeatStyle.All
        End With
        'ヘッダサブ３グループ設定
        With Me.GroupHeader3
            ' Each change of SIIRE_NM starts a new slip. NewPage.Before puts it at the top of a
            ' fresh page. OnPageIncludeNoDetail repeats the slip header (company, store, memo and
            ' dates) on continuation pages, even on a page that holds only footer sections.
            .DataField = "SIIRE_NM"
            .GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.All
            .KeepTogether = True
            .NewPage = DataDynamics.ActiveReports.NewPage.Before
            .RepeatStyle = DataDynamics.ActiveReports.RepeatStyle.OnPageIncludeNoDetail
        End With
        'ページ集計
        With txtPageNum
            ' A page count scoped to GroupHeader3 and running over the group gives the page number
            ' within the current slip. It starts again at 1 for each SIIRE_NM.
            .SummaryGroup = "GroupHeader3"
            .SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.Group
            .SummaryType = DataDynamics.ActiveReports.SummaryType.PageCount
        End With
        ' With SummaryRunning.None the same page count gives the slip's total number of pages.
        ' Example: a slip spanning three pages shows 1, 2 and 3 in txtPageNum, with 3 in
        ' txtPageTotal on every page.
        With txtPageTotal
            .SummaryGroup = "GroupHeader3"
            .SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.None
            .SummaryType = DataDynamics.ActiveReports.SummaryType.PageCount
        End With
        ' The timestamp is taken once here, so every page of the run shows the same print time.
        ' The Japanese prefix contains no format letters and prints as literal text.
        lblDATE.Text = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        ' The remarks box starts empty, and nothing else in this class writes to it.
        txtBIKO.Text = ""
        'プリント範囲から取得
        With gFrmプリント範囲
            ' The issuing company's name, address and phone numbers are read from gFrmプリント範囲. That
            ' object must already be set when the report runs, or this With block throws
            ' NullReferenceException.
            lblCompany.Text = .gudtSystmInfo.mstrNM
            lblAddress1.Text = .gudtSystmInfo.mstrADDR1
            lblAddress2.Text = .gudtSystmInfo.mstrADDR2
            lblTel.Text = "TEL: " + .gudtSystmInfo.mstrTEL
            lblFax.Text = "FAX: " + .gudtSystmInfo.mstrFAX
        End With
        '仕入れプリント範囲から取得
        txt発注日Start.Text = gFrmプリント範囲.txt日付From.Text
        txt発注日End.Text = gFrmプリント範囲.txt日付To.Text
        ' When the form hides its end-date box, the end date and the connecting label are hidden
        ' too, leaving only the start date in the header.
        If Not gFrmプリント範囲.txt日付To.Visible Then
            txt発注日End.Visible = False
            lbl発注日から.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The bound txtKUBN value becomes an integer through fncCheck_CInt, and that integer picks the
    ''' title shown in the page header. Example: KUBN "3" selects the discount-slip title. Codes 5
    ''' to 10, and anything else unlisted, fall to the unknown-type title.
    ''' </summary>
    Private Sub GroupHeader1_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader1.BeforePrint
        Select Case fncCheck_CInt(txtKUBN.Text)
            Case 1
                txtTitle.Text = "仕 入 伝 票"
            Case 2
                txtTitle.Text = "返 品 伝 票"
            Case 3
                txtTitle.Text = "値 引 伝 票"
            Case 4
                txtTitle.Text = "売価変更 伝 票"
            Case 11
                txtTitle.Text = "現金仕入 伝 票"
            Case 12
                txtTitle.Text = "現金返品 伝 票"
            Case Else
                txtTitle.Text = "区分不明 伝 票"
        End Select
    End Sub

    ''' <summary>
    ''' Format is raised for each detail row before it is laid out. The counter reached here is
    ''' therefore the row's position within the current slip. Example: the third item of a slip
    ''' prints 3 in txtLINE.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        mintLineCnt += 1        '行数加算
        mintLineGyo += 1        '行数加算
        txtLINE.Value = mintLineGyo         '行番号出力
    End Sub

    ''' <summary>
    ''' Both counters reset once a supplier group (SIIRE_NM) finishes, so numbering starts again
    ''' at 1 for the next slip.
    ''' </summary>
    Private Sub GroupFooter3_AfterPrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupFooter3.AfterPrint
        mintLineCnt = 0         '改ページ時、行数クリア
        mintLineGyo = 0         '改ページ時、行数クリア
    End Sub

    Private Sub GroupHeader3_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader3.BeforePrint
        ' txtPageTotal holds the page count of the current supplier group. If its text is not
        ' numeric, CInt throws. A one-page slip hides the page number, hyphen and total. Longer
        ' slips show them.
        If 2 > CInt(txtPageTotal.Text) Then
            txtPageTotal.Visible = False
            txtPageNum.Visible = False
            lblHifun.Visible = False
        Else
            ' Both branches set visibility explicitly because the same controls are reused for
            ' every slip. Without the Else branch, a one-page slip that hid them would leave them
            ' hidden on every later slip.
            txtPageTotal.Visible = True
            txtPageNum.Visible = True
            lblHifun.Visible = True
        End If
    End Sub

    Private Sub GroupFooter3_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupFooter3.BeforePrint
    End Sub

#End Region

End Class
