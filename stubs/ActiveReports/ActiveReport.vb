' Stand-in for the ActiveReports report engine, a commercial product that no package registry
' serves. It holds only what MT0710A calls: the layout loader, the sections and their controls,
' the fields, the DataInitialize and FetchData events, and Run, which lays the fetched rows out
' in groups and pages and writes each page as text. It draws nothing: no fonts, paper sizes,
' export formats or viewer.

''' <summary>
''' A report in unbound mode: the layout comes from an embedded XML resource, DataInitialize
''' declares the fields and FetchData fills them one row per call until EOF.
''' </summary>
Public Class ActiveReport

    Public Class FetchEventArgs
        Inherits EventArgs
        Public Property EOF As Boolean = True
    End Class

    Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    Public ReadOnly Property Fields As New FieldCollection
    Public ReadOnly Property Document As New Document

    Private ReadOnly mlstSections As New List(Of Section)
    Private mblnPageOpen As Boolean
    Private mblnPageUsed As Boolean
    Private mlstSum As List(Of TextBox) 'SubTotal boxes, collected once per run
    Private mlstPageCount As List(Of TextBox) 'PageCount boxes, collected once per run

    Public ReadOnly Property Sections(ByVal strName As String) As Section
        Get
            Return mlstSections.Find(Function(sec) sec.Name = strName)
        End Get
    End Property

    ''' <summary>
    ''' Reads the layout resource from the type's assembly. Each child of the root is a section
    ''' whose element name is its class, each child of a section a control; attributes set the
    ''' properties of the same name.
    ''' </summary>
    Public Sub LoadLayout(ByVal objType As Type, ByVal strResource As String)
        Using stmLayout = objType.Assembly.GetManifestResourceStream(strResource)
            If stmLayout Is Nothing Then Throw New ArgumentException("No layout resource " & strResource)
            For Each xSection In XElement.Load(stmLayout).Elements()
                Dim secNew = CType(fncCreate(xSection), Section)
                For Each xControl In xSection.Elements()
                    secNew.Controls.Add(CType(fncCreate(xControl), ReportControl))
                Next
                mlstSections.Add(secNew)
            Next
        End Using
    End Sub

    Private Shared Function fncCreate(ByVal xItem As XElement) As Object
        Dim objNew = Activator.CreateInstance(Type.GetType(GetType(Section).Namespace & "." & xItem.Name.LocalName, True))
        For Each xAttr In xItem.Attributes()
            Dim prp = objNew.GetType().GetProperty(xAttr.Name.LocalName)
            If prp.PropertyType.IsEnum Then
                prp.SetValue(objNew, [Enum].Parse(prp.PropertyType, xAttr.Value))
            Else
                prp.SetValue(objNew, Convert.ChangeType(xAttr.Value, prp.PropertyType, Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return objNew
    End Function

    ''' <summary>
    ''' Raises DataInitialize once, then FetchData until EOF. A change in a group header's field
    ''' closes that group and the ones inside it (footers inner first, printed with the closing
    ''' group's values) and opens them again (headers outer first) before the Detail prints.
    ''' </summary>
    Public Sub Run()
        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        Dim lstHeader = mlstSections.OfType(Of GroupHeader)().ToList()
        ' The footers stand in reverse order of their headers: lstFooter(k) closes lstHeader(k).
        Dim lstFooter = mlstSections.OfType(Of GroupFooter)().Reverse().ToList()
        Dim intOpen As Integer = 0
        Dim dicLast = fncFields_Copy()
        mlstSum = fncTextBoxes(SummaryType.SubTotal)
        mlstPageCount = fncTextBoxes(SummaryType.PageCount)
        Do
            Dim eArgs As New FetchEventArgs
            RaiseEvent FetchData(Me, eArgs)
            If eArgs.EOF Then Exit Do
            Dim intBreak As Integer = 0
            Do While intBreak < intOpen AndAlso Equals(lstHeader(intBreak).mobjKey, Fields(lstHeader(intBreak).DataField).Value)
                intBreak += 1
            Loop
            Dim dicNow = fncFields_Copy()
            If intBreak < intOpen Then
                subFields_Set(dicLast)
                subGroups_Close(lstFooter, intOpen, intBreak)
                subFields_Set(dicNow)
            End If
            For intG = intBreak To lstHeader.Count - 1
                subGroup_Open(lstHeader(intG))
            Next
            intOpen = lstHeader.Count
            For Each txtSum In mlstSum
                txtSum.mdecValue += Decimal.Parse(CStr(Fields(txtSum.DataField).Value), Globalization.NumberStyles.Number)
            Next
            subPrint(mlstSections.OfType(Of Detail)().FirstOrDefault())
            dicLast = dicNow
        Loop
        subGroups_Close(lstFooter, intOpen, 0)
        If mblnPageOpen Then subPage_Close()
    End Sub

    Private Function fncFields_Copy() As Dictionary(Of String, Object)
        Return Fields.ToDictionary(Function(fld) fld.Key, Function(fld) fld.Value.Value)
    End Function

    Private Sub subFields_Set(ByVal dicValues As Dictionary(Of String, Object))
        For Each fld In dicValues
            Fields(fld.Key).Value = fld.Value
        Next
    End Sub

    Private Function fncTextBoxes(ByVal typSummary As SummaryType) As List(Of TextBox)
        Return mlstSections.SelectMany(Function(sec) sec.Controls.OfType(Of TextBox)()).Where(Function(txt) txt.SummaryType = typSummary).ToList()
    End Function

    Private Sub subGroups_Close(ByVal lstFooter As List(Of GroupFooter), ByVal intOpen As Integer, ByVal intTo As Integer)
        For intG = intOpen - 1 To intTo Step -1
            subPrint(lstFooter(intG))
        Next
    End Sub

    ''' <summary>
    ''' Resets the sums and page numbers that run over this group, starts a new page when the
    ''' header asks for one and the current page already holds more than its page header, then
    ''' prints the header.
    ''' </summary>
    Private Sub subGroup_Open(ByVal secHeader As GroupHeader)
        secHeader.mobjKey = Fields(secHeader.DataField).Value
        For Each txtSum In mlstSum.Concat(mlstPageCount)
            If txtSum.SummaryGroup = secHeader.Name AndAlso txtSum.SummaryRunning <> SummaryRunning.All Then txtSum.mdecValue = 0
        Next
        If secHeader.NewPage AndAlso mblnPageUsed Then subPage_Close()
        subPrint(secHeader)
    End Sub

    Private Sub subPage_Open()
        Document.Pages.Add("")
        mblnPageOpen = True
        For Each txtPage In mlstPageCount
            txtPage.mdecValue += 1
        Next
        subOut(mlstSections.OfType(Of PageHeader)().FirstOrDefault())
        mblnPageUsed = False
    End Sub

    Private Sub subPage_Close()
        subOut(mlstSections.OfType(Of PageFooter)().FirstOrDefault())
        mblnPageOpen = False
    End Sub

    Private Sub subPrint(ByVal secPrint As Section)
        If Not mblnPageOpen Then subPage_Open()
        subOut(secPrint)
        mblnPageUsed = True
    End Sub

    ''' <summary>
    ''' Gives each bound control its text, raises Format, then, if the section is visible, writes
    ''' its visible texts to the current page a line per row of controls, each at its Left, and
    ''' keeps its bookmarks. A Detail whose BackColor is not white is marked with "*".
    ''' </summary>
    Private Sub subOut(ByVal secOut As Section)
        If secOut Is Nothing Then Return
        For Each ctl In secOut.Controls
            Dim txt = TryCast(ctl, TextBox)
            Select Case If(txt Is Nothing, SummaryType.None, txt.SummaryType)
                Case SummaryType.SubTotal
                    ctl.Text = txt.mdecValue.ToString("#,##0")
                Case SummaryType.PageCount
                    ctl.Text = txt.mdecValue.ToString()
                Case Else
                    If ctl.DataField <> "" Then ctl.Text = Convert.ToString(Fields(ctl.DataField).Value)
            End Select
        Next
        secOut.subFormat_Raise()
        If secOut.Visible Then
            Dim strMark = If(TypeOf secOut Is Detail AndAlso secOut.BackColor <> Color.White, "* ", "  ")
            Dim lstRows = secOut.Controls.Where(Function(c) c.Visible AndAlso c.Text <> "").OrderBy(Function(c) c.Top).ThenBy(Function(c) c.Left).GroupBy(Function(c) c.Top)
            For Each grpRow In lstRows
                Dim strLine As String = ""
                For Each ctl In grpRow
                    strLine &= Space(Math.Max(If(strLine = "", 0, 1), CInt(ctl.Left * 16) - fncWidth(strLine))) & ctl.Text
                Next
                Document.Pages(Document.Pages.Count - 1) &= strMark & strLine & vbLf
            Next
            Document.Bookmarks.AddRange(secOut.mlstBookmark)
        End If
        secOut.mlstBookmark.Clear()
    End Sub

    ' Full-width characters take two columns of the text page.
    Private Shared Function fncWidth(ByVal strText As String) As Integer
        Return strText.Sum(Function(c) If(AscW(c) >= &H1100, 2, 1))
    End Function

End Class

Public Class Field
    Public Property Value As Object
End Class

''' <summary>
''' The report's fields by name. A value stays until it is set again.
''' </summary>
Public Class FieldCollection
    Inherits Dictionary(Of String, Field)

    Public Overloads Sub Add(ByVal strName As String)
        MyBase.Add(strName, New Field)
    End Sub
End Class

''' <summary>
''' The finished report: each page's text and the bookmarks in the order they were added.
''' </summary>
Public Class Document
    Public ReadOnly Property Pages As New List(Of String)
    Public ReadOnly Property Bookmarks As New List(Of String)

    Public Function GetText() As String
        Dim sbText As New Text.StringBuilder
        For intP = 0 To Pages.Count - 1
            sbText.Append("---- page " & (intP + 1) & " ----" & vbLf & Pages(intP))
        Next
        sbText.Append("---- bookmarks ----" & vbLf)
        For Each strMark In Bookmarks
            sbText.Append(strMark & vbLf)
        Next
        Return sbText.ToString()
    End Function
End Class
