''' <summary>
''' The program's start and what its forms and reports share.
''' </summary>
Public Module modMT0311

    Public gFrmプリント範囲 As frmプリント範囲      'プリント範囲画面

    Public Sub Main()
        gFrmプリント範囲 = New frmプリント範囲
        Application.Run(gFrmプリント範囲)
    End Sub

    ''' <summary>
    ''' The integer of a numeric text, else 0.
    ''' </summary>
    Public Function fncCheck_CInt(ByVal strValue As String) As Integer
        If IsNumeric(strValue) Then Return CInt(strValue)
        Return 0
    End Function

End Module
