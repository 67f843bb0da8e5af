' Stand-in for the ActiveReports engine: the report's sections, controls, their enums and the printed document,
' with only the members that the program uses.

Public Enum GroupKeepTogether
    None
    All
End Enum

Public Enum NewPage
    None
    Before
End Enum

Public Enum RepeatStyle
    None
    All
    OnPageIncludeNoDetail
End Enum

Public Enum SummaryRunning
    None
    Group
End Enum

Public Enum SummaryType
    None
    SubTotal
    PageCount
End Enum

Public Class Section
    Public Name As String
    Public Height As Integer
    Public CanGrow As Boolean = True
    Public Controls As New List(Of ARControl)
    Public Event Format As EventHandler
    Public Event BeforePrint As EventHandler
    Public Event AfterPrint As EventHandler

    ' Raises Format (0), BeforePrint (1) or AfterPrint (2).
    Friend Sub Fire(ByVal stage As Integer)
        Select Case stage
            Case 0
                RaiseEvent Format(Me, EventArgs.Empty)
            Case 1
                RaiseEvent BeforePrint(Me, EventArgs.Empty)
            Case 2
                RaiseEvent AfterPrint(Me, EventArgs.Empty)
        End Select
    End Sub
End Class

Public Class ReportHeader
    Inherits Section
End Class

Public Class PageHeader
    Inherits Section
End Class

Public Class GroupHeader
    Inherits Section
    Public DataField As String = ""
    Public GroupKeepTogether As GroupKeepTogether
    Public KeepTogether As Boolean
    Public NewPage As NewPage
    Public RepeatStyle As RepeatStyle
End Class

Public Class Detail
    Inherits Section
End Class

Public Class GroupFooter
    Inherits Section
End Class

Public Class PageFooter
    Inherits Section
End Class

Public Class ReportFooter
    Inherits Section
End Class

''' <summary>A control of a section; a printed copy of it, placed on its page, is kept in Document.Pages.</summary>
Public Class ARControl
    Public Name As String
    Public Left, Top, Width, Height As Integer
    Public Visible As Boolean = True
    Public Text As String = ""

    Friend Function Copy() As ARControl
        Return CType(MemberwiseClone(), ARControl)
    End Function
End Class

Public Class Label
    Inherits ARControl
End Class

Public Class TextBox
    Inherits ARControl
    Public DataField As String = ""
    Public MultiLine As Boolean = True
    Public SummaryGroup As String = ""
    Public SummaryRunning As SummaryRunning
    Public SummaryType As SummaryType

    ''' <summary>
    ''' In this stub Value lives only as the string in Text, so a number that is set reads back as a
    ''' String; an ActiveReports TextBox keeps the assigned object in Value apart from its formatted
    ''' Text.
    ''' </summary>
    Public Property Value() As Object
        Get
            Return Text
        End Get
        Set(ByVal value As Object)
            Text = Convert.ToString(value)
        End Set
    End Property
End Class

Public Class Line
    Inherits ARControl
End Class

Public Class Shape
    Inherits ARControl
End Class

Public Class Document
    Public PaperWidth, PaperHeight As Integer
    Public Pages As New List(Of List(Of ARControl))
End Class
