Imports System.Text.RegularExpressions

Namespace Printing.SubClass
''' <summary>
''' One printed page. SetupPage lays out its sections and group blocks from the report template,
''' advancing the template's group and row indexes; Render draws them.
''' </summary>
Public Class PrintPage

#Region "Structure"

#Region "Top Level Objects"

    Private _TopMargin, _BottomMargin, _LeftMargin, _RightMargin As Integer

    Property TopMargin As Integer
        Get
            Return _TopMargin
        End Get
        Set(ByVal value As Integer)
            _TopMargin = value
        End Set
    End Property

    Property BottomMargin As Integer
        Get
            Return _BottomMargin
        End Get
        Set(ByVal value As Integer)
            _BottomMargin = value
        End Set
    End Property

    Property LeftMargin As Integer
        Get
            Return _LeftMargin
        End Get
        Set(ByVal value As Integer)
            _LeftMargin = value
        End Set
    End Property

    Property RightMargin As Integer
        Get
            Return _RightMargin
        End Get
        Set(ByVal value As Integer)
            _RightMargin = value
        End Set
    End Property

    Private _ReportHeader As PrintReportHeader
    Property ReportHeader As PrintReportHeader
        Get
            Return _ReportHeader
        End Get
        Set(ByVal value As PrintReportHeader)
            _ReportHeader = value
        End Set
    End Property

    Private _ReportFooter As PrintReportFooter
    Property ReportFooter As PrintReportFooter
        Get
            Return _ReportFooter
        End Get
        Set(ByVal value As PrintReportFooter)
            _ReportFooter = value
        End Set
    End Property

    Private _PageHeader As New PrintPageHeader()
    Property PageHeader As PrintPageHeader
        Get
            Return _PageHeader
        End Get
        Set(ByVal value As PrintPageHeader)
            _PageHeader = value
        End Set
    End Property

    Private _PageBody As New PrintPageBody()
    Property PageBody As PrintPageBody
        Get
            Return _PageBody
        End Get
        Set(ByVal value As PrintPageBody)
            _PageBody = value
        End Set
    End Property

    Private _PageFooter As New PrintPageFooter()
    Property PageFooter As PrintPageFooter
        Get
            Return _PageFooter
        End Get
        Set(ByVal value As PrintPageFooter)
            _PageFooter = value
        End Set
    End Property

#End Region

#End Region

