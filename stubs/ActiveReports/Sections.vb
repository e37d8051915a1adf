' Stand-in for the ActiveReports report engine (see ActiveReport.vb): the sections and controls
' that a layout holds, with the members that MT0710A and Run use.

Public Class Section
    Public Property Name As String
    Public Property Visible As Boolean = True
    Public Property BackColor As Color = Color.Transparent
    ''' <summary>The controls in layout order.</summary>
    Public ReadOnly Property Controls As New List(Of ReportControl)
    ''' <summary>Raised after the bound controls take their values, before the section prints.</summary>
    Public Event Format(ByVal sender As Object, ByVal e As EventArgs)
    Friend ReadOnly mlstBookmark As New List(Of String)

    Public Sub AddBookmark(ByVal strText As String)
        mlstBookmark.Add(strText)
    End Sub

    Friend Sub subFormat_Raise()
        RaiseEvent Format(Me, EventArgs.Empty)
    End Sub
End Class

Public Class PageHeader
    Inherits Section
End Class

Public Class PageFooter
    Inherits Section
End Class

Public Class Detail
    Inherits Section
End Class

Public Class GroupFooter
    Inherits Section
End Class

Public Class GroupHeader
    Inherits Section
    ''' <summary>The field the group breaks on.</summary>
    Public Property DataField As String
    ''' <summary>True: the group starts on a new page.</summary>
    Public Property NewPage As Boolean
    Friend mobjKey As Object
End Class

Public MustInherit Class ReportControl
    Public Property Name As String
    Public Property Left As Single
    Public Property Top As Single
    Public Property Width As Single
    Public Property Visible As Boolean = True
    Public Property Text As String = ""
    ''' <summary>The field whose value becomes Text before the section prints.</summary>
    Public Property DataField As String = ""
End Class

Public Class Label
    Inherits ReportControl
End Class

Public Class Line
    Inherits ReportControl
End Class

Public Enum SummaryType
    None
    ''' <summary>The sum of DataField over the rows of SummaryGroup.</summary>
    SubTotal
    ''' <summary>The page number within SummaryGroup.</summary>
    PageCount
End Enum

Public Enum SummaryRunning
    None
    Group
    ''' <summary>Never reset: runs over the whole report.</summary>
    All
End Enum

Public Class TextBox
    Inherits ReportControl
    Public Property SummaryType As SummaryType
    Public Property SummaryRunning As SummaryRunning
    ''' <summary>The name of the group header whose start resets the value.</summary>
    Public Property SummaryGroup As String = ""
    Friend mdecValue As Decimal
End Class
