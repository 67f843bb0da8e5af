''' <summary>
''' The start of MT0311, through the print range form as Sub Main opens it.
''' </summary>
Public Class MT0311Tests

    ' Opens the print range form as Sub Main does.
    Private Function Start() As frmプリント範囲
        gFrmプリント範囲 = New frmプリント範囲
        gFrmプリント範囲.Show()
        Return gFrmプリント範囲
    End Function

    <Fact>
    Public Sub StartLoadsTheCompanyRecord()
        Dim frm = Start()
        Assert.Equal("株式会社みなと商店", frm.gudtSystmInfo.mstrNM)
        Assert.Equal("みなとビル4F", frm.gudtSystmInfo.mstrADDR2)
        Assert.Equal("03-1234-5679", frm.gudtSystmInfo.mstrFAX)
    End Sub

End Class
