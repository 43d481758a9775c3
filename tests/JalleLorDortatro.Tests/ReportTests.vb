Imports System.Threading
Imports JalleLor.Dortatro.Printing

''' <summary>The report jobs: load, save, print to the CUPS "PDF" queue, preview.</summary>
Public Class ReportTests

    <Fact>
    Public Sub LoadsScriptSavesXmlAndLoadsItBack()
        Dim rpt = ReportSample.Load(ReportSample.MainScript)
        Assert.Equal("1.0", rpt.Version)
        ' MainScript defines exactly one group; Single fails otherwise.
        Dim grp = rpt.PageBody.Groups.Single()
        Assert.Equal({20, 20}, grp.Details.Select(Function(d) CInt(d.Size)).ToArray())
        Assert.Equal("Data!Qty<10", grp.Details(1).Condition)
        ' Absolute script Y is rebased to the band or group part holding the field; old tokens are upgraded.
        Assert.Equal("Kind {Data!Kind.#}", grp.Header.Fields.Single().Text)
        ' The group starts at 130; after header 25 and the first detail 20, the second detail
        ' starts at 175, where "large lot" sits, so its Y becomes 0.
        Assert.Equal(0, grp.Details(1).Fields(0).Y)
        ' The body ends at 120 + 700 = 820, so the footer field at 825 lands at 5 within the page
        ' footer.
        Assert.Equal(5, rpt.PageFooter.Fields.Single().Y)
        Assert.Equal("Page {#PAGE!} of {#PAGECOUNT!}", rpt.PageFooter.Fields.Single().Text)
        Assert.Equal("Closing remark", rpt.ReportFooter.Fields.Single().Text)

        Dim p = Path.Combine(Path.GetTempPath(), "jalle_saved.rpt")
        rpt.Save(p)
        Dim xml = File.ReadAllText(p)
        Assert.Contains(" Version=""2.0""", xml)
        Dim back As New Report(p)
        File.Delete(p)
        Assert.Equal("2.0", back.Version)
        Assert.Equal(700.0F, back.PageBody.Size)
        Assert.Equal("Data!Qty<10", back.PageBody.Groups(0).Details(1).Condition)
        Assert.Equal("{Data!Name.#} x {Data!Qty.#}", back.PageBody.Groups(0).Details(0).Fields(0).Text)
        ' FONTSTYLE~1 is FontStyle.Bold.
        Assert.Equal(Drawing.FontStyle.Bold, back.ReportHeader.Fields(0).Font.Style)
        ' The HLINE at 200 falls in the group footer, which begins at 175 + 20 = 195.
        Assert.Equal([Enum].FieldType.HLine, back.PageBody.Groups(0).Footer.Fields(0).Type)

        ' Data saved in a script keeps its accented letters.
        Dim saved = ReportSample.Data()
        saved.Tables("Data").Rows(0)("Name") = "Sechskant Größe 8"
        Dim schema = saved.GetXmlSchema()
        ' Drops the XML declaration, up to and including "?>", so the schema text can be embedded
        ' in the script.
        schema = schema.Substring(schema.IndexOf("?>") + 2)
        Dim withData = ReportSample.Load(ReportSample.Script({"REPORT", "VERSION~1.0", "SCHEMA~" & schema, "SAVEDATA~True", "DATA~" & saved.GetXml()}))
        Assert.Equal("Sechskant Größe 8", withData.DataSet.Tables("Data").Rows(0)("Name"))
    End Sub

    <Fact>
    Public Sub PrintsGroupsDetailsFootersAndSubReportToPdf()
        Dim ds = ReportSample.Data()
        Dim rpt = ReportSample.Load(ReportSample.MainScript)
        rpt.DataSet = ds
        rpt.Printer = "PDF"
        Assert.Equal("PDF", rpt.Printer)
        ' A long note (41 words, the first this run's own) in a CanGrow field prints whole.
        Dim Note = "run" & (Guid.NewGuid().GetHashCode() And Integer.MaxValue) & String.Concat(Enumerable.Range(1, 40).Select(Function(i) " word" & i))
        Dim subReport = ReportSample.Load(ReportSample.Script(
            {"REPORT", "VERSION~1.0"},
            {"PAGE", "TOPMARGIN~50", "BOTTOMMARGIN~50", "HEADER~30", "BODY~800", "FOOTER~30"},
            {"GROUP", "TOP~80", "DETAIL~25", "TABLE~Header", "FIELD~Title"},
            {"STRING", "TEXT~Notes on {Header!Title.#}: " & Note, "WORDWRAP~True", "LEFT~50", "TOP~80", "WIDTH~300", "HEIGHT~25"}))
        subReport.PageBody.Groups(0).Header.Fields(0).CanGrow = True
        subReport.DataSet = ds
        rpt.AddSubReport(subReport, True, False, False)

        Dim text = PrintToPdf(rpt, Note.Split(" "c)(0))

        Assert.Contains("Stock of Depot North", text)
        Assert.Contains("Inventory list", text)
        Assert.Contains("Kind Bolt", text)
        Assert.Contains("Kind Nut", text)
        Assert.Contains("Hex bolt x 4", text)
        Assert.Contains("Carriage bolt x 12", text)
        Assert.Contains("Wing nut x 30", text)
        Assert.Contains("large lot Carriage bolt", text)
        ' Hex bolt's Qty of 4 is below 10, so its second detail line is suppressed.
        Assert.DoesNotContain("large lot Hex bolt", text)
        Assert.Contains("Page 1 of 2", text)
        Assert.Contains("Closing remark", text)
        ' Whitespace is collapsed because the wrapped note spans several layout lines.
        Assert.Contains("Notes on Stock of Depot North: " & Note, System.Text.RegularExpressions.Regex.Replace(text, "\s+", " "))
        ' Pages are split on form feed (character 12). The chunk holding the appended image list,
        ' whose header has an x-ppi column, is excluded, leaving two printed pages.
        Assert.Equal(2, text.Split(ChrW(12)).Count(Function(s) s.Trim() <> "" AndAlso Not s.Contains("x-ppi")))
        ' The logo comes from the Header row's PNG bytes (a DynamicImage field).
        Assert.Matches("\n\s+1\s+0\s+image\s+20\s+8\s", text)
    End Sub

    <Fact>
    Public Sub PrintPreviewBuildsItsPages()
        Dim rpt = ReportSample.Load(ReportSample.MainScript)
        ' A report without a DataSet loads one from its connection.
        Dim xml = Path.Combine(Path.GetTempPath(), "jalle_data_" & Guid.NewGuid.ToString("N") & ".xml")
        ReportSample.Data().WriteXml(xml, XmlWriteMode.WriteSchema)
        rpt.Connections.Add(New SubClass.ConnectionSettings With {.DataSourceType = [Enum].DataSourceType.XML, .ConnectionString = xml})
        rpt.DataSet = Nothing
        rpt.Printer = "PDF"
        Dim dialog = rpt.PrintPreview()
        Assert.NotNull(dialog)
        dialog.WindowState = Windows.Forms.FormWindowState.Normal
        dialog.Show()
        Try
            Dim until = Date.Now.AddSeconds(20)
            ' The preview builds its pages on the message loop, so DoEvents pumps it for up to 20
            ' seconds until a page number is set.
            While rpt.PrinterProperties.PageNumber = 0 AndAlso Date.Now < until
                Windows.Forms.Application.DoEvents()
                Thread.Sleep(50)
            End While
            Assert.Equal(1, rpt.PrintPages.Count)
            Assert.Equal(1, rpt.PrinterProperties.PageNumber)
            ' One page holds both groups, Bolt and Nut.
            Assert.Equal(2, rpt.PrintPages(0).PageBody.Groups.Count)
        Finally
            dialog.Close()
            File.Delete(xml)
        End Try
    End Sub

    ''' <summary>
    ''' Prints and returns the text of the PDF that cups-pdf writes (Out ${HOME}/PDF, set by
    ''' tests/setup.sh) that holds Mark (others print there too); pages are separated by form feeds.
    ''' </summary>
    Private Function PrintToPdf(rpt As Report, Mark As String) As String
        Dim dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        rpt.Print()
        Dim until = Date.Now.AddSeconds(60)
        Dim pdf As String = Nothing
        While pdf Is Nothing AndAlso Date.Now < until
            Thread.Sleep(500)
            ' Each PDF in the folder is converted to text on standard output ("-") and searched
            ' for Mark. Others print to the same folder, so the first file containing it is taken.
            If Directory.Exists(dir) Then pdf = Directory.GetFiles(dir, "*.pdf").FirstOrDefault(Function(f) Run("pdftotext", """" & f & """ -").Contains(Mark))
        End While
        Assert.True(pdf IsNot Nothing, "no PDF with " & Mark & " appeared in " & dir)
        Dim text As String = Run("pdftotext", "-layout """ & pdf & """ -")
        ' The list of the PDF's images follows the text.
        text &= Run("pdfimages", "-list """ & pdf & """")
        ' Setting KEEP_PDF to any value keeps the file for inspection.
        If Environment.GetEnvironmentVariable("KEEP_PDF") Is Nothing Then File.Delete(pdf)
        Return text
    End Function

    Private Function Run(tool As String, args As String) As String
        Dim psi As New ProcessStartInfo(tool, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p = Process.Start(psi)
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' A tool that exits with an error yields an empty string, so an unreadable PDF simply
            ' does not match Mark.
            Return If(p.ExitCode = 0, output, "")
        End Using
    End Function

End Class