#Region "Setup"

    ''' <summary>
    ''' Instantiate the Report Header/Page Header/Page Body and Page Footer
    ''' Set the extends, margins and initial cursor location for all
    ''' Add fields to header/footer sections so they are drawn
    ''' </summary>
    ''' <param name="MeasureGraphics" type="System.Drawing.Graphics">Graphics for Measuring Purposes</param>
    ''' <param name="Report" type="Dortatro.Printing.Report">Report Template</param>
    ''' <param name="PageWidth" type="System.Integer">Page Width</param>
    ''' <param name="PageHeight" type="System.Integer">Page Height</param>
    ''' <returns type="Boolean">Indicates whether or not groups have been drawn</returns>
    Public Function SetupPage(ByVal MeasureGraphics As System.Drawing.Graphics, ByVal Report As Report, ByVal PageWidth As Integer, ByVal PageHeight As Integer) As Boolean

        ' A report can borrow its parent's header and footer. The top margin follows the header
        ' source and the bottom margin the footer source; left and right margins always come from
        ' this report.
        Dim HeaderFooterReport As Report = If(Report.UseMainHeader, Report.Parent, Report)
        Dim ReportFooterReport As Report = If(Report.UseMainFooter, Report.Parent, Report)

        ''  Header and Footer Extends and Margins
        Me.TopMargin = HeaderFooterReport.TopMargin
        Me.BottomMargin = ReportFooterReport.BottomMargin

        Me.LeftMargin = Report.LeftMargin
        Me.RightMargin = Report.RightMargin

        ''  The Report Header is only created on the first page.
        If Report.PrintPages.Count = 0 Then
            Me.ReportHeader = New PrintReportHeader()
            Me.ReportHeader.Page = Me
            Me.ReportHeader.Size = HeaderFooterReport.ReportHeader.Size
            Me.ReportHeader.CursorLocation = Me.TopMargin
        End If

        ''  Report Header
        If Not Me.ReportHeader Is Nothing Then
            For Each Field As Field In HeaderFooterReport.ReportHeader.Fields
                Dim PrintField As New PrintField(Field, HeaderFooterReport)
                If Not (Field.HideIfEmpty And Field.Text = "") Then Me.ReportHeader.Fields.Add(PrintField)
                ' The handler is attached before SetDrawArea so growth found while measuring
                ' reaches the section.
                AddHandler PrintField.FieldGrew, AddressOf Me.ReportHeader.FieldGrew
                PrintField.SetDrawArea(MeasureGraphics)
            Next
        End If

        ''  Page Header
        Me.PageHeader.Page = Me
        Me.PageHeader.Size = HeaderFooterReport.PageHeader.Size
        Me.PageHeader.CursorLocation = Me.TopMargin
        ' On the first page the page header sits below the report header.
        If Not Me.ReportHeader Is Nothing Then Me.PageHeader.CursorLocation += Me.ReportHeader.Size
        For Each Field As Field In HeaderFooterReport.PageHeader.Fields
            Dim PrintField As New PrintField(Field, HeaderFooterReport)
            If Not (Field.HideIfEmpty And Field.Text = "") Then Me.PageHeader.Fields.Add(PrintField)
            AddHandler PrintField.FieldGrew, AddressOf Me.PageHeader.FieldGrew
            PrintField.SetDrawArea(MeasureGraphics)
        Next

        ''  Report Footer: like the Report Header, only created on the first page; it sits below the body.
        If Report.PrintPages.Count = 0 Then
            Me.ReportFooter = New PrintReportFooter()
            Me.ReportFooter.Page = Me
            Me.ReportFooter.Size = ReportFooterReport.ReportFooter.Size
        End If
        If Not Me.ReportFooter Is Nothing Then
            For Each Field As Field In ReportFooterReport.ReportFooter.Fields
                Dim PrintField As New PrintField(Field, ReportFooterReport)
                If Not (Field.HideIfEmpty And Field.Text = "") Then Me.ReportFooter.Fields.Add(PrintField)
                AddHandler PrintField.FieldGrew, AddressOf Me.ReportFooter.FieldGrew
                PrintField.SetDrawArea(MeasureGraphics)
            Next
        End If

        ''  Page Footer
        Me.PageFooter.Page = Me
        Me.PageFooter.Size = ReportFooterReport.PageFooter.Size
        ' The page footer is anchored to the bottom, e.g. height 1100, footer 50, bottom margin 40
        ' puts it at 1010.
        Me.PageFooter.CursorLocation = PageHeight - Me.PageFooter.Size - Me.BottomMargin
        For Each Field As Field In ReportFooterReport.PageFooter.Fields
            Dim PrintField As New PrintField(Field, ReportFooterReport)
            If Not (Field.HideIfEmpty And Field.Text = "") Then Me.PageFooter.Fields.Add(PrintField)
            AddHandler PrintField.FieldGrew, AddressOf Me.PageFooter.FieldGrew
            PrintField.SetDrawArea(MeasureGraphics)
        Next

        ''  Page Body
        PageHeight -= Me.TopMargin
        If Not Me.ReportHeader Is Nothing Then PageHeight -= Me.ReportHeader.Size
        PageHeight -= Me.PageHeader.Size
        If Not Me.ReportFooter Is Nothing Then PageHeight -= Me.ReportFooter.Size
        PageHeight -= Me.PageFooter.Size
        PageHeight -= Me.BottomMargin

        Me.PageBody.Page = Me
        ' This replaces any earlier change to PageBody.Size made while fields above were measured.
        Me.PageBody.Size = PageHeight
        Me.PageBody.CursorLocation = Me.PageHeader.CursorLocation + Me.PageHeader.Size
        If Not Me.ReportFooter Is Nothing Then Me.ReportFooter.CursorLocation = Me.PageBody.CursorLocation + Me.PageBody.Size
        ' Body fields always come from this report, never the parent.
        For Each Field As Field In Report.PageBody.Fields
            Dim PrintField As New PrintField(Field, Report)
            If Not (Field.HideIfEmpty And Field.Text = "") Then Me.PageBody.Fields.Add(PrintField)
            AddHandler PrintField.FieldGrew, AddressOf Me.PageBody.FieldGrew
            PrintField.SetDrawArea(MeasureGraphics)
        Next

        ' SetupGroups returns False once its loop runs out or there is no data set or group.
        Return Me.SetupGroups(MeasureGraphics, Report)
    End Function

    ''' <summary>
    ''' Instantiate the page groups
    ''' Instantiate the group fields set the extends and cursor location for the group and it's header footer sections.
    ''' Add fields to header/footer sections so they are drawn
    ''' </summary>
    ''' <param name="MeasureGraphics" type="System.Drawing.Graphics">Graphics for Measuring Purposes</param>
    ''' <param name="Report" type="Dortatro.Printing.Report">Report Template</param>
    ''' <returns type="Boolean">Indicates whether or not all groups have been drawn</returns>
    Public Function SetupGroups(ByVal MeasureGraphics As System.Drawing.Graphics, ByVal Report As Report) As Boolean
        ''  Draw the page columns
        If Report.DataSet IsNot Nothing And Report.PageBody.Groups.Count > 0 Then

            ' True until the first block is added to this page; see the keep-together check below.
            Dim KeepTogetherFlag As Boolean = True
            Dim Limited As Boolean = False
            ' Draw GROUPS
            ' If there are multiple groups on a page, the while loop will loop until all groups on page
            ' are processed.  GroupIndex is a global group index
            While (Report.PageBody.GroupIndex < Report.PageBody.Groups.Count)
                ' Identify GROUP object
                Dim GroupLevel As Group = Report.PageBody.Groups.Item(Report.PageBody.GroupIndex)
                ' Row where this group started on this page, restored if a keep-together group is
                ' moved whole.
                Dim GroupDetailStartRecord As Integer = GroupLevel.DetailIndex

                ''  Create a group for current page
                Dim PrintGroup As New PrintGroup()
                PrintGroup.Page = Me
                PrintGroup.Header.Page = Me
                PrintGroup.Footer.Page = Me

                ' Each block starts at the body's group cursor, which moves below every placed
                ' block.
                PrintGroup.CursorLocation = Me.PageBody.GroupCursorLocation
                PrintGroup.Header.Size = GroupLevel.Header.Size
                PrintGroup.Header.CursorLocation = PrintGroup.CursorLocation

                ''  Create a group Header and fill with fields
                For Each Field As Field In GroupLevel.Header.Fields
                    Dim PrintField As New PrintField(Field, Report, Report.PageBody.GroupIndex, GroupLevel.DetailIndex)
                    PrintGroup.Header.Fields.Add(PrintField)
                    AddHandler PrintField.FieldGrew, AddressOf PrintGroup.Header.FieldGrew
                    PrintField.SetDrawArea(MeasureGraphics)
                Next
                '' end of create a group header and fill with fields

                ' What value on the report is causing group's cursor to breaks (i.e. previous row detail value different from current)
                ' Blank is used until an actual group value is confirmed through Loop below.
                Dim Break As String = ""
                ' The group value of the first row to print. It is skipped when DetailIndex is
                ' already past the last row, so an exhausted or empty table yields no lines.
                If GroupLevel.DetailIndex < Report.DataSet.Tables(GroupLevel.Table).Rows.Count Then Break = Report.DataSet.Tables(GroupLevel.Table).Rows(GroupLevel.DetailIndex)(GroupLevel.Field)

                ''  Create the group details and fill with fields
                Dim DisplayHeaderFlag As Boolean = False
                For I As Integer = GroupLevel.DetailIndex To Report.DataSet.Tables(GroupLevel.Table).Rows.Count - 1
                    ''  If the group break changes, new group cursor should be created.
                    ''  Flag to stop drawing until next group cursor can be created
                    If Break <> Report.DataSet.Tables(GroupLevel.Table).Rows(I)(GroupLevel.Field) And Not (GroupLevel.DisplayHeaderOnce) Then
                        DisplayHeaderFlag = True
                        Exit For
                    End If

                    ' Loop through and draw all the detail line item(s) for selected group level
                    For Each GroupDetail As GroupDetail In GroupLevel.Details
                        '
                        ' SUPPRESS DETAIL LINE BASED ON CONDITIONS
                        '
                        If Not SupressDetailCondition(GroupDetail.Condition, Report, I) Then
                            '' Add individual Detail lines to selected group
                            Dim PrintGroupDetail As New PrintGroupDetail(GroupDetail.Size)
                            PrintGroupDetail.Page = Me
                            ' Lines stack: the first sits under the group header, each next under
                            ' the previous one. E.g. header at 200 with size 30 puts the first
                            ' line at 230 and, at size 20, the second at 250.
                            If PrintGroup.Details.Count = 0 Then
                                PrintGroupDetail.CursorLocation = PrintGroup.Header.CursorLocation + PrintGroup.Header.Size
                            Else
                                PrintGroupDetail.CursorLocation = PrintGroup.Details.Item(PrintGroup.Details.Count - 1).CursorLocation + PrintGroup.Details.Item(PrintGroup.Details.Count - 1).Size
                            End If
                            For Each Field As Field In GroupDetail.Fields
                                Dim PrintField As New PrintField(Field, Report, Report.PageBody.GroupIndex, I)
                                PrintGroupDetail.Fields.Add(PrintField)
                                AddHandler PrintField.FieldGrew, AddressOf PrintGroupDetail.FieldGrew
                                PrintField.SetDrawArea(MeasureGraphics)
                            Next

                            PrintGroup.Details.Add(PrintGroupDetail)

                            ''  Check group size.  If the group is larger than one page it can not fit on a page and will
                            ''  cause an infinate loop.  Display error and exit.
                            If Me.PageBody.Size < PrintGroup.Size Then
                                Limited = True
                            End If

                            ' The group's offset inside the body plus the group size must fit the
                            ' body, which already ends above the page footer. E.g. body start 180,
                            ' group at 400, group 300: 220 + 300 = 520 fits a body of 780.
                            If Me.PageBody.Size < (PrintGroup.CursorLocation - Me.PageBody.CursorLocation) + PrintGroup.Size Then
                                ''  If the Detail Line item causes the page to be full, end drawing
                                DisplayHeaderFlag = True
                            End If
                        End If
                    Next

                    ''  Increment detail index (local group detail counter) similar to GROUPINDEX (global group counter variable)
                    ''  When To Break from current loop?
                    ''  STEP 1
                    ''  When the detail line item has set Page Break flagged or
                    ''  STEP 2
                    ''  When the New cursor footprint is > than the printable size on page
                    GroupLevel.DetailIndex = I + 1
                    If Limited Then
                        If PrintGroup.Details.Count <= 1 Then
                            Throw New Exception("The group details are too large to fit on a single page.  Shorten the group details.")
                        Else

                            PrintGroup.Details.Remove(PrintGroup.Details.Item(PrintGroup.Details.Count - 1))

                            DisplayHeaderFlag = True
                            Limited = False
                            GroupLevel.DetailIndex -= 1
                            Exit For
                        End If
                    End If
                    If DisplayHeaderFlag Then Exit For
                Next

                ' The footer goes under header and details, e.g. group at 400, header 30, details
                ' 120 puts it at 550.
                PrintGroup.Footer.CursorLocation = PrintGroup.CursorLocation + PrintGroup.Header.Size + PrintGroup.DetailSize

                ''  If the group is keepTogether then the group footer must be redrawn on the next page if the group
                ''  doesn't fully fit to the page.
                ''  Make sure there is still room on the current page for the group including the group footer.

                If (GroupLevel.KeepTogether And Not KeepTogetherFlag) Or (Me.PageBody.Size >= (PrintGroup.CursorLocation - Me.PageBody.CursorLocation) + PrintGroup.Size + GroupLevel.Footer.Size) Then
                    PrintGroup.Footer.Size = GroupLevel.Footer.Size
                    For Each Field As Field In GroupLevel.Footer.Fields
                        ' Footer fields read the last row consumed, one before DetailIndex.
                        Dim PrintField As New PrintField(Field, Report, Report.PageBody.GroupIndex, GroupLevel.DetailIndex - 1)

                        PrintGroup.Footer.Fields.Add(PrintField)
                        AddHandler PrintField.FieldGrew, AddressOf PrintGroup.Footer.FieldGrew
                        PrintField.SetDrawArea(MeasureGraphics)
                    Next
                ElseIf Not GroupLevel.KeepTogether And PrintGroup.Details.Count > 0 And Me.PageBody.Size <= (PrintGroup.CursorLocation - Me.PageBody.CursorLocation) + PrintGroup.Size + GroupLevel.Footer.Size Then
                    ''  If the group is not flagged to be kept together, and there is no room for the Header/Detail/Footer it can be assumed 
                    ''  that not all group details fit on the page and the last detail should be removed from the page and drawn on the next page.
                    ''  A block with no details has none to remove, and is dropped below.
                    PrintGroup.Details.RemoveAt(PrintGroup.Details.Count - 1)
                    GroupLevel.DetailIndex -= 1
                    DisplayHeaderFlag = True
                End If

                ''  Create the group and add to current page
                If Me.PageBody.Size < (PrintGroup.CursorLocation - Me.PageBody.CursorLocation) + PrintGroup.Size Then
                    ' A keep-together group is only pushed to the next page when another group
                    ' already sits on this one. KeepTogetherFlag stays True for the first group so
                    ' that group is never deferred, since deferring it would just repeat on the
                    ' next page. Rewinding DetailIndex lets the next page rebuild it from its
                    ' first row.
                    If GroupLevel.KeepTogether And Not KeepTogetherFlag Then
                        ''  If the group is marked to keep together and there is not enough room on the page,
                        ''  reset group start record and don't draw on current page
                        GroupLevel.DetailIndex = GroupDetailStartRecord
                        Return True
                    Else
                        ' A block with no lines, every row suppressed or none left, is dropped
                        ' together with its header.
                        If PrintGroup.Details.Count > 0 Then
                            Me.PageBody.Groups.Add(PrintGroup)
                            ' OneGroupPerPage ends the page after one block.
                            If GroupLevel.OneGroupPerPage Then
                                Return True
                            End If
                        End If
                        KeepTogetherFlag = False
                        Return DisplayHeaderFlag
                    End If
                Else
                    If PrintGroup.Details.Count > 0 Then
                        Me.PageBody.Groups.Add(PrintGroup)
                        If GroupLevel.OneGroupPerPage Then
                            Return True
                        End If
                    End If
                    KeepTogetherFlag = False
                End If

                '' New cursor increments for  
                Me.PageBody.GroupCursorLocation = PrintGroup.Footer.CursorLocation + PrintGroup.Footer.Size
                ''  End of Group, Increment Group Index
                If Not DisplayHeaderFlag Then Report.PageBody.GroupIndex += 1

            End While
        End If

        Return False
    End Function

    ''' <summary>
    ''' Evaluates a detail condition of the form Table!Column(operator)Value against a record
    ''' </summary>
    ''' <param name="Condition">Condition of the detail line</param>
    ''' <param name="Report">Report Template</param>
    ''' <param name="Record">Record index</param>
    ''' <returns>True if the detail line must be suppressed</returns>
    Private Function SupressDetailCondition(ByVal Condition As String, ByVal Report As Report, ByVal Record As Integer) As Boolean
        Dim Operation As [Enum].Condition
        Dim TableName As String = ""
        Dim ColumnName As String = ""
        Dim Value As String = ""

        ' A detail with no condition is never suppressed.
        If Condition IsNot Nothing Then
            ' Two-character operators are tested first, since the "=", ">" and "<" patterns also
            ' match them, e.g. "Orders!Qty>=5". For the same reason "<>" comes before ">" and "<".
            ' The greedy groups split at the last "!" and the last operator, so that example gives
            ' table Orders, column Qty, value 5.
            If Regex.IsMatch(Condition, "^.*!.*>=.*$") Then
                Dim Match As Match = Regex.Match(Condition, "^(.*)!(.*)>=(.*)$")
                TableName = Match.Groups(1).Value.Trim()
                ColumnName = Match.Groups(2).Value.Trim()
                Value = Match.Groups(3).Value.Trim()
                Operation = [Enum].Condition.GreaterThanEquals
            ElseIf Regex.IsMatch(Condition, "^.*!.*<=.*$") Then
                Dim Match As Match = Regex.Match(Condition, "^(.*)!(.*)<=(.*)$")
                TableName = Match.Groups(1).Value.Trim()
                ColumnName = Match.Groups(2).Value.Trim()
                Value = Match.Groups(3).Value.Trim()
                Operation = [Enum].Condition.LessThanEquals
            ElseIf Regex.IsMatch(Condition, "^.*!.*=.*$") Then
                Dim Match As Match = Regex.Match(Condition, "^(.*)!(.*)=(.*)$")
                TableName = Match.Groups(1).Value.Trim()
                ColumnName = Match.Groups(2).Value.Trim()
                Value = Match.Groups(3).Value.Trim()
                Operation = [Enum].Condition.Equals
            ElseIf Regex.IsMatch(Condition, "^.*!.*<>.*$") Then
                Dim Match As Match = Regex.Match(Condition, "^(.*)!(.*)<>(.*)$")
                TableName = Match.Groups(1).Value.Trim()
                ColumnName = Match.Groups(2).Value.Trim()
                Value = Match.Groups(3).Value.Trim()
                Operation = [Enum].Condition.NotEquals
            ElseIf Regex.IsMatch(Condition, "^.*!.*>.*$") Then
                Dim Match As Match = Regex.Match(Condition, "^(.*)!(.*)>(.*)$")
                TableName = Match.Groups(1).Value.Trim()
                ColumnName = Match.Groups(2).Value.Trim()
                Value = Match.Groups(3).Value.Trim()
                Operation = [Enum].Condition.GreaterThan
            ElseIf Regex.IsMatch(Condition, "^.*!.*<.*$") Then
                Dim Match As Match = Regex.Match(Condition, "^(.*)!(.*)<(.*)$")
                TableName = Match.Groups(1).Value.Trim()
                ColumnName = Match.Groups(2).Value.Trim()
                Value = Match.Groups(3).Value.Trim()
                Operation = [Enum].Condition.LessThan
            End If

            ' An unknown table or column keeps the line.
            If Report.DataSet.Tables.Contains(TableName) AndAlso Report.DataSet.Tables(TableName).Columns.Contains(ColumnName) Then
                Select Case Operation
                    Case [Enum].Condition.Equals
                        ' The cell value is compared late-bound with the string Value, so the
                        ' outcome depends on the column's type. Record is the group table's row
                        ' index, applied as-is to the condition's table, which must have at least
                        ' that many rows.
                        Return Report.DataSet.Tables(TableName).Rows(Record)(ColumnName) = Value
                    Case [Enum].Condition.NotEquals
                        Return Report.DataSet.Tables(TableName).Rows(Record)(ColumnName) <> Value
                    Case [Enum].Condition.GreaterThan
                        Return Report.DataSet.Tables(TableName).Rows(Record)(ColumnName) > Value
                    Case [Enum].Condition.LessThan
                        Return Report.DataSet.Tables(TableName).Rows(Record)(ColumnName) < Value
                    Case [Enum].Condition.GreaterThanEquals
                        Return Report.DataSet.Tables(TableName).Rows(Record)(ColumnName) >= Value
                    Case [Enum].Condition.LessThanEquals
                        Return Report.DataSet.Tables(TableName).Rows(Record)(ColumnName) <= Value
                    Case Else
                        Return False
                End Select
            End If
        End If

        Return False
    End Function
#End Region


#Region "Render"

    ''' <summary>
    ''' Render the fields of the report header, page header, page body, groups, report footer and page footer.
    ''' </summary>
    ''' <param name="e" type="System.Drawing.Printing.PrintPageEventArgs">Print Graphics Object</param>
    Public Sub Render(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Sections are drawn in this order, so overlapping content is painted over by later
        ' sections. Each field is offset by its own section's cursor.
        If Not Me.ReportHeader Is Nothing Then
            For Each Field As PrintField In Me.ReportHeader.Fields
                ''  Render Fields for Report Header
                Me.RenderField(Field, Me.ReportHeader.CursorLocation, e)
            Next
        End If

        ''  Render Fields for Page Header
        For Each Field As PrintField In Me.PageHeader.Fields
            Me.RenderField(Field, Me.PageHeader.CursorLocation, e)
        Next

        ''  Render Fields for Page Body
        For Each Field As PrintField In Me.PageBody.Fields
            Me.RenderField(Field, Me.PageBody.CursorLocation, e)
        Next

        ''  Render Groups
        For Each Group As PrintGroup In Me.PageBody.Groups
            ''  Render Group Header Fields
            For Each Field As PrintField In Group.Header.Fields
                Me.RenderField(Field, Group.Header.CursorLocation, e)
            Next

            ''  Render Group Detail Fields
            For Each GroupDetail As PrintGroupDetail In Group.Details
                For Each Field As PrintField In GroupDetail.Fields
                    Me.RenderField(Field, GroupDetail.CursorLocation, e)
                Next
            Next

            ''  Render Group Footer Fields
            For Each Field As PrintField In Group.Footer.Fields
                Me.RenderField(Field, Group.Footer.CursorLocation, e)
            Next
        Next

        If Not Me.ReportFooter Is Nothing Then
            ''  Render Fields for Report Footer
            For Each Field As PrintField In Me.ReportFooter.Fields
                Me.RenderField(Field, Me.ReportFooter.CursorLocation, e)
            Next
        End If

        ''  Render Fields for Page Footer
        For Each Field As PrintField In Me.PageFooter.Fields
            Me.RenderField(Field, Me.PageFooter.CursorLocation, e)
        Next
    End Sub

    Private Function RenderField(ByVal Field As PrintField, ByVal CursorLocation As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As System.Drawing.Rectangle
        Dim DisplayArea As Rectangle = Field(Field.Report.PrinterProperties.AdjustX, CursorLocation + Field.Report.PrinterProperties.AdjustY)

        Select Case Field.Type
            Case [Enum].FieldType.[String]
                If Field.Rotation <> 0 Then
                    ' Appended transforms rotate about the area's top-left corner: move it to the
                    ' origin, rotate, move back. The extra shift below puts the rotated box back
                    ' over the area: 90 degrees moves it right by Height, 270 down by Width, 180
                    ' by both. Other angles get only the pivot rotation.
                    e.Graphics.TranslateTransform(-DisplayArea.X, -DisplayArea.Y, Drawing2D.MatrixOrder.Append)
                    e.Graphics.RotateTransform(Field.Rotation, Drawing2D.MatrixOrder.Append)
                    e.Graphics.TranslateTransform(DisplayArea.X, DisplayArea.Y, Drawing2D.MatrixOrder.Append)
                    Select Case Field.Rotation
                        Case 270
                            e.Graphics.TranslateTransform(0, DisplayArea.Width, Drawing2D.MatrixOrder.Append)
                        Case 180
                            e.Graphics.TranslateTransform(DisplayArea.Width, DisplayArea.Height, Drawing2D.MatrixOrder.Append)
                        Case 90
                            e.Graphics.TranslateTransform(DisplayArea.Height, 0, Drawing2D.MatrixOrder.Append)
                    End Select
                End If
                ' The background is filled inside the same transform, so it turns with the text.
                e.Graphics.FillRectangle(New SolidBrush(Field.BackColor), DisplayArea)
                ' With a PointScale the text area and its font are scaled to libgdiplus's text
                ' units, and the clip is set in the page unit instead of by DrawString.
                Dim S As Single = PrinterProperties.PointScale
                Dim Format As StringFormat = Field.StringFormat
                Dim TextFont As System.Drawing.Font = Field.Font
                If S <> 1 Then
                    Format = CType(Field.StringFormat.Clone(), StringFormat)
                    Format.FormatFlags = Format.FormatFlags Or StringFormatFlags.NoClip
                    TextFont = New System.Drawing.Font(Field.Font.FontFamily, Field.Font.Size * S, Field.Font.Style, Field.Font.Unit)
                    e.Graphics.SetClip(DisplayArea)
                End If
                e.Graphics.DrawString(Field.GetFinalText, TextFont, New SolidBrush(Field.ForeColor), New RectangleF(DisplayArea.X * S, DisplayArea.Y * S, DisplayArea.Width * S, DisplayArea.Height * S), Format)
                If S <> 1 Then e.Graphics.ResetClip()

                ' The undo appends the inverse steps in reverse order, which restores the
                ' transform in place before this field; it must mirror the setup exactly or every
                ' later field on the page is drawn rotated or shifted.
                If Field.Rotation <> 0 Then
                    Select Case Field.Rotation
                        Case 270
                            e.Graphics.TranslateTransform(0, -DisplayArea.Width, Drawing2D.MatrixOrder.Append)
                        Case 180
                            e.Graphics.TranslateTransform(-DisplayArea.Width, -DisplayArea.Height, Drawing2D.MatrixOrder.Append)
                        Case 90
                            e.Graphics.TranslateTransform(-DisplayArea.Height, 0, Drawing2D.MatrixOrder.Append)
                    End Select
                    e.Graphics.TranslateTransform(-DisplayArea.X, -DisplayArea.Y, Drawing2D.MatrixOrder.Append)
                    e.Graphics.RotateTransform(-Field.Rotation, Drawing2D.MatrixOrder.Append)
                    e.Graphics.TranslateTransform(DisplayArea.X, DisplayArea.Y, Drawing2D.MatrixOrder.Append)
                End If
            Case [Enum].FieldType.StaticImage, [Enum].FieldType.DynamicImage
                ' Only ImageSourceArea of the image, in pixels, is drawn, scaled into the display
                ' area.
                Dim S As Single = PrinterProperties.PointScale
                e.Graphics.DrawImage(Field.Image, Rectangle.Round(New RectangleF(DisplayArea.X * S, DisplayArea.Y * S, DisplayArea.Width * S, DisplayArea.Height * S)), _
                                                       Field.ImageSourceArea.X, _
                                                       Field.ImageSourceArea.Y, _
                                                       Field.ImageSourceArea.Width, _
                                                       Field.ImageSourceArea.Height, _
                                                       GraphicsUnit.Pixel, _
                                                       Field.ImageAttributes)
            Case [Enum].FieldType.HLine
                ' The line runs across the field's width at its vertical middle, e.g. Y 10, Height
                ' 6, cursor 400 and no adjustment give y = 413. CInt rounds halves to even, so a
                ' height of 5 gives an offset of 2.
                e.Graphics.DrawLine(New Pen(Field.ForeColor), Field.X + Field.Report.PrinterProperties.AdjustX, Field.Y + CInt(Field.Height / 2) + CursorLocation + Field.Report.PrinterProperties.AdjustY, _
                                    Field.X + Field.Width + Field.Report.PrinterProperties.AdjustX, Field.Y + CInt(Field.Height / 2) + CursorLocation + Field.Report.PrinterProperties.AdjustY)
            Case [Enum].FieldType.Rectangle
                ' Rectangle fields are filled with ForeColor, not BackColor.
                e.Graphics.FillRectangle(New SolidBrush(Field.ForeColor), DisplayArea)
        End Select

        ''  Draw the Border
        If Field.Border > 0 Then
            Select Case Field.Rotation
                ' Turned a quarter, the text covers Height by Width from the same top-left corner,
                ' so the border swaps the sides.
                Case 270, 90
                    e.Graphics.DrawRectangle(System.Drawing.Pens.Black, New System.Drawing.Rectangle(DisplayArea.Location, New System.Drawing.Size(DisplayArea.Height, DisplayArea.Width)))
                Case Else
                    e.Graphics.DrawRectangle(System.Drawing.Pens.Black, DisplayArea)
            End Select


        Else

            ''  Draw the Debug Border
            If Field.Report.Debug Then
                Dim PenGrey As New Pen(Brushes.LightGray)
                PenGrey.DashPattern = New Single() {10, 8}
                Dim FontBorder As New System.Drawing.Font("Courier New", 6)
                e.Graphics.DrawRectangle(PenGrey, DisplayArea)
            End If

        End If

        Return DisplayArea
    End Function

#End Region

End Class
End Namespace
