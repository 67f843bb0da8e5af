' Stand-in for the ActiveReports preview: draws the kept pages of a Document one under another and scrolls.

Namespace Viewer
    Public Class Viewer
        Inherits ScrollableControl
        Private mDocument As Document

        Public Property Document() As Document
            Get
                Return mDocument
            End Get
            Set(ByVal value As Document)
                mDocument = value
                AutoScroll = True
                AutoScrollMinSize = New Size(value.PaperWidth \ 15, value.PaperHeight * value.Pages.Count \ 15)
                Invalidate()
            End Set
        End Property

        ' The pages are drawn in twips, 15 to a pixel.
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If mDocument Is Nothing Then Return
            ' Every text is drawn in this one 150-twip font, unlike ActiveReports, which draws
            ' each control in its own font.
            Dim gr = e.Graphics, f As New Font(Font.FontFamily, 150, GraphicsUnit.Pixel)
            gr.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)
            gr.ScaleTransform(1 / 15.0F, 1 / 15.0F)
            For p = 0 To mDocument.Pages.Count - 1
                Dim y = p * mDocument.PaperHeight
                gr.FillRectangle(Brushes.White, 0, y, mDocument.PaperWidth, mDocument.PaperHeight - 150)
                For Each c In mDocument.Pages(p)
                    If TypeOf c Is Line Then
                        gr.DrawLine(Pens.Black, c.Left, y + c.Top, c.Left + c.Width, y + c.Top + c.Height)
                    ElseIf TypeOf c Is Shape Then
                        gr.DrawRectangle(Pens.Black, c.Left, y + c.Top, c.Width, c.Height)
                    Else
                        gr.DrawString(c.Text, f, Brushes.Black, New RectangleF(c.Left, y + c.Top, c.Width, c.Height))
                    End If
                Next
            Next
        End Sub
    End Class
End Namespace
