Imports JalleLor.Dortatro.Printing
Imports JalleLor.Dortatro.Printing.SubClass

''' <summary>The rules printing rests on: field tokens, detail conditions, CanGrow, HideIfEmpty, the script parser.</summary>
Public Class ReportRuleTests

    Private Shared Function Text(rpt As Report, value As String, Optional Detail As Integer = 0, Optional HideIfEmpty As Boolean = False) As PrintField
        ' Builds a PrintField for a bare 300 by 20 text field so token expansion can be checked
        ' without laying out a page. Detail is passed to the PrintField constructor unchanged.
        Return New PrintField(New Field With {.Text = value, .Width = 300, .Height = 20, .HideIfEmpty = HideIfEmpty}, rpt, 0, Detail)
    End Function

    <Fact>
    Public Sub FieldTokensTakeRowsRelationsPagesAndDates()
        Dim rpt As New Report With {.DataSet = ReportSample.Data()}
        Dim kinds = rpt.DataSet.Tables.Add("Kinds")
        kinds.Columns.Add("Kind", GetType(String))
        kinds.Columns.Add("Label", GetType(String))
        kinds.Rows.Add("Bolt", "Bolts")
        kinds.Rows.Add("Nut", "Nuts")
        ' Kinds.Kind is the parent column and Data.Kind the child, so a Data row can reach its
        ' Kinds row through KindOf.
        rpt.DataSet.Relations.Add("KindOf", kinds.Columns("Kind"), rpt.DataSet.Tables("Data").Columns("Kind"))

        ' With Detail 1, ".#" takes row 1 of Data (Carriage bolt), ".2" takes row 2 (Wing nut),
        ' ".0" takes the only Header row, and ".KindOf" follows the relation from that Data row's
        ' Bolt to the label Bolts.
        Assert.Equal("Carriage bolt / Wing nut / Stock of Depot North / Bolts",
                     Text(rpt, "{Data!Name.#} / {Data!Name.2} / {Header!Title.0} / {Data!Label.KindOf}", 1).Text)
        ' Row 0 of Data was made on 3/5/2024, formatted as a short date in the current culture.
        Assert.Equal(#3/5/2024#.ToString("d"), Text(rpt, "{Data!Made.0}").Text)
        ' An unknown column leaves an {ERROR: marker in the text; with HideIfEmpty the whole text
        ' becomes empty instead.
        Assert.StartsWith("Qty {ERROR:", Text(rpt, "Qty {Data!Nope.#}").Text)
        Assert.Equal("", Text(rpt, "Qty {Data!Nope.#}", HideIfEmpty:=True).Text)

        rpt.PrinterProperties.PageNumber = 3
        ' GetFinalText resolves the page tokens. The page count is 0 because no pages were
        ' counted, the DATE token formats the current date with "yyyy", and an unknown token stays
        ' verbatim.
        Assert.Equal("Page 3 of 0, " & Now.ToString("yyyy") & " {#OTHER!}", Text(rpt, "Page {#PAGE!} of {#PAGECOUNT!}, {#DATE!yyyy} {#OTHER!}").GetFinalText)
        ' A sub-report numbers its pages with its parent's.
        Dim subReport As New Report With {.DataSet = rpt.DataSet}
        rpt.AddSubReport(subReport)
        Assert.Equal("3", Text(subReport, "{#PAGE!}").GetFinalText)
    End Sub

    <Theory>
    <InlineData("Data!Qty>=12", 1)>
    <InlineData("Data!Qty>12", 2)>
    <InlineData("Data!Qty<=12", 1)>
    <InlineData("Data!Qty<12", 2)>
    <InlineData("Data!Qty=12", 2)>
    <InlineData("Data!Qty<>12", 1)>
    <InlineData("Data!Nope=12", 3)>
    Public Sub DetailConditionSuppressesMatchingLines(Condition As String, Printed As Integer)
        ' Data's Qty values are 4, 12 and 30, and a line matching the condition is suppressed.
        ' Qty>=12 drops 12 and 30 and leaves 1; Qty=12 drops only Carriage bolt and leaves 2; a
        ' condition on the missing column Nope drops none and leaves 3.
        Dim rpt = ReportSample.Load(ReportSample.Script(
            {"REPORT", "VERSION~1.0"},
            {"PAGE", "TOPMARGIN~50", "BOTTOMMARGIN~50", "HEADER~30", "BODY~800", "FOOTER~30"},
            {"GROUP", "TOP~80", "HEADER~20", "DETAIL~20", "CONDITION~" & Condition, "TABLE~Data", "FIELD~Kind"},
            {"STRING", "TEXT~{Data!Name.#}", "LEFT~50", "TOP~100", "WIDTH~300", "HEIGHT~20"}))
        rpt.DataSet = ReportSample.Data()
        Dim page = SetUp(rpt)
        Assert.Equal(Printed, page.PageBody.Groups.Sum(Function(g) g.Details.Count))
    End Sub

    <Fact>
    Public Sub GroupLinesFillTheBodyAndAnEmptyBlockIsDropped()
        ' Lines of 20 fill the body, which already ends above the 100 high page footer, to within
        ' two lines (one for the group footer that would not fit).
        Dim rpt = ReportSample.Load(ReportSample.Script(
            {"REPORT", "VERSION~1.0"},
            {"PAGE", "TOPMARGIN~50", "BOTTOMMARGIN~50", "HEADER~30", "BODY~800", "FOOTER~100"},
            {"GROUP", "TOP~80", "HEADER~20", "DETAIL~20", "FOOTER~20", "TABLE~Data", "FIELD~Kind"},
            {"STRING", "TEXT~{Data!Name.#}", "LEFT~50", "TOP~100", "WIDTH~300", "HEIGHT~20"}))
        rpt.DataSet = ReportSample.Data()
        ' 60 rows of one kind make a single group of 1200 in lines, more than the body holds.
        rpt.DataSet.Tables("Data").Rows.Clear()
        For I As Integer = 1 To 60
            rpt.DataSet.Tables("Data").Rows.Add("Bolt", "Bolt " & I, I, Today)
        Next
        Dim page = SetUp(rpt)
        Dim Used As Single = page.PageBody.Groups.Sum(Function(g) g.Size)
        ' The allowance of 40 is two 20-high lines, the line that was cut and the group footer.
        Assert.InRange(Used, page.PageBody.Size - 40, page.PageBody.Size)

        ' A block that is not kept together and whose lines are all suppressed is dropped, though
        ' its header and footer would not fit the body.
        rpt = ReportSample.Load(ReportSample.Script(
            {"REPORT", "VERSION~1.0"},
            {"PAGE", "TOPMARGIN~50", "BOTTOMMARGIN~50", "HEADER~30", "BODY~800", "FOOTER~960"},
            {"GROUP", "TOP~80", "HEADER~20", "DETAIL~20", "CONDITION~Data!Qty>0", "FOOTER~20", "KEEPTOGETHER~False", "TABLE~Data", "FIELD~Kind"},
            {"STRING", "TEXT~{Data!Name.#}", "LEFT~50", "TOP~100", "WIDTH~300", "HEIGHT~20"}))
        rpt.DataSet = ReportSample.Data()
        ' Every Qty (4, 12, 30) is above 0, so each line is suppressed and no group remains.
        Assert.Empty(SetUp(rpt).PageBody.Groups)
    End Sub

    <Fact>
    Public Sub CanGrowWidensItsSectionAndHideIfEmptyDropsBlankFields()
        Dim rpt = ReportSample.Load(ReportSample.Script(
            {"REPORT", "VERSION~1.0"},
            {"PAGE", "TOPMARGIN~50", "BOTTOMMARGIN~50", "REPORTHEADER~40", "HEADER~30", "BODY~700", "FOOTER~30", "REPORTFOOTER~30"},
            {"STRING", "TEXT~", "HIDEIFEMPTY~True", "LEFT~50", "TOP~95", "WIDTH~60", "HEIGHT~20"},
            {"STRING", "TEXT~", "LEFT~150", "TOP~95", "WIDTH~60", "HEIGHT~20"},
            {"STRING", "TEXT~a long remark that cannot fit on one short line", "WORDWRAP~True", "LEFT~250", "TOP~95", "WIDTH~60", "HEIGHT~20"}))
        rpt.DataSet = ReportSample.Data()
        ' Fields(2) is the long word-wrapped remark. Fields(0) is empty with HideIfEmpty, and
        ' Fields(1) is empty without it.
        rpt.PageHeader.Fields(2).CanGrow = True
        Dim page = SetUp(rpt)
        ' Only the empty field with HideIfEmpty is dropped, so the grown remark moves to index 1.
        Assert.Equal(2, page.PageHeader.Fields.Count)
        Dim grown = page.PageHeader.Fields(1)
        Assert.True(grown.DrawArea(0, 0).Height > 20)
        ' The header grows by exactly the remark's extra height, 30 plus its height minus 20.
        Assert.Equal(30 + grown.DrawArea(0, 0).Height - 20, page.PageHeader.Size)
        ' The body starts below the top margin 50, the report header 40 and the grown page header.
        Assert.Equal(50 + 40 + page.PageHeader.Size, page.PageBody.CursorLocation)
        ' The report footer, like the report header, is laid out on the first page, below the body.
        Assert.Equal(page.PageBody.CursorLocation + page.PageBody.Size, page.ReportFooter.CursorLocation)

        rpt.PageHeader.Fields(2).CanGrow = False
        Assert.Equal(30.0F, SetUp(rpt).PageHeader.Size)
    End Sub

    <Fact>
    Public Sub NormalImageSmallerThanItsFieldTakesTheFieldsAlignment()
        Dim rpt = ReportSample.Load(ReportSample.MainScript)
        Dim f As New Field With {.Type = [Enum].FieldType.StaticImage, .Image = New Bitmap(20, 10), .X = 100, .Y = 50, .Width = 60, .Height = 30,
                                 .Justification = [Enum].Justification.Right, .VerticalAlignment = [Enum].VerticalAlignment.Bottom}
        ' Right and Bottom push the 20 by 10 image to the field's far corner: x is 100 + 60 - 20 =
        ' 140 and y is 50 + 30 - 10 = 70.
        Assert.Equal(New Rectangle(140, 70, 20, 10), New PrintField(f, rpt).DrawArea(0, 0))
        f.Justification = [Enum].Justification.Center : f.VerticalAlignment = [Enum].VerticalAlignment.Middle
        Assert.Equal(New Rectangle(120, 60, 40, 20), New PrintField(f, rpt).DrawArea(0, 0))
    End Sub

    <Fact>
    Public Sub ScriptWithoutVersionOrBrokenXmlIsAnInvalidReportFormat()
        ' The script has no REPORT block with a VERSION entry.
        Dim e1 = Assert.Throws(Of Exception)(Function() ReportSample.Load(ReportSample.Script({"PAGE", "TOPMARGIN~50"})))
        Assert.Equal("Invalid Report Format", e1.Message)
        ' Cut-off XML with an unclosed element is also reported as an invalid format.
        Dim e2 = Assert.Throws(Of Exception)(Function() ReportSample.Load("<Report Version=""2.0""><PageBody>"))
        Assert.Equal("Invalid Report Format", e2.Message)
    End Sub

    Private Shared Function SetUp(rpt As Report) As PrintPage
        Dim page As New PrintPage()
        ' SetupPage lays the report out against an off-screen bitmap of the same 850 by 1100 size.
        ' The Graphics is disposed once it returns, and the page keeps the layout.
        Using canvas = Graphics.FromImage(New Bitmap(850, 1100))
            page.SetupPage(canvas, rpt, 850, 1100)
        End Using
        Return page
    End Function

End Class
