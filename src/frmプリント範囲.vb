''' <summary>
''' The print range form: the order dates to print, and the company record that the slips show.
''' </summary>
Public Class frmプリント範囲
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    Private lbl日付 As System.Windows.Forms.Label
    Friend txt日付From As System.Windows.Forms.TextBox
    Private lbl日付から As System.Windows.Forms.Label
    Friend txt日付To As System.Windows.Forms.TextBox
    Friend WithEvents btn印刷 As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.lbl日付 = New System.Windows.Forms.Label
        Me.txt日付From = New System.Windows.Forms.TextBox
        Me.lbl日付から = New System.Windows.Forms.Label
        Me.txt日付To = New System.Windows.Forms.TextBox
        Me.btn印刷 = New System.Windows.Forms.Button
        Me.lbl日付.Location = New System.Drawing.Point(12, 15)
        Me.lbl日付.Size = New System.Drawing.Size(60, 20)
        Me.lbl日付.Text = "発注日"
        Me.txt日付From.Location = New System.Drawing.Point(75, 12)
        Me.txt日付From.Size = New System.Drawing.Size(90, 20)
        Me.lbl日付から.Location = New System.Drawing.Point(170, 15)
        Me.lbl日付から.Size = New System.Drawing.Size(20, 20)
        Me.lbl日付から.Text = "～"
        Me.txt日付To.Location = New System.Drawing.Point(195, 12)
        Me.txt日付To.Size = New System.Drawing.Size(90, 20)
        Me.btn印刷.Location = New System.Drawing.Point(210, 45)
        Me.btn印刷.Size = New System.Drawing.Size(75, 25)
        Me.btn印刷.Text = "印刷"
        Me.ClientSize = New System.Drawing.Size(300, 80)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl日付, Me.txt日付From, Me.lbl日付から, Me.txt日付To, Me.btn印刷})
        Me.Text = "プリント範囲"
    End Sub

#End Region

#Region " 内部変数宣言 "
    Public Structure SystmInfo
        Public mstrNM As String         '会社名
        Public mstrADDR1 As String      '住所１
        Public mstrADDR2 As String      '住所２
        Public mstrTEL As String        'TEL
        Public mstrFAX As String        'FAX
    End Structure

    Public gudtSystmInfo As SystmInfo
    Public mdsData As New DataSet       '会社（SYSTM）と伝票（DENPYO）
#End Region

    Private Sub frmプリント範囲_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The XML is read from the program's folder, so the SYSTM and DENPYO tables exist only
        ' after Load. Only Rows(0) of SYSTM is read, so that table needs at least one row.
        mdsData.ReadXml(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MT0311.xml"))
        With mdsData.Tables("SYSTM").Rows(0)
            gudtSystmInfo.mstrNM = .Item("NM")
            gudtSystmInfo.mstrADDR1 = .Item("ADDR1")
            gudtSystmInfo.mstrADDR2 = .Item("ADDR2")
            gudtSystmInfo.mstrTEL = .Item("TEL")
            gudtSystmInfo.mstrFAX = .Item("FAX")
        End With
    End Sub

    ''' <summary>
    ''' Prints the slips whose order date lies in the range, sorted as the report's groups need, and shows them.
    ''' </summary>
    Private Sub btn印刷_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn印刷.Click
        ' Both ends are inclusive and include the time of day. With To at 2026/12/31, an HDATE of
        ' 2026/12/31 is kept, while 2027/01/01 is dropped, and so is 2026/12/31 10:00, which is
        ' later than midnight. Text that CDate cannot read throws here.
        Dim datFrom As Date = CDate(txt日付From.Text), datTo As Date = CDate(txt日付To.Text)
        ' Clone copies only the columns, so the filtered rows are imported copies and DENPYO keeps
        ' all its rows for the next click.
        Dim dt As DataTable = mdsData.Tables("DENPYO").Clone
        For Each dr As DataRow In mdsData.Tables("DENPYO").Rows
            If CDate(dr("HDATE")) >= datFrom AndAlso CDate(dr("HDATE")) <= datTo Then dt.ImportRow(dr)
        Next
        Dim rpt As New rptRENRATEC
        ' No row filter; rows sharing KUBN, then TENPO, then SIIRE_NM come together in that order.
        rpt.DataSource = New DataView(dt, "", "KUBN, TENPO, SIIRE_NM", DataViewRowState.CurrentRows)
        rpt.Run()
        ' Each click opens another modeless preview, and earlier ones stay open.
        Dim frm As New Form
        frm.Size = New System.Drawing.Size(850, 700)
        frm.Controls.Add(New DataDynamics.ActiveReports.Viewer.Viewer With {.Dock = DockStyle.Fill, .Document = rpt.Document})
        frm.Show()
    End Sub

End Class
