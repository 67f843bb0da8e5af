' Stand-in for the ActiveReports engine: loads the .rpx layout, binds the rows, breaks the groups,
' lays out the pages, fires the section events in order and keeps the printed pages.

Public Class ActiveReport
    Public Sections As New Collection
    Public DataSource As Object
    Public Document As Document
    Public Event DataInitialize As EventHandler

    Private mLayout As XElement
    Private mBands As List(Of Band)
    Private mHeads As List(Of GroupHeader)
    Private mOpen() As DataRow
    Private mInst() As Integer
    Private mPage, mY, mRoom, mMark As Integer
    Private mBody As Boolean

    ''' <summary>A section placed on a page: Level is its group's index, the group count for Detail, -1 outside the groups.</summary>
    Private Class Band
        Public Sec As Section
        Public Row As DataRow
        Public Level, Page, Top As Integer
        Public Inst() As Integer
    End Class

    Public Sub LoadLayout(ByVal t As Type, ByVal name As String)
        mLayout = XElement.Load(t.Assembly.GetManifestResourceStream(name))
        For Each xs In mLayout.<Section>
            Dim s As Section = Create(xs)
            For Each xc In xs.<Control>
                s.Controls.Add(Create(xc))
            Next
            Sections.Add(s, s.Name)
        Next
    End Sub

    ' Makes the class that the element's Type names and sets the fields that its attributes name.
    Private Shared Function Create(ByVal x As XElement) As Object
        Dim o = Activator.CreateInstance(Type.GetType("DataDynamics.ActiveReports." & x.@Type))
        For Each a In x.Attributes
            Dim f = o.GetType.GetField(a.Name.LocalName)
            If f IsNot Nothing Then f.SetValue(o, If(f.FieldType.IsEnum, [Enum].Parse(f.FieldType, a.Value), Convert.ChangeType(a.Value, f.FieldType)))
        Next
        Return o
    End Function

    Public Sub Run()
        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        Dim view As DataView = If(TypeOf DataSource Is DataTable, DataSource.DefaultView, DataSource)
        Dim rows = view.Cast(Of DataRowView).Select(Function(v) v.Row).ToList
        Dim ph = Sections.OfType(Of PageHeader).First, pf = Sections.OfType(Of PageFooter).First
        Dim detail = Sections.OfType(Of Detail).First
        Dim foots = Sections.OfType(Of GroupFooter).Reverse.ToList
        mHeads = Sections.OfType(Of GroupHeader).ToList
        Dim n = mHeads.Count
        ReDim mInst(n - 1), mOpen(n - 1)
        mBands = New List(Of Band)
        mPage = 1 : mY = 0 : mBody = False
        mRoom = mLayout.@PaperHeight - mLayout.@TopMargin - mLayout.@BottomMargin - ph.Height - pf.Height

        Put(Sections.OfType(Of ReportHeader).First, Nothing, -1)
        For k = 0 To rows.Count - 1
            Dim b = 0
            If k > 0 Then
                b = n
                For i = n - 1 To 0 Step -1
                    If mHeads(i).DataField <> "" AndAlso Not rows(k)(mHeads(i).DataField).Equals(rows(k - 1)(mHeads(i).DataField)) Then b = i
                Next
                For i = n - 1 To b Step -1
                    Put(foots(i), rows(k - 1), i)
                Next
            End If
            For i = b To n - 1
                mInst(i) += 1
                mOpen(i) = rows(k)
                Put(mHeads(i), rows(k), i)
            Next
            Put(detail, rows(k), n)
        Next
        If rows.Count > 0 Then
            For i = n - 1 To 0 Step -1
                Put(foots(i), rows.Last, i)
            Next
        End If
        Put(Sections.OfType(Of ReportFooter).First, Nothing, -1)

        ' The pages are laid out; now each band prints, and each page's header and footer once it is complete.
        Document = New Document With {.PaperWidth = mLayout.@PaperWidth, .PaperHeight = mLayout.@PaperHeight}
        For p = 1 To mPage
            Document.Pages.Add(New List(Of ARControl))
        Next
        Dim top As Integer = mLayout.@TopMargin, prev As Band = Nothing
        For Each b In mBands.Concat({Nothing})
            If prev IsNot Nothing AndAlso (b Is Nothing OrElse b.Page > prev.Page) Then
                Print(ph, prev, top)
                Print(pf, prev, Document.PaperHeight - mLayout.@BottomMargin - pf.Height)
            End If
            If b IsNot Nothing Then Print(b.Sec, b, top + ph.Height + b.Top)
            prev = b
        Next
    End Sub

    Private Sub Put(ByVal s As Section, ByVal r As DataRow, ByVal lv As Integer)
        Dim g = TryCast(s, GroupHeader)
        If mBody AndAlso g IsNot Nothing AndAlso g.NewPage = NewPage.Before Then
            ' The outer headers printed since the last detail or footer go to the new page with it.
            Dim moved = mBands.GetRange(mMark, mBands.Count - mMark)
            mBands.RemoveRange(mMark, moved.Count)
            NewPageFor(If(moved.Count > 0, moved(0).Level, lv))
            moved.ForEach(Sub(m) Add(m.Sec, m.Row, m.Level))
        ElseIf mY + s.Height > mRoom Then
            NewPageFor(lv)
        End If
        Add(s, r, lv)
        If TypeOf s Is Detail OrElse TypeOf s Is GroupFooter Then mBody = True : mMark = mBands.Count
    End Sub

    ' Starts a page with the repeating headers of the groups outside level lv, which stay open there.
    Private Sub NewPageFor(ByVal lv As Integer)
        mPage += 1 : mY = 0 : mBody = False
        For i = 0 To lv - 1
            If mHeads(i).RepeatStyle <> RepeatStyle.None Then Add(mHeads(i), mOpen(i), i)
        Next
    End Sub

    Private Sub Add(ByVal s As Section, ByVal r As DataRow, ByVal lv As Integer)
        mBands.Add(New Band With {.Sec = s, .Row = r, .Level = lv, .Page = mPage, .Top = mY, .Inst = mInst.Clone})
        mY += s.Height
    End Sub

    ' Sets the values of the section's text boxes for band b, fires its events and keeps its visible controls on b's page at y.
    Private Sub Print(ByVal s As Section, ByVal b As Band, ByVal y As Integer)
        For Each t In s.Controls.OfType(Of TextBox)
            Dim g = mHeads.FindIndex(Function(h) h.Name = t.SummaryGroup)
            Dim same = mBands.Where(Function(x) x.Level >= g AndAlso x.Inst(g) = b.Inst(g))
            If t.SummaryType = SummaryType.PageCount Then
                t.Value = If(t.SummaryRunning = SummaryRunning.Group, b.Page, same.Max(Function(x) x.Page)) - same.Min(Function(x) x.Page) + 1
            ElseIf t.SummaryType = SummaryType.SubTotal Then
                t.Value = same.Where(Function(x) TypeOf x.Sec Is Detail).Sum(Function(x) Val(x.Row(t.DataField)))
            ElseIf t.DataField <> "" Then
                t.Value = b.Row(t.DataField)
            End If
        Next
        s.Fire(0)
        s.Fire(1)
        For Each c In s.Controls.Where(Function(x) x.Visible)
            Dim k = c.Copy
            k.Left += mLayout.@LeftMargin
            k.Top += y
            Document.Pages(b.Page - 1).Add(k)
        Next
        s.Fire(2)
    End Sub
End Class
