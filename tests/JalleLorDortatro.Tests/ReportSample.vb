Imports JalleLor.Dortatro.Printing

''' <summary>A small 1.0 report script and the data it prints, shared by the report tests.</summary>
Friend Module ReportSample

    ''' <summary>Blocks and entries as the 1.0 parser splits them (LF only).</summary>
    Friend Function Script(ParamArray Blocks As String()()) As String
        Return String.Join(vbLf & "|END|" & vbLf, Blocks.Select(Function(b) String.Join(vbLf & "|FLD|", b)))
    End Function

    ''' <summary>
    ''' Margins 50, report header 40, page header 30, body 700 (absolute 120-820), page footer 30,
    ''' report footer 30. One group over Data by Kind at 130: header 25, two details of 20 (the
    ''' second suppressed when Qty &lt; 10), footer 20.
    ''' </summary>
    Friend ReadOnly Property MainScript As String
        Get
            Return Script(
                {"REPORT", "VERSION~1.0"},
                {"PAGE", "TOPMARGIN~50", "BOTTOMMARGIN~50", "LEFTMARGIN~50", "RIGHTMARGIN~50", "REPORTHEADER~40", "HEADER~30", "BODY~700", "FOOTER~30", "REPORTFOOTER~30"},
                {"GROUP", "NAME~Kinds", "TOP~130", "HEADER~25", "DETAIL~20", "DETAIL~20", "CONDITION~Data!Qty<10", "FOOTER~20", "TABLE~Data", "FIELD~Kind"},
                {"STRING", "TEXT~{Header!Title.0}", "LEFT~50", "TOP~50", "WIDTH~500", "HEIGHT~30", "FONTSIZE~14", "FONTSTYLE~1"},
                {"STRING", "TEXT~Inventory list", "LEFT~50", "TOP~90", "WIDTH~300", "HEIGHT~25"},
                {"DYNAMICIMAGE", "TEXT~{Header!Logo.0}", "LEFT~650", "TOP~50", "WIDTH~100", "HEIGHT~40", "IMAGELAYOUT~1"},
                {"STRING", "TEXT~Kind @|@Data!Kind.#", "LEFT~50", "TOP~130", "WIDTH~300", "HEIGHT~20"},
                {"STRING", "TEXT~{Data!Name.#} x {Data!Qty.#}", "LEFT~80", "TOP~155", "WIDTH~400", "HEIGHT~20"},
                {"STRING", "TEXT~large lot {Data!Name.#}", "LEFT~80", "TOP~175", "WIDTH~400", "HEIGHT~20"},
                {"HLINE", "LEFT~50", "TOP~200", "WIDTH~700", "HEIGHT~2"},
                {"STRING", "TEXT~Page #|#PAGE! of {#PAGECOUNT!}", "LEFT~50", "TOP~825", "WIDTH~300", "HEIGHT~20"},
                {"STRING", "TEXT~Closing remark", "LEFT~50", "TOP~855", "WIDTH~300", "HEIGHT~20"})
        End Get
    End Property

    Friend Function Data() As DataSet
        Dim ds As New DataSet("ReportData")
        Dim h = ds.Tables.Add("Header")
        h.Columns.Add("Title", GetType(String))
        h.Columns.Add("Logo", GetType(Byte()))
        Using logo As New Drawing.Bitmap(20, 8), png As New MemoryStream()
            Drawing.Graphics.FromImage(logo).Clear(Drawing.Color.Red)
            logo.Save(png, Drawing.Imaging.ImageFormat.Png)
            h.Rows.Add("Stock of Depot North", png.ToArray())
        End Using
        Dim d = ds.Tables.Add("Data")
        d.Columns.Add("Kind", GetType(String))
        d.Columns.Add("Name", GetType(String))
        d.Columns.Add("Qty", GetType(Integer))
        d.Columns.Add("Made", GetType(Date))
        d.Rows.Add("Bolt", "Hex bolt", 4, #3/5/2024#)
        d.Rows.Add("Bolt", "Carriage bolt", 12, #4/6/2024#)
        d.Rows.Add("Nut", "Wing nut", 30, #5/7/2024#)
        Return ds
    End Function

    ''' <summary>Writes Text to a new temporary file and loads it as a Report.</summary>
    Friend Function Load(Text As String) As Report
        Dim p = Path.Combine(Path.GetTempPath(), "jalle_" & Guid.NewGuid().ToString("N") & ".rpt")
        File.WriteAllText(p, Text)
        Try
            Return New Report(p)
        Finally
            File.Delete(p)
        End Try
    End Function

End Module
