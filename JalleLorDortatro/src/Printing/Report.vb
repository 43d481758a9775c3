' Holds a printable report layout: margins, five bands of fields, the groups in the page body, the
' data and the settings for the connections that fill that data. A report is read from a path by
' XmlSerializer; if that fails, it is read from a text script of delimited blocks, and each parsed
' field is moved into the band its vertical position falls in. LoadDataSource refills the DataSet
' from the connections. Print and PrintPreview build a new PrintDocument in PrepareDocument. Its
' BeginPrint handler lays out every page into PrintPages up front, main report first and then each
' sub-report in order, and its PrintPage handler draws one stored page per call, using
' PrinterProperties.PageNumber as the cursor.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization
Imports JalleLor.Dortatro.IO
Imports JalleLor.Dortatro.Printing.[Enum]
Imports JalleLor.Dortatro.Printing.SubClass

Namespace Printing

''' <summary>
''' Members marked XmlAttribute or XmlElement are written by Save and read back by Open; members
''' marked XmlIgnore hold runtime printing state only.
''' </summary>
<XmlRoot("Report")> _
Public Class Report

    ''' <summary>
    ''' XmlSerializer builds instances through this public parameterless constructor. Both
    ''' constructors hook the preview control's KeyUp so the keyboard can page through the preview.
    ''' </summary>
    Public Sub New()
        AddHandler mPrintPreviewDialog.PrintPreviewControl.KeyUp, AddressOf Me.mPrintPreview_PrintPreviewControl_KeyUp
    End Sub

    Public Sub New(ByVal Path As String)
        AddHandler Me.mPrintPreviewDialog.PrintPreviewControl.KeyUp, AddressOf Me.mPrintPreview_PrintPreviewControl_KeyUp
        ' Remembered so that Save with no argument writes back to the same file.
        Me.mFilePath = Path
        ' Any exception in the XML path sends the file to the script parser. This includes Open's
        ' "Invalid Report Format" and the NullReferenceException raised when Open returns Nothing
        ' and loaded.Version is read.
        Try
            Dim loaded As Report = Me.Open(Path)
            ' A constructor cannot replace Me, so each persisted member of the deserialized copy
            ' is copied over one by one.
            Me.Version = loaded.Version
            Me.TopMargin = loaded.TopMargin
            Me.BottomMargin = loaded.BottomMargin
            Me.LeftMargin = loaded.LeftMargin
            Me.RightMargin = loaded.RightMargin
            Me.ReportHeader = loaded.ReportHeader
            Me.PageHeader = loaded.PageHeader
            Me.PageBody = loaded.PageBody
            Me.ReportFooter = loaded.ReportFooter
            Me.PageFooter = loaded.PageFooter
            Me.DataSet = loaded.DataSet
            Me.Connections = loaded.Connections
            Me.Landscape = loaded.Landscape
            ' The Printer setter calls ToUpper on its value, so a Nothing printer from the file is
            ' not passed to it.
            If loaded.Printer IsNot Nothing Then
                Me.Printer = loaded.Printer
            End If
            loaded = Nothing
        Catch
            ' If the file is not a valid script either, the exception thrown here is not caught
            ' and leaves the constructor.
            Me.LoadReport1_0Script(My.Computer.FileSystem.ReadAllText(Path))
        End Try
    End Sub

    ''' <summary>
    ''' Stamps Version "2.0" before writing, so a saved file is always read back through the XML
    ''' path. With no argument it writes to the constructor's path, which is Nothing for a report
    ''' made with the parameterless constructor.
    ''' </summary>
    Public Sub Save(Optional ByVal Path As String = Nothing)
        Me.Version = "2.0"
        If (Path Is Nothing) Then
            Path = Me.mFilePath
        End If
        Dim writer As New XmlTextWriter(Path, Nothing)
        Dim serializer As New XmlSerializer(GetType(Report))
        ' Only members not marked XmlIgnore are written, so sub-reports, PrintPages and
        ' PrintFileName are not saved.
        serializer.Serialize(writer, Me)
        writer.Close()
    End Sub

    ''' <summary>
    ''' Returns Nothing when CanDeserialize reports that the root element does not match Report. Any
    ''' read or parse error becomes a generic "Invalid Report Format" exception, and the original
    ''' error detail is dropped.
    ''' </summary>
    Private Function Open(ByVal Path As String) As Report
        Dim reader As XmlTextReader = Nothing
        Dim serializer As New XmlSerializer(GetType(Report))
        Try
            reader = New XmlTextReader(Path)
            ' Setting the resolver to Nothing stops the reader from fetching external DTDs or
            ' entities named in the file.
            reader.XmlResolver = Nothing
            If serializer.CanDeserialize(reader) Then
                Open = CType(serializer.Deserialize(reader), Report)
                reader.Close()
            Else
                Open = Nothing
                reader.Close()
            End If
        Catch
            reader.Close()
            Throw New Exception("Invalid Report Format")
        End Try
    End Function

    ''' <summary>
    ''' Parses the text script. The script is split into blocks on a line "|END|", and each block is
    ''' split on lines that start with "|FLD|". The first piece names the block kind and every later
    ''' piece is a "KEY~value" pair. For example, "STRING\n|FLD|TEXT~Hi\n|FLD|TOP~40" makes one
    ''' string field with Text "Hi" and Y 40. The script is rejected at the end unless some REPORT
    ''' block gives a VERSION.
    ''' </summary>
    Private Sub LoadReport1_0Script(ByVal Script As String)
        Dim flag As Boolean
        Dim settings As ConnectionSettings
        Dim grp As SubClass.Group
        Dim field2 As Field
        Dim fontName As String = ""
        Dim fontSize As Single
        Dim style As FontStyle
        Dim flag2 As Boolean = False
        ' The report header size is reset to 0, so a script with no REPORTHEADER key gets an empty
        ' report header band; the other bands keep their defaults.
        Me.ReportHeader.Size = 0
        Dim separator As String() = {ControlChars.Lf & "|END|" & ControlChars.Lf}
        ' RemoveEmptyEntries drops empty blocks, such as the one after a trailing separator.
        Dim strArray2 As String() = Script.Split(separator, StringSplitOptions.RemoveEmptyEntries)
        Dim i As Integer = 0
        Do While (i < strArray2.Length)
            Dim separator2 As String() = {ControlChars.Lf & "|FLD|"}
            Dim strArray As String() = strArray2(i).Split(separator2, StringSplitOptions.RemoveEmptyEntries)
            ' Only the block kind is upper-cased and trimmed; keys are matched exactly as written.
            Dim str4 As String = strArray(0).ToUpper.Trim
            ' These are reset for each block, so one block describes at most one connection, one
            ' group or one field. The font pieces fall back to an 8.25 pt regular Microsoft Sans
            ' Serif when the block does not set them.
            settings = Nothing
            grp = Nothing
            field2 = Nothing
            fontName = "Microsoft Sans Serif"
            fontSize = 8.25!
            style = FontStyle.Regular
            Dim num2 As Integer = (strArray.Count - 1)
            Dim j As Integer = 1
            Do While (j <= num2)
                ' The key is the text before the first "~" and the value is everything after it,
                ' so values may contain "~": "TEXT~a~b" gives key TEXT and value "a~b". If a piece
                ' has no "~", IndexOf returns -1 and the whole piece becomes both key and value.
                Dim str3 As String = strArray(j).Split(New Char() {"~"c})(0)
                Dim str2 As String = strArray(j).Substring((strArray(j).IndexOf("~") + 1))
                Select Case str4
                    Case "REPORT"
                        Select Case str3
                            Case "VERSION"
                                Me.Version = str2
                                flag2 = True
                            Case "SCHEMA"
                                ' The schema is read before any DATA so that the XML data is
                                ' loaded into typed tables.
                                Dim stream As New StringReader(str2)
                                If (Me.DataSet Is Nothing) Then
                                    Me.DataSet = New DataSet
                                End If
                                Me.DataSet.ReadXmlSchema(stream)
                                stream.Close()
                            Case "SAVEDATA"
                                ' flag is declared for the whole method, not per block, so
                                ' SAVEDATA in one REPORT block still applies to DATA in a later
                                ' block. It has to come before DATA, though.
                                flag = CBool(str2)
                            Case "DATA"
                                If flag Then
                                    Dim stream2 As New StringReader(str2)
                                    Me.DataSet.ReadXml(stream2)
                                    stream2.Close()
                                End If
                        End Select
                    Case "CONNECTION"
                        ' The connection is created and added on the first key of the block, so a
                        ' CONNECTION block with no keys adds nothing.
                        If (settings Is Nothing) Then
                            settings = New ConnectionSettings
                            Me.Connections.Add(settings)
                        End If
                        Select Case str3
                            Case "SOURCETYPE"
                                ' Enum values are stored as integers; a value that is not numeric
                                ' makes CInt throw, and the load fails.
                                settings.DataSourceType = CType(CInt(str2), DataSourceType)
                            Case "CONNECTIONSTRING"
                                settings.ConnectionString = str2
                            Case "TABLENAME"
                                settings.Table = str2
                            Case "QUERY"
                                settings.Query = str2
                        End Select
                    Case "PAGE"
                        Select Case str3
                            Case "TOPMARGIN"
                                Me.TopMargin = CSng(str2)
                            Case "BOTTOMMARGIN"
                                Me.BottomMargin = CSng(str2)
                            Case "LEFTMARGIN"
                                Me.LeftMargin = CSng(str2)
                            Case "RIGHTMARGIN"
                                Me.RightMargin = CSng(str2)
                            ' Band sizes must be read before any field block, because each field
                            ' is placed into a band at the end of its own block using the sizes
                            ' known at that point.
                            Case "REPORTHEADER"
                                Me.ReportHeader.Size = CSng(str2)
                            Case "HEADER"
                                Me.PageHeader.Size = CSng(str2)
                            Case "BODY"
                                Me.PageBody.Size = CSng(str2)
                            Case "FOOTER"
                                Me.PageFooter.Size = CSng(str2)
                            Case "REPORTFOOTER"
                                Me.ReportFooter.Size = CSng(str2)
                            Case "LANDSCAPE"
                                Me.Landscape = CBool(str2)
                        End Select
                    Case "PRINTER"
                        If (str3 = "NAME") Then
                            ' The setter keeps the name only if it matches an installed printer.
                            Me.Printer = str2
                        End If
                    Case "GROUP"
                        If (grp Is Nothing) Then
                            grp = New SubClass.Group
                            ' Groups are added to the page body in script order; PlaceFieldInGroup
                            ' searches them to place fields.
                            Me.PageBody.Groups.Add(grp)
                        End If
                        Select Case str3
                            Case "NAME"
                                grp.Name = str2
                            Case "TOP"
                                grp.Top = CInt(str2)
                            Case "HEADER"
                                grp.Header.Size = CSng(str2)
                            Case "DETAIL"
                                ' Each DETAIL key adds one more detail, created with an integer
                                ' from the script.
                                grp.Details.Add(New GroupDetail(CInt(str2)))
                            Case "CONDITION"
                                ' CONDITION applies to the most recently added detail, so it must
                                ' follow a DETAIL key in the same block.
                                grp.Details.Item((grp.Details.Count - 1)).Condition = str2
                            Case "FOOTER"
                                grp.Footer.Size = CSng(str2)
                            Case "TABLE"
                                grp.Table = str2
                            Case "FIELD"
                                grp.Field = str2
                            Case "KEEPTOGETHER"
                                grp.KeepTogether = CBool(str2)
                            Case "DISPLAYHEADERONCE"
                                grp.DisplayHeaderOnce = CBool(str2)
                        End Select
                    Case "STRING"
                        If (field2 Is Nothing) Then
                            field2 = New Field
                            field2.Type = FieldType.String
                        End If
                        Select Case str3
                            Case "TEXT"
                                ' The font keys are only collected into locals here, because a
                                ' Font is built once, after the whole block has been read.
                                field2.Text = Format(str2, "")
                            Case "FONTNAME"
                                fontName = str2
                            Case "FONTSIZE"
                                fontSize = CSng(str2)
                            Case "FONTSTYLE"
                                style = CType(CInt(str2), FontStyle)
                            Case "COLOR"
                                ' The color is a signed ARGB integer; for example -16777216 is
                                ' 0xFF000000, opaque black.
                                field2.ForeColor = System.Drawing.Color.FromArgb(CInt(str2))
                            Case "JUSTIFY"
                                field2.Justification = CType(CInt(str2), Justification)
                            Case "BORDER"
                                field2.Border = CInt(str2)
                            Case "VERTICALALIGNMENT"
                                field2.VerticalAlignment = CType(CInt(str2), VerticalAlignment)
                            Case "WORDWRAP"
                                field2.WordWrap = CBool(str2)
                            Case "HIDEIFEMPTY"
                                field2.HideIfEmpty = CBool(str2)
                            Case "LEFT"
                                field2.X = CInt(str2)
                            Case "TOP"
                                field2.Y = CInt(str2)
                            Case "WIDTH"
                                field2.Width = CInt(str2)
                            Case "HEIGHT"
                                field2.Height = CInt(str2)
                        End Select
                    Case "STATICIMAGE"
                        If (field2 Is Nothing) Then
                            field2 = New Field
                            field2.Type = FieldType.StaticImage
                        End If
                        Select Case str3
                            Case "JUSTIFY"
                                field2.Justification = CType(CInt(str2), Justification)
                            Case "BORDER"
                                field2.Border = CInt(str2)
                            Case "VERTICALALIGNMENT"
                                field2.VerticalAlignment = CType(CInt(str2), VerticalAlignment)
                            Case "HIDEIFEMPTY"
                                field2.HideIfEmpty = CBool(str2)
                            Case "LEFT"
                                field2.X = CInt(str2)
                            Case "TOP"
                                field2.Y = CInt(str2)
                            Case "WIDTH"
                                field2.Width = CInt(str2)
                            Case "HEIGHT"
                                field2.Height = CInt(str2)
                            Case "OPACITY"
                                field2.Opacity = str2
                            Case "IMAGELAYOUT"
                                field2.ImageLayout = CType(CInt(str2), [Enum].ImageLayout)
                            Case "DATA"
                                ' The image is carried inline as Base64 text.
                                field2.Image = Me.ConvertStringToImage(str2)
                        End Select
                    Case "DYNAMICIMAGE"
                        If (field2 Is Nothing) Then
                            field2 = New Field
                            field2.Type = FieldType.DynamicImage
                        End If
                        Select Case str3
                            Case "JUSTIFY"
                                field2.Justification = CType(CInt(str2), Justification)
                            Case "BORDER"
                                field2.Border = CInt(str2)
                            Case "VERTICALALIGNMENT"
                                field2.VerticalAlignment = CType(CInt(str2), VerticalAlignment)
                            Case "HIDEIFEMPTY"
                                field2.HideIfEmpty = CBool(str2)
                            Case "LEFT"
                                field2.X = CInt(str2)
                            Case "TOP"
                                field2.Y = CInt(str2)
                            Case "WIDTH"
                                field2.Width = CInt(str2)
                            Case "HEIGHT"
                                field2.Height = CInt(str2)
                            Case "OPACITY"
                                field2.Opacity = str2
                            Case "IMAGELAYOUT"
                                field2.ImageLayout = CType(CInt(str2), [Enum].ImageLayout)
                            Case "TEXT"
                                ' A dynamic image carries Text rather than inline image bytes.
                                field2.Text = str2
                        End Select
                    Case "HLINE"
                        If (field2 Is Nothing) Then
                            field2 = New Field
                            field2.Type = FieldType.HLine
                        End If
                        Select Case str3
                            Case "COLOR"
                                field2.ForeColor = System.Drawing.Color.FromArgb(CInt(str2))
                            Case "LEFT"
                                field2.X = CInt(str2)
                            Case "TOP"
                                field2.Y = CInt(str2)
                            Case "WIDTH"
                                field2.Width = CInt(str2)
                            Case "HEIGHT"
                                field2.Height = CInt(str2)
                        End Select
                    Case "RECTANGLE"
                        If (field2 Is Nothing) Then
                            field2 = New Field
                            field2.Type = FieldType.Rectangle
                        End If
                        Select Case str3
                            Case "COLOR"
                                field2.ForeColor = System.Drawing.Color.FromArgb(CInt(str2))
                            Case "LEFT"
                                field2.X = CInt(str2)
                            Case "TOP"
                                field2.Y = CInt(str2)
                            Case "WIDTH"
                                field2.Width = CInt(str2)
                            Case "HEIGHT"
                                field2.Height = CInt(str2)
                        End Select
                End Select
                j += 1
            Loop
            ' Runs after every pair of the block has been read. Every field type gets a Font built
            ' from the collected pieces; text fields have their placeholders rewritten, and then
            ' the field is filed into a band.
            If (field2 IsNot Nothing) Then
                field2.Font = New System.Drawing.Font(fontName, fontSize, style)
                ' Regex.Matches rejects a Nothing input, so fields without text are skipped.
                If (field2.Text IsNot Nothing) Then
                    Me.UpgradeFieldData(field2)
                End If
                Me.PlaceFieldInGroup(field2)
            End If
            i += 1
        Loop
        ' Members may already have been filled from the script by this point, but a missing
        ' VERSION still rejects the whole load.
        If Not flag2 Then
            Throw New Exception("Invalid Report Format")
        End If
    End Sub

    ''' <summary>
    ''' Decodes Base64 into bytes and loads an Image from them. Bad Base64 throws a FormatException,
    ''' which fails the load. The stream is left open because an Image from FromStream keeps reading
    ''' from its stream while it is in use.
    ''' </summary>
    Private Function ConvertStringToImage(ByVal Text As String) As Image
        Dim buffer As Byte() = Convert.FromBase64String(Text)
        Dim stream As New MemoryStream(buffer, 0, buffer.Length)
        stream.Write(buffer, 0, buffer.Length)
        Return Image.FromStream(stream, True)
    End Function

    ''' <summary>
    ''' Script fields carry an absolute page Y. The bands are stacked from the top in this order:
    ''' TopMargin, report header, page header, body, page footer, report footer. The field joins the
    ''' band its Y falls in, and its Y is made relative to that band. With TopMargin 30, header
    ''' sizes 50 and 40, body 500 and page footer 30: Y 600 stays in the body, Y 630 goes to the
    ''' page footer as 10, and Y 700 goes to the report footer as 50.
    ''' </summary>
    Private Sub PlaceFieldInGroup(ByVal Field As Field)
        If (Field.Y >= Me.TopMargin + Me.ReportHeader.Size + Me.PageHeader.Size + Me.PageBody.Size + Me.PageFooter.Size) Then
            Me.ReportFooter.Fields.Add(Field)
            Field.Y = CInt(Field.Y - (Me.TopMargin + Me.ReportHeader.Size + Me.PageHeader.Size + Me.PageBody.Size + Me.PageFooter.Size))
        ElseIf (Field.Y >= Me.TopMargin + Me.ReportHeader.Size + Me.PageHeader.Size + Me.PageBody.Size) Then
            Me.PageFooter.Fields.Add(Field)
            Field.Y = CInt(Field.Y - (Me.TopMargin + Me.ReportHeader.Size + Me.PageHeader.Size + Me.PageBody.Size))
        ElseIf (Field.Y >= Me.TopMargin + Me.ReportHeader.Size + Me.PageHeader.Size) Then
            Dim flag As Boolean
            ' Group Top values are absolute page positions. A group covers the range from Top up
            ' to, but not including, Top plus its Size.
            For Each grp As SubClass.Group In Me.PageBody.Groups
                If ((Field.Y >= grp.Top) And (Field.Y < (grp.Top + grp.Size))) Then
                    ' Within a group, the footer begins after the header and the whole detail
                    ' area, which spans DetailSize.
                    If (Field.Y >= grp.Top + grp.Header.Size + grp.DetailSize) Then
                        grp.Footer.Fields.Add(Field)
                        Field.Y = CInt(Field.Y - (grp.Top + grp.Header.Size + grp.DetailSize))
                        flag = True
                    ElseIf (Field.Y >= grp.Top + grp.Header.Size) Then
                        ' grp(i) is used as detail i's start offset inside the detail area.
                        ' Scanning from the last detail down picks the last one that starts at or
                        ' above the field. With Top 200, header 10 and offsets 0, 20 and 40, Y 235
                        ' fails 250 but passes 230, so it goes to detail 1 with Y 5.
                        For i As Integer = grp.Details.Count - 1 To 0 Step -1
                            If (Field.Y >= grp.Top + grp.Header.Size + grp(i)) Then
                                grp.Details.Item(i).Fields.Add(Field)
                                Field.Y = CInt(Field.Y - (grp.Top + grp.Header.Size + grp(i)))
                                Exit For
                            End If
                        Next
                        flag = True
                    Else
                        grp.Header.Fields.Add(Field)
                        ' Group header fields are positioned relative to the group's Top.
                        Field.Y -= grp.Top
                        flag = True
                    End If
                End If
            Next
            ' Body fields that fall in no group's range belong to the page body itself.
            If Not flag Then
                Me.PageBody.Fields.Add(Field)
                Field.Y = CInt(Field.Y - (Me.TopMargin + Me.ReportHeader.Size + Me.PageHeader.Size))
            End If
        ElseIf (Field.Y >= Me.TopMargin + Me.ReportHeader.Size) Then
            Me.PageHeader.Fields.Add(Field)
            Field.Y = CInt(Field.Y - (Me.TopMargin + Me.ReportHeader.Size))
        Else
            ' Anything above the page header, including a Y inside the top margin, goes to the
            ' report header; such a Y becomes negative.
            Me.ReportHeader.Fields.Add(Field)
            Field.Y = CInt(Field.Y - Me.TopMargin)
        End If
    End Sub

    Private Sub UpgradeFieldData(ByVal Field As Field)
        Dim str As String = Field.Text
        For Each m As Match In Regex.Matches(Field.Text, "(?i)@[|]@([\sA-Za-z0-9_-]*)[!]([\sA-Za-z0-9_-]*)[.]([0-9#]*)")
            str = str.Replace(m.Value, ("{" & m.Groups.Item(1).Value & "!" & m.Groups.Item(2).Value & "." & m.Groups.Item(3).Value & "}"))
        Next
        For Each m2 As Match In Regex.Matches(Field.Text, "(?i)#[|]#([\sA-Za-z0-9_-]*)[!]([A-Za-z0-9_-]*)")
            str = str.Replace(m2.Value, ("{#" & m2.Groups.Item(1).Value & "!" & m2.Groups.Item(2).Value & "}"))
        Next
        Field.Text = str
    End Sub

    ''' <summary>
    ''' Sub-reports are laid out after the main report, in the order they were added. When OnNewPage
    ''' is False, the sub-report continues on the last page built for the content before it.
    ''' </summary>
    Public Sub AddSubReport(ByVal Report As Report, Optional ByVal OnNewPage As Boolean = False, Optional ByVal UseMainHeader As Boolean = True, Optional ByVal UseMainFooter As Boolean = True)
        Report.Parent = Me
        Report.OnNewPage = OnNewPage
        Report.UseMainHeader = UseMainHeader
        Report.UseMainFooter = UseMainFooter
        Me.mSubReports.Add(Report)
    End Sub

    Public Sub AddSubReport(ByVal Path As String, Optional ByVal OnNewPage As Boolean = False, Optional ByVal UseMainHeader As Boolean = True, Optional ByVal UseMainFooter As Boolean = True)
        ' This goes through the path constructor, so the same XML-then-script fallback applies,
        ' and a load failure is thrown from here.
        Dim item As New Report(Path)
        item.Parent = Me
        item.OnNewPage = OnNewPage
        item.UseMainHeader = UseMainHeader
        item.UseMainFooter = UseMainFooter
        Me.mSubReports.Add(item)
    End Sub

    Public Sub ClearSubReports()
        Me.mSubReports.Clear()
    End Sub

    ''' <summary>
    ''' Works in two passes. The first pass opens and closes every database connection and checks
    ''' that every file source exists. Failures therefore surface before the current DataSet is
    ''' emptied, and only then does the second pass clear it and refill it.
    ''' </summary>
    Public Sub LoadDataSource()
        For Each current As ConnectionSettings In Me.Connections
            Select Case current.DataSourceType
                Case DataSourceType.MDB
                    Dim conb As DbConnection = DbProviderFactories.GetFactory("System.Data.OleDB").CreateConnection
                    conb.ConnectionString = current.ConnectionString
                    conb.Open()
                    conb.Close()
                    Exit Select
                Case DataSourceType.SQL
                    Dim conf As DbConnection = DbProviderFactories.GetFactory("System.Data.SqlClient").CreateConnection
                    conf.ConnectionString = current.ConnectionString
                    conf.Open()
                    conf.Close()
                    Exit Select
                ' Unknown is not checked in this pass; it is rejected in the second pass, after
                ' the DataSet has been cleared.
                Case DataSourceType.INI, DataSourceType.XML
                    If Not My.Computer.FileSystem.FileExists(current.ConnectionString) Then
                        Throw New Exception("External Data Source File Not Found: '" & current.ConnectionString)
                    End If
                    Exit Select
            End Select
        Next
        ' With no connections the DataSet is left untouched, so data saved inside the report file
        ' is used as is. A report without a DataSet gets a new one to load into.
        If (Me.Connections.Count > 0) Then
            If (Me.DataSet Is Nothing) Then Me.DataSet = New DataSet
            Me.DataSet.Clear()
            Me.DataSet.Tables.Clear()
            For Each setting2 As ConnectionSettings In Me.Connections
                Select Case setting2.DataSourceType
                    Case DataSourceType.MDB
                        Dim conn As DbConnection = DbProviderFactories.GetFactory("System.Data.OleDB").CreateConnection
                        conn.ConnectionString = setting2.ConnectionString
                        conn.Open()
                        ' Each table is named from the connection's Table setting, and its rows
                        ' come from running Query.
                        Dim table As New DataTable(setting2.Table)
                        ' OleDbDataAdapter needs an OleDbConnection, so the connection made by the
                        ' factory is cast to that type.
                        Using adapter As New OleDbDataAdapter(setting2.Query, CType(conn, OleDbConnection))
                            adapter.Fill(table)
                            Me.DataSet.Tables.Add(table)
                        End Using
                        conn.Close()
                        Exit Select
                    Case DataSourceType.SQL
                        Dim connection2 As DbConnection = DbProviderFactories.GetFactory("System.Data.SqlClient").CreateConnection
                        connection2.ConnectionString = setting2.ConnectionString
                        connection2.Open()
                        Dim table2 As New DataTable(setting2.Table)
                        Using adapter2 As New SqlDataAdapter(setting2.Query, CType(connection2, SqlConnection))
                            adapter2.Fill(table2)
                            Me.DataSet.Tables.Add(table2)
                        End Using
                        connection2.Close()
                        Exit Select
                    Case DataSourceType.XML
                        If Not My.Computer.FileSystem.FileExists(setting2.ConnectionString) Then
                            Throw New Exception("Unable to find the original data source: " & setting2.ConnectionString)
                        End If
                        ' ReadXml adds its tables alongside those loaded by earlier connections.
                        Me.DataSet.ReadXml(setting2.ConnectionString)
                        Exit Select
                    Case DataSourceType.INI
                        If Not My.Computer.FileSystem.FileExists(setting2.ConnectionString) Then
                            Throw New Exception("Unable to find the original data source: " & setting2.ConnectionString)
                        End If
                        ' An INI source replaces the whole DataSet, so tables loaded by earlier
                        ' connections in this loop are dropped. Later connections load into the
                        ' new DataSet.
                        Me.DataSet = INIToDataSet.GetDataSet(setting2.ConnectionString)
                        Exit Select
                    Case DataSourceType.Unknown
                        Throw New Exception("Data source type not set: " & setting2.ToString)
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Resets the page list, the page counter, and the group and detail cursors of the main report
    ''' and every sub-report, so each print or preview runs the layout from the start. It then
    ''' builds every page before any page is drawn.
    ''' </summary>
    Private Sub Printing_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
        Dim num As Integer
        Dim num2 As Integer
        Dim page As PrintPage = Nothing
        Dim flag2 As Boolean = True
        Me.PrintPages.Clear()
        Me.PrinterProperties.PageNumber = 0
        Me.PageBody.GroupIndex = 0
        For Each grp As SubClass.Group In Me.PageBody.Groups
            grp.DetailIndex = 0
        Next
        For Each subReport As Report In Me.mSubReports
            subReport.PageBody.GroupIndex = 0
            For Each subGroup As SubClass.Group In subReport.PageBody.Groups
                subGroup.DetailIndex = 0
            Next
        Next
        Dim isLandscape As Boolean = Me.mPrintDocument.DefaultPageSettings.Landscape
        ' PaperSize is taken as portrait and is swapped for landscape. Letter paper at 850 x 1100
        ' gives width 850 and height 1100 in portrait, and width 1100 and height 850 in landscape.
        If isLandscape Then
            num = Me.mPrintDocument.DefaultPageSettings.PaperSize.Width
            num2 = Me.mPrintDocument.DefaultPageSettings.PaperSize.Height
        Else
            num = Me.mPrintDocument.DefaultPageSettings.PaperSize.Height
            num2 = Me.mPrintDocument.DefaultPageSettings.PaperSize.Width
        End If
        ' This off-screen bitmap's Graphics is used only for measuring during layout; nothing is
        ' drawn from it.
        Dim canvas As Graphics = Graphics.FromImage(New Bitmap(num2, num))
        Do
            page = New PrintPage
            ' SetupPage returns True while content remains. Pages that end up with no groups are
            ' not kept.
            flag2 = page.SetupPage(canvas, Me, num2, num)
            If (page.PageBody.Groups.Count > 0) Then
                Me.PrintPages.Add(page)
            End If
        Loop While flag2
        For Each subReport As Report In Me.mSubReports
            If Not subReport.OnNewPage Then
                ' The sub-report is continued on the last PrintPage created, even when that page
                ' was not kept; True means more pages follow.
                flag2 = page.SetupGroups(canvas, subReport)
            Else
                flag2 = True
            End If
            Do While flag2
                page = New PrintPage
                flag2 = page.SetupPage(canvas, subReport, num2, num)
                If (page.PageBody.Groups.Count > 0) Then
                    Me.PrintPages.Add(page)
                End If
            Loop
        Next
    End Sub

    ''' <summary>
    ''' Draws the stored page at index PageNumber and then increments the counter. With 3 pages, the
    ''' first two calls set HasMorePages and the third leaves it False, ending the job. Reset runs
    ''' on the first page only.
    ''' </summary>
    Private Sub Printing_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' With no pages, nothing is drawn and HasMorePages stays False, so the job ends after one
        ' blank page.
        If (Me.PrintPages.Count <= 0) Then
            Return
        End If
        Dim currentPage As PrintPage = Me.PrintPages.Item(Me.PrinterProperties.PageNumber)
        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Me.PrinterProperties.PageNumber += 1
        If (Me.PrinterProperties.PageNumber = 1) Then
            Me.PrinterProperties.Reset(Me.mPrintDocument, e)
        End If
        currentPage.Render(e)
        If Me.Debug Then
            Me.PrintDebugInformation(currentPage, e)
        End If
        If (Me.PrintPages.Count > Me.PrinterProperties.PageNumber) Then
            e.HasMorePages = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the configured preview dialog without showing it. The dialog triggers BeginPrint and
    ''' PrintPage when it renders. An unavailable RPC server becomes a descriptive exception; any
    ''' other Win32Exception makes this return Nothing.
    ''' </summary>
    Public Function PrintPreview() As PrintPreviewDialog
        Try
            Me.PrepareDocument()
            Me.mPrintPreviewDialog.Document = Me.mPrintDocument
            Me.mPrintPreviewDialog.WindowState = FormWindowState.Maximized
            Me.mPrintPreviewDialog.PrintPreviewControl.Rows = 1
            Me.mPrintPreviewDialog.PrintPreviewControl.Columns = 1
            PrintPreview = Me.mPrintPreviewDialog
        Catch ex As Win32Exception
            Dim str As String = ex.Message.ToUpper
            If (str = "THE RPC SERVER IS UNAVAILABLE") Then
                Throw New Exception(("Unable to send print job to printer: " & Me.Printer & ControlChars.Lf & "Check printer communication."))
            End If
            PrintPreview = Nothing
        End Try
    End Function

    Public Sub Print(Optional ByVal Copies As Integer = 1)
        Try
            Me.PrepareDocument()
            ' CShort throws an OverflowException for more than 32767 copies, and that exception is
            ' not caught here.
            Me.mPrintDocument.PrinterSettings.Copies = CShort(Copies)
            Me.mPrintDocument.Print()
        Catch ex As Win32Exception
            Dim str As String = ex.Message.ToUpper
            If (str = "THE RPC SERVER IS UNAVAILABLE") Then
                Throw New Exception(("Unable to send print job to printer: " & Me.Printer & ControlChars.Lf & "Check printer communication."))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Data is fetched here only when DataSet is Nothing; otherwise the current DataSet is printed
    ''' as it is.
    ''' </summary>
    Private Sub PrepareDocument()
        If (Me.DataSet Is Nothing) Then
            Me.LoadDataSource()
        End If
        ' The old document's handlers are detached before it is dropped. A new document is built
        ' each time, so changes to the printer, margins or orientation take effect.
        If (Me.mPrintDocument IsNot Nothing) Then
            RemoveHandler Me.mPrintDocument.PrintPage, AddressOf Me.Printing_PrintPage
            RemoveHandler Me.mPrintDocument.BeginPrint, AddressOf Me.Printing_BeginPrint
            Me.mPrintDocument = Nothing
        End If
        Me.mPrintDocument = New PrintDocument
        ' When Printer is Nothing, PrinterSettings falls back to the default printer.
        Me.mPrintDocument.PrinterSettings.PrinterName = Me.Printer
        If (Me.PrintFileName.Length > 0) Then
            Me.mPrintDocument.PrinterSettings.PrintToFile = True
            Me.mPrintDocument.PrinterSettings.PrintFileName = Me.PrintFileName
        End If
        ' Margins are whole hundredths of an inch, so the Single margins are rounded: 30.6 becomes
        ' 31.
        Me.mPrintDocument.DefaultPageSettings.Margins.Top = CInt(Me.TopMargin)
        Me.mPrintDocument.DefaultPageSettings.Margins.Bottom = CInt(Me.BottomMargin)
        Me.mPrintDocument.DefaultPageSettings.Margins.Left = CInt(Me.LeftMargin)
        Me.mPrintDocument.DefaultPageSettings.Margins.Right = CInt(Me.RightMargin)
        Me.mPrintDocument.DefaultPageSettings.Landscape = Me.Landscape
        AddHandler Me.mPrintDocument.PrintPage, AddressOf Me.Printing_PrintPage
        AddHandler Me.mPrintDocument.BeginPrint, AddressOf Me.Printing_BeginPrint
    End Sub

    ''' <summary>
    ''' Draws a diagnostic overlay on top of the page. It prints the paper name and size, dashed
    ''' margin lines shifted by the printer adjustments, and a dashed line at the bottom of each
    ''' band, starting from TopMargin. Each line is labelled 10 units above it. Report header and
    ''' footer lines are drawn only for pages that carry those bands.
    ''' </summary>
    Private Sub PrintDebugInformation(ByVal Page As PrintPage, ByVal e As PrintPageEventArgs)
        Dim dashPen As New Pen(Brushes.LightGray)
        dashPen.DashPattern = New Single() {10.0!, 8.0!}
        Dim labelFont As New System.Drawing.Font("Courier New", 6.0!)
        e.Graphics.DrawString((e.PageSettings.PaperSize.PaperName & ", " & CStr(e.PageSettings.PaperSize.Height) & " x " & CStr(e.PageSettings.PaperSize.Width)), labelFont, Brushes.Black, 0.0!, 0.0!)
        e.Graphics.DrawLine(dashPen, (e.MarginBounds.X + Me.PrinterProperties.AdjustX), 0, (e.MarginBounds.X + Me.PrinterProperties.AdjustX), Me.PrinterProperties.PageHeight)
        e.Graphics.DrawLine(dashPen, (e.MarginBounds.Right + Me.PrinterProperties.AdjustX), 0, (e.MarginBounds.Right + Me.PrinterProperties.AdjustX), Me.PrinterProperties.PageHeight)
        e.Graphics.DrawLine(dashPen, 0, (e.MarginBounds.Y + Me.PrinterProperties.AdjustY), Me.PrinterProperties.PageWidth, (e.MarginBounds.Y + Me.PrinterProperties.AdjustY))
        e.Graphics.DrawLine(dashPen, 0, (e.MarginBounds.Bottom + Me.PrinterProperties.AdjustY), Me.PrinterProperties.PageWidth, (e.MarginBounds.Bottom + Me.PrinterProperties.AdjustY))
        Dim y As Integer = CInt((Me.TopMargin + Me.PrinterProperties.AdjustY))
        If (Page.ReportHeader IsNot Nothing) Then
            y += Page.ReportHeader.Size
            e.Graphics.DrawLine(dashPen, 0, y, Me.PrinterProperties.PageWidth, y)
            e.Graphics.DrawString(("Report Header (" & CStr(Page.ReportHeader.Size) & ")"), labelFont, Brushes.Black, CSng((Page.LeftMargin + Me.PrinterProperties.AdjustX)), CSng((y - 10)))
        End If
        y += Page.PageHeader.Size
        e.Graphics.DrawLine(dashPen, 0, y, Me.PrinterProperties.PageWidth, y)
        e.Graphics.DrawString(("Page Header (" & CStr(Page.PageHeader.Size) & ")"), labelFont, Brushes.Black, CSng((Page.LeftMargin + Me.PrinterProperties.AdjustX)), CSng((y - 10)))
        y += Page.PageBody.Size
        e.Graphics.DrawLine(dashPen, 0, y, Me.PrinterProperties.PageWidth, y)
        e.Graphics.DrawString(("Page Body (" & CStr(Page.PageBody.Size) & ")"), labelFont, Brushes.Black, CSng((Page.LeftMargin + Me.PrinterProperties.AdjustX)), CSng((y - 10)))
        If (Page.ReportFooter IsNot Nothing) Then
            y += Page.ReportFooter.Size
            e.Graphics.DrawLine(dashPen, 0, y, Me.PrinterProperties.PageWidth, y)
            e.Graphics.DrawString(("Report Footer (" & CStr(Page.ReportFooter.Size) & ")"), labelFont, Brushes.Black, CSng((Page.LeftMargin + Me.PrinterProperties.AdjustX)), CSng((y - 10)))
        End If
        y += Page.PageFooter.Size
        e.Graphics.DrawLine(dashPen, 0, y, Me.PrinterProperties.PageWidth, y)
        e.Graphics.DrawString(("Page Footer (" & CStr(Page.PageFooter.Size) & ")"), labelFont, Brushes.Black, CSng((Page.LeftMargin + Me.PrinterProperties.AdjustX)), CSng((y - 10)))
    End Sub

    ''' <summary>
    ''' Escape closes the preview. Up and Right move to the next page; Down and Left move back, but
    ''' never below page 0.
    ''' </summary>
    Private Sub mPrintPreview_PrintPreviewControl_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Escape
                Me.mPrintPreviewDialog.Close()
            Case Keys.Up, Keys.Right
                Me.mPrintPreviewDialog.PrintPreviewControl.StartPage += 1
            Case Keys.Down, Keys.Left
                If (Me.mPrintPreviewDialog.PrintPreviewControl.StartPage > 0) Then
                    Me.mPrintPreviewDialog.PrintPreviewControl.StartPage -= 1
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Save stamps this value, and a script must contain a VERSION key to load.
    ''' </summary>
    <XmlAttribute("Version")> _
    Public Property Version As String = "2.0"

    ''' <summary>
    ''' Margins share units with band sizes and field positions and are copied to the PrintDocument
    ''' in hundredths of an inch, so the default 30 is 0.3 inch.
    ''' </summary>
    <XmlAttribute("TopMargin")> _
    Public Property TopMargin As Single = 30.0!

    <XmlAttribute("BottomMargin")> _
    Public Property BottomMargin As Single = 30.0!

    <XmlAttribute("LeftMargin")> _
    Public Property LeftMargin As Single = 30.0!

    <XmlAttribute("RightMargin")> _
    Public Property RightMargin As Single = 30.0!

    <XmlAttribute("Landscape")> _
    Public Property Landscape As Boolean = False

    <XmlElement("ReportHeader")> _
    Public Property ReportHeader As ReportHeader = New ReportHeader

    <XmlElement("PageHeader")> _
    Public Property PageHeader As PageHeader = New PageHeader

    <XmlElement("PageBody")> _
    Public Property PageBody As PageBody = New PageBody

    <XmlElement("ReportFooter")> _
    Public Property ReportFooter As ReportFooter = New ReportFooter

    <XmlElement("PageFooter")> _
    Public Property PageFooter As PageFooter = New PageFooter

    ''' <summary>
    ''' The DataSet is serialized with the report, so saved data travels inside the file.
    ''' </summary>
    <XmlElement("DataSet")> _
    Public Property DataSet As DataSet = New DataSet

    <XmlElement("Connections")> _
    Public Property Connections As List(Of ConnectionSettings) = New List(Of ConnectionSettings)

    ''' <summary>
    ''' Set by AddSubReport to the report that owns this one.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Parent As Report

    ''' <summary>
    ''' A non-empty value makes PrepareDocument send the output to this file instead of the printer.
    ''' </summary>
    <XmlIgnore()> _
    Public Property PrintFileName As String = ""

    ''' <summary>
    ''' When True, PrintPage draws the band and margin overlay on each page.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Debug As Boolean = False

    <XmlIgnore()> _
    Public Property OnNewPage As Boolean

    <XmlIgnore()> _
    Public Property UseMainHeader As Boolean

    <XmlIgnore()> _
    Public Property UseMainFooter As Boolean

    ''' <summary>
    ''' Rebuilt on every BeginPrint and read by index in PrintPage.
    ''' </summary>
    <XmlIgnore()> _
    Public Property PrintPages As List(Of PrintPage) = New List(Of PrintPage)

    <XmlIgnore()> _
    Public Property PrinterProperties As PrinterProperties = New PrinterProperties

    ''' <summary>
    ''' Each of these gives the absolute Y at which a band starts, counting down from TopMargin.
    ''' With TopMargin 30, report header 50, page header 40, body 500 and report footer 20, the page
    ''' header starts at 80, the body at 120, the report footer at 620 and the page footer at 640.
    ''' </summary>
    <XmlIgnore()> _
    Public ReadOnly Property ReportHeaderLocation As Integer
        Get
            Return CInt(Me.TopMargin)
        End Get
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property PageHeaderLocation As Integer
        Get
            Return CInt((Me.TopMargin + Me.ReportHeader.Size))
        End Get
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property PageBodyLocation As Integer
        Get
            Return CInt(((Me.TopMargin + Me.ReportHeader.Size) + Me.PageHeader.Size))
        End Get
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property ReportFooterLocation As Integer
        Get
            Return CInt((((Me.TopMargin + Me.ReportHeader.Size) + Me.PageHeader.Size) + Me.PageBody.Size))
        End Get
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property PageFooterLocation As Integer
        Get
            Return CInt(((((Me.TopMargin + Me.ReportHeader.Size) + Me.PageHeader.Size) + Me.PageBody.Size) + Me.ReportFooter.Size))
        End Get
    End Property

    ''' <summary>
    ''' The setter stores the installed printer's own spelling when the name matches ignoring case.
    ''' A name that matches no installed printer leaves the previous value unchanged.
    ''' </summary>
    <XmlAttribute("Printer")> _
    Public Property Printer As String
        Set(ByVal value As String)
            For Each name As String In PrinterSettings.InstalledPrinters
                If (name.ToUpper = value.ToUpper) Then
                    Me.mPrinter = name
                    Exit For
                End If
            Next
        End Set
        Get
            Return Me.mPrinter
        End Get
    End Property

    Private mPrinter As String
    ''' <summary>
    ''' Set only by the path constructor; Save uses it when no path is given.
    ''' </summary>
    Private mFilePath As String
    Private mPrintDocument As PrintDocument
    ''' <summary>
    ''' Created once for each report and reused by every PrintPreview call, so the KeyUp handler is
    ''' attached only once.
    ''' </summary>
    Private mPrintPreviewDialog As New PrintPreviewDialog
    ''' <summary>
    ''' Laid out after the main report in this order; ClearSubReports empties it.
    ''' </summary>
    Private mSubReports As New List(Of Report)
End Class
End Namespace
