' Provides a report layout surface that draws a page with dashed margin lines and stacked bands
' (report header, page header, page body with its groups, report footer, page footer), a labelled
' side strip to the right of the page, and the layout fields hosted as child controls. Every
' band's vertical position is derived from the Report sizes added in that order, while field and
' group Top values are absolute, so each resize shifts the fields and groups below the changed
' boundary. Hovering with no drag in progress (OnMouseMove) picks the cursor and CurrentGroup,
' OnMouseDown turns that cursor into a drag mode, later OnMouseMove calls apply the drag, and
' OnMouseUp resolves the rubber-band selection and ends the mode. Any layout edit sets Changes.
Namespace Printing
Public Class Design
    Inherits UserControl

    ''' <summary>
    ''' Width in pixels of the strip to the right of the page that holds band labels and
    ''' band-boundary handles; the control is this much wider than the page.
    ''' </summary>
    Private Const SideBarWidth = 150
    ''' <summary>
    ''' Smallest value in pixels a margin can be dragged to on any side.
    ''' </summary>
    Private Const MinimumMargin As Integer = 15
    Public Property MultiSelected As Boolean
    Public Property LockFieldSize As Boolean
    Public Property LockFieldLocation As Boolean

    ''' <summary>
    ''' Current drag operation, set in OnMouseDown from the cursor, read by OnMouseMove and OnPaint,
    ''' and reset to None in OnMouseUp.
    ''' </summary>
    Private mMode As [Enum].DesignMode = [Enum].DesignMode.None
    ''' <summary>
    ''' Backing list reused by SelectedFields, which clears and refills it on every read.
    ''' </summary>
    Private mSelectedFields As New List(Of DesignField)
    ''' <summary>
    ''' Mouse position at mouse down; the rubber-band rectangle is spanned between this point and
    ''' the moving cursor.
    ''' </summary>
    Private mGrip As Point
    ''' <summary>
    ''' Rubber-band rectangle in client coordinates, reset to empty on each mouse down and tested
    ''' against every field on mouse up.
    ''' </summary>
    Private mSelectionRectangle As Rectangle

    ''' <summary>
    ''' Set to True by every margin, band, group and field-layout edit below; nothing in this class
    ''' clears it.
    ''' </summary>
    Public Changes As Boolean
    Public CurrentField As DesignField
    ''' <summary>
    ''' Group under the mouse, chosen while hovering with no drag in progress and used by mouse down
    ''' and the group menu items.
    ''' </summary>
    Public CurrentGroup As SubClass.Group
    Public Property CopyField As DesignField

    ''' <summary>
    ''' Holds every margin and band size that the layout, the drag handling and the painting are
    ''' computed from.
    ''' </summary>
    Public Report As New Report

#Region "DetailSection"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Top = 5
        AutoScroll = False
        DoubleBuffered = True
    End Sub
    ''' <summary>
    ''' Rebuilds the child controls from the Report model, placing each band's fields at that band's
    ''' starting y, which is TopMargin plus the sizes of all bands above it.
    ''' </summary>
    Public Sub ResetDesignFields()
        Dim current_y As Integer = Report.TopMargin
        ' Existing field controls are dropped first so each model field appears only once after
        ' the rebuild.
        Me.Controls.Clear()

        ' Place Report Header Fields to new y location
        For Each field In Report.ReportHeader.Fields
            Me.Controls.Add(field.GetDesignField(Me, current_y))
        Next

        current_y += Report.ReportHeader.Size

        ' Place Page Header Fields to new y location
        For Each field In Report.PageHeader.Fields
            Me.Controls.Add(field.GetDesignField(Me, current_y))
        Next
        current_y += Report.PageHeader.Size

        ' Body fields outside any group are placed from the body's start, which is current_y here,
        ' because the page header size has just been added.
        For Each field In Report.PageBody.Fields
            Me.Controls.Add(field.GetDesignField(Me, current_y))
        Next

        For Each group In Report.PageBody.Groups
            ' Place Group Header fields to new y location
            Dim group_y As Integer = group.Top
            For Each field In group.Header.Fields
                Me.Controls.Add(field.GetDesignField(Me, group_y))
            Next
            group_y += group.Header.Size

            ' Place Detail Section fields to new y location

            For Each detail In group.Details
                For Each field In detail.Fields
                    Me.Controls.Add(field.GetDesignField(Me, group_y))
                Next
                group_y += detail.Size
            Next
            For Each field In group.Footer.Fields
                Me.Controls.Add(field.GetDesignField(Me, group_y))
            Next
            group_y += group.Footer.Size

        Next
        ' The whole body size is added once after the groups, so the report footer starts below
        ' the body whatever the groups' positions are.
        current_y += Report.PageBody.Size

        ' Place Report Footer Fields to new y location
        For Each field In Report.ReportFooter.Fields
            Me.Controls.Add(field.GetDesignField(Me, current_y))
        Next
        current_y += Report.ReportFooter.Size

        ' The page footer follows the report footer, matching the band order used by the height
        ' sums and the painting.
        For Each field In Report.PageFooter.Fields
            Me.Controls.Add(field.GetDesignField(Me, current_y))
        Next

    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Height of the page area, which is the whole control height because the side strip only adds
    ''' width.
    ''' </summary>
    Public Property DisplayedHeight As Single
        Get
            Return Height
        End Get
        Set(value As Single)
            Height = value
        End Set
    End Property
    ''' <summary>
    ''' Page width excluding the side strip; for example a control 750 wide gives 600, and x values
    ''' above 600 fall in the strip where band handles are tested.
    ''' </summary>
    Public Property DisplayedWidth As Single
        Get
            Return Width - SideBarWidth
        End Get
        Set(value As Single)
            Width = value + SideBarWidth
        End Set
    End Property
    ''' <summary>
    ''' Rebuilt from the fields' Selected flags on every read, so each access reflects the current
    ''' state and returns the same shared list instance.
    ''' </summary>
    Public ReadOnly Property SelectedFields() As List(Of DesignField)
        Get
            mSelectedFields.Clear()
            For Each field In Fields
                If field.Selected Then mSelectedFields.Add(field)
            Next
            ' With nothing selected, the current field is marked selected and returned, so key and
            ' menu actions always have the current field to act on when one exists.
            If mSelectedFields.Count = 0 And CurrentField IsNot Nothing Then
                CurrentField.Selected = True
                mSelectedFields.Add(CurrentField)
            End If
            Return mSelectedFields
        End Get
    End Property
    ''' <summary>
    ''' Snapshot of the child controls; every child must be a DesignField because the loop casts
    ''' each control to that type.
    ''' </summary>
    Public ReadOnly Property Fields As List(Of DesignField)
        Get
            Dim FieldsList As New List(Of DesignField)
            For Each ctrl As DesignField In Controls
                FieldsList.Add(ctrl)
            Next
            Return FieldsList
        End Get
    End Property
#End Region

#Region "Field_Events"
    ''' <summary>
    ''' Focus handler attached to each new field; it makes the focused field current, announces it,
    ''' then repaints the previously current field so it redraws now that it is no longer current.
    ''' </summary>
    Friend Sub Field_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim LastSelected As DesignField = CurrentField
        CurrentField = sender
        RaiseEvent SelectedFieldChanged(Me, CurrentField)
        If LastSelected IsNot Nothing Then LastSelected.Invalidate()
    End Sub

    Public Event SelectedFieldChanged(ByVal sender As Object, ByVal e As DesignField)

    ''' <summary>
    ''' Creates a field at the mouse position in client coordinates and adds it to the surface;
    ''' DesignField.DefaultSize is applied only when both its height and width are positive,
    ''' otherwise the control's own size is kept.
    ''' </summary>
    Public Function AddField(Optional Text As String = "New Field") As DesignField
        Dim NewField As New DesignField(Me)
        If (DesignField.DefaultSize.Height > 0 And DesignField.DefaultSize.Width > 0) Then
            NewField.Height = DesignField.DefaultSize.Height
            NewField.Width = DesignField.DefaultSize.Width
        End If
        NewField.Text = Text
        NewField.Top = PointToClient(Cursor.Position).Y
        NewField.Left = PointToClient(Cursor.Position).X
        NewField.BackColor = Color.Transparent
        ' The surface font is cloned so the field gets its own font object.
        NewField.Font = Me.Font.Clone()
        AddHandler NewField.GotFocus, AddressOf Field_GotFocus
        ' The field is added to Controls before CheckPositions and PlaceFieldInSection run, so
        ' those calls see it as a child of this surface.
        Me.Controls.Add(NewField)
        NewField.CheckPositions()
        NewField.BringToFront()
        NewField.PlaceFieldInSection()
        Return NewField
    End Function

    ''' <summary>
    ''' Only tree-node data is accepted; any other drag shows the no-drop effect.
    ''' </summary>
    Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
        MyBase.OnDragEnter(e)
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Dropping a tree node either appends its text to the field under the mouse or creates a new
    ''' field sized to that text.
    ''' </summary>
    Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
        MyBase.OnDragDrop(e)
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            Dim DroppedNode As TreeNode
            Dim NewText As String
            DroppedNode = DirectCast(e.Data.GetData("System.Windows.Forms.TreeNode", True), TreeNode)
            ' Default text combines the parent and node text, so a node "Total" under "Orders"
            ' gives "{Orders!Total.#}"; the parent's Text is read before the Tag check, so the
            ' dropped node must have a parent.
            NewText = "{" & DroppedNode.Parent.Text & "!" & DroppedNode.Text & ".#}"
            ' A non-null Tag replaces the built text entirely.
            If DroppedNode.Tag IsNot Nothing Then NewText = CStr(DroppedNode.Tag)


            ' This local variable shadows the CurrentField field, so a drop never changes the
            ' designer's current field.
            Dim CurrentField As DesignField = FindFieldAtPoint()
            If CurrentField Is Nothing Then
                Dim TextHeight As Integer
                Dim TextWidth As Integer
                ' A zero default height means text-based sizing: the text is measured with the
                ' surface font, otherwise the default size is used.
                If DesignField.DefaultSize.Height = 0 Then
                    Using g As Graphics = CreateGraphics()
                        Dim NewSize As SizeF = g.MeasureString(NewText, Font)
                        TextWidth = NewSize.Width
                        TextHeight = NewSize.Height
                    End Using
                Else
                    TextHeight = DesignField.DefaultSize.Height
                    TextWidth = DesignField.DefaultSize.Width
                End If
                Dim NewField As DesignField = AddField(NewText)
                ' Padding is added to the measured or default size; a measured 80 by 13 text gives
                ' a 90 by 17 field, replacing the size AddField set.
                NewField.Width = TextWidth + 10 ' MeasureString does not seem to work as well for this
                NewField.Height = TextHeight + 4
            Else
                ' Dropping on an existing field appends the text after a space rather than
                ' creating a field.
                CurrentField.Text &= " " & NewText
                CurrentField.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first field in control order whose bounds strictly contain the cursor; a point
    ''' exactly on a field edge matches none, and Nothing is returned when no field is hit.
    ''' </summary>
    Private Function FindFieldAtPoint() As DesignField
        ' Use mouse location not drop location, other than that, same as mouse down.
        For Each fld As DesignField In Fields
            If fld.Top < PointToClient(Cursor.Position).Y And fld.Left < PointToClient(Cursor.Position).X _
            And fld.Top + fld.Height > PointToClient(Cursor.Position).Y And fld.Left + fld.Width > PointToClient(Cursor.Position).X Then
                Return fld
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region "Design Tool Events"
    ''' <summary>
    ''' Starts a drag: records the grip, clears the rubber band, shows the group menu items only
    ''' while a group is hovered, and chooses mMode from the cursor that OnMouseMove set while
    ''' hovering.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Set Grip Point
        mGrip.X = e.X
        mGrip.Y = e.Y
        mSelectionRectangle = New Rectangle(0, 0, 0, 0)
        Application.DoEvents()

        If CurrentGroup IsNot Nothing Then
            GroupSettingsToolStripMenuItem.Visible = True
            DeleteGroupToolStripMenuItem.Visible = True
        Else
            GroupSettingsToolStripMenuItem.Visible = False
            DeleteGroupToolStripMenuItem.Visible = False
        End If

        Select Case Cursor
            Case Cursors.Arrow
                mMode = [Enum].DesignMode.Selection
                ' Pressing inside the side strip over a hovered group starts moving it; YGrip
                ' keeps the offset from the group top so the group does not jump to the cursor.
                If CurrentGroup IsNot Nothing And mGrip.X > DisplayedWidth Then
                    CurrentGroup.Mode = [Enum].GroupMode.Move
                    CurrentGroup.YGrip = mGrip.Y - CurrentGroup.Top
                    mMode = [Enum].DesignMode.GroupMoveMode
                    Cursor = Cursors.Hand
                End If
            Case Cursors.SizeNS
                ' Each boundary test uses a 7 pixel tolerance and the checks run in order, so when
                ' boundaries lie within that distance the later match wins; with TopMargin 40 and
                ' report header 60, a strip press at y from 94 to 106 selects SizeReportHeader.
                If Math.Abs(e.Location.Y - Report.TopMargin) < 7 Then
                    mMode = [Enum].DesignMode.MoveTopMargin
                End If
                If Math.Abs(e.Location.Y - (DisplayedHeight - Report.BottomMargin)) < 7 Then
                    mMode = [Enum].DesignMode.MoveBottomMargin
                End If
                If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - Report.TopMargin - Report.ReportHeader.Size) < 7 Then
                    mMode = [Enum].DesignMode.SizeReportHeader
                End If
                If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size) < 7 Then
                    mMode = [Enum].DesignMode.SizeHeader
                End If
                If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size - Report.PageBody.Size) < 7 Then
                    mMode = [Enum].DesignMode.SizeBody
                End If
                If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size - Report.PageBody.Size - Report.ReportFooter.Size) < 7 Then
                    mMode = [Enum].DesignMode.SizeReportFooter
                End If
                ' The page footer's lower handle is the bottom edge of the page area itself.
                If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - DisplayedHeight) < 7 Then
                    mMode = [Enum].DesignMode.SizeFooter
                End If
                ' Group boundaries are tested last, so they take precedence over the band
                ' boundaries tested above.
                If CurrentGroup IsNot Nothing Then
                    If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - (CurrentGroup.Top + CurrentGroup.Header.Size)) < 7 Then
                        CurrentGroup.Mode = [Enum].GroupMode.SizeHeader
                        mMode = [Enum].DesignMode.GroupSizeMode
                    End If
                    ' The group's indexed value for the hovered detail is added as that detail's
                    ' offset below the group header, so this tests the lower edge of that detail
                    ' band.
                    If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - (CurrentGroup.Top + CurrentGroup.Header.Size + CurrentGroup(CurrentGroup.DetailIndex) + CurrentGroup.Details(CurrentGroup.DetailIndex).Size)) < 7 Then
                        CurrentGroup.Mode = [Enum].GroupMode.SizeDetail
                        mMode = [Enum].DesignMode.GroupSizeMode
                    End If
                    If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - (CurrentGroup.Top + CurrentGroup.Size)) < 7 Then
                        CurrentGroup.Mode = [Enum].GroupMode.SizeFooter
                        mMode = [Enum].DesignMode.GroupSizeMode
                    End If
                End If
            Case Cursors.SizeWE
                ' Vertical margin lines are matched with the same 7 pixel tolerance.
                If Math.Abs(e.Location.X - Report.LeftMargin) < 7 Then
                    mMode = [Enum].DesignMode.MoveLeftMargin
                End If
                If Math.Abs(e.Location.X - (DisplayedWidth - Report.RightMargin)) < 7 Then
                    mMode = [Enum].DesignMode.MoveRightMargin
                End If
        End Select
        ' Taking focus here lets the control receive the Escape and Delete keys handled in
        ' OnKeyUp.
        Focus()
    End Sub
    ''' <summary>
    ''' Ends any drag, then selects every field whose bounds touch or overlap the rubber-band
    ''' rectangle and clears all others.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        mMode = [Enum].DesignMode.None
        MultiSelected = False
        ' After a click or a non-selection drag the rectangle is still the empty one at the origin
        ' from mouse down, so only a field reaching the top-left corner stays selected.
        For Each ctrl As DesignField In Controls
            If ctrl.Top + ctrl.Height >= mSelectionRectangle.Y _
            And ctrl.Top <= mSelectionRectangle.Y + mSelectionRectangle.Height _
            And ctrl.Left + ctrl.Width >= mSelectionRectangle.X _
            And ctrl.Left <= mSelectionRectangle.X + mSelectionRectangle.Width Then
                ctrl.Selected = True
                MultiSelected = True
            Else
                ctrl.Selected = False
            End If
        Next
        ' If the new selection leaves out the current field, the first selected field becomes
        ' current and the change is announced.
        If SelectedFields.Count > 0 Then
            If Not SelectedFields.Contains(CurrentField) Then
                CurrentField = SelectedFields(0)
                RaiseEvent SelectedFieldChanged(Me, CurrentField)
            End If
        End If
        Invalidate()
    End Sub

    ''' <summary>
    ''' Applies the drag chosen on mouse down, or when no drag is active updates the hover cursor
    ''' and CurrentGroup for the next mouse down.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim ctrl As DesignField

        Select Case mMode
            Case [Enum].DesignMode.Selection
                ' Get old selection rectangle
                Dim InvalidateRectangle As New Rectangle(mSelectionRectangle.X - 1, mSelectionRectangle.Y - 1, mSelectionRectangle.Width + 2, mSelectionRectangle.Height + 2)

                ' The rectangle is normalised so the drag can go in any direction; grip (100,50)
                ' and mouse (60,80) give x 60, y 50, width 40, height 30.
                Dim y As Integer = IIf(e.Y < mGrip.Y, e.Y, mGrip.Y)
                Dim x As Integer = IIf(e.X < mGrip.X, e.X, mGrip.X)
                Dim h As Integer = Math.Abs(e.Y - mGrip.Y)
                Dim w As Integer = Math.Abs(e.X - mGrip.X)
                ' Get new projected selection rectangle
                mSelectionRectangle = New Rectangle(x, y, w, h)
                ' Redraw
                Invalidate(InvalidateRectangle)

            ' The top margin is kept between MinimumMargin and 20 pixels above the bottom margin
            ' line.
            Case [Enum].DesignMode.MoveTopMargin
                Dim top As Integer
                top = e.Y
                If top < MinimumMargin Then
                    top = MinimumMargin
                End If
                If top > DisplayedHeight - Report.BottomMargin - 20 Then
                    top = DisplayedHeight - Report.BottomMargin - 20
                End If
                ' All fields and groups shift by the margin change; moving the margin from 40 to
                ' 50 subtracts -10 from each Top, moving everything down 10.
                For Each ctrl In Controls
                    ctrl.Top -= Report.TopMargin - top
                Next
                For Each group In Report.PageBody.Groups
                    group.Top -= Report.TopMargin - top
                Next
                Report.TopMargin = top
                ' The control height is recomputed as the sum of both margins and all band sizes,
                ' which keeps every band height unchanged.
                Height = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.PageFooter.Size + Report.ReportFooter.Size + Report.BottomMargin
                Invalidate()
                Changes = True
            Case [Enum].DesignMode.MoveBottomMargin
                Dim bottom As Integer
                ' The bottom margin is measured up from the bottom edge of the page area.
                bottom = DisplayedHeight - e.Y
                If bottom < MinimumMargin Then
                    bottom = MinimumMargin
                End If
                If bottom > DisplayedHeight - Report.TopMargin - 20 Then
                    bottom = DisplayedHeight - Report.TopMargin - 20
                End If
                ' The margin may not grow into the bands above the report footer.
                If bottom > DisplayedHeight - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size - Report.PageBody.Size - Report.PageFooter.Size Then
                    bottom = DisplayedHeight - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size - Report.PageBody.Size - Report.PageFooter.Size
                End If
                Report.BottomMargin = bottom
                ' The report footer absorbs the change so the page height stays fixed; with height
                ' 1000, top 40, headers 60 and 50, body 700, page footer 50 and bottom 60, the
                ' report footer becomes 40.
                Report.ReportFooter.Size = DisplayedHeight - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size - Report.PageBody.Size - Report.PageFooter.Size - Report.BottomMargin
                Invalidate()
                Changes = True
            ' Horizontal margins only move the dashed lines; no field position changes.
            Case [Enum].DesignMode.MoveLeftMargin
                Dim left As Integer
                left = e.X
                If left < MinimumMargin Then
                    left = MinimumMargin
                End If
                If left > DisplayedWidth - Report.RightMargin - 20 Then
                    left = DisplayedWidth - Report.RightMargin - 20
                End If
                Report.LeftMargin = left
                Invalidate()
                Changes = True
            Case [Enum].DesignMode.MoveRightMargin
                Dim right As Integer
                ' The right margin is measured in from the page's right edge, excluding the side
                ' strip.
                right = DisplayedWidth - e.X
                If right < MinimumMargin Then
                    right = MinimumMargin
                End If
                If right > DisplayedWidth - Report.LeftMargin - 20 Then
                    right = DisplayedWidth - Report.LeftMargin - 20
                End If
                Report.RightMargin = right
                Invalidate()
                Changes = True
            Case [Enum].DesignMode.SizeReportHeader
                ' The new report header height follows the mouse and cannot go below zero.
                Dim new_height As Integer = e.Y - Report.TopMargin
                If new_height < 0 Then new_height = 0
                ' If decreasing size than check whether overlapping fields.
                For Each fld As DesignField In Controls
                    ' The header cannot shrink above the bottom of any field starting before its
                    ' current end; with TopMargin 40 and a field at 70 of height 25 the minimum is
                    ' 55.
                    If fld.Top < (Report.TopMargin + Report.ReportHeader.Size) AndAlso new_height < fld.Top + fld.Height - Report.TopMargin Then new_height = fld.Top + fld.Height - Report.TopMargin
                Next
                For Each ctrl In Controls
                    ' Fields from the old header end downward move by the size change so they stay
                    ' in their bands.
                    If ctrl.Top >= Report.TopMargin + Report.ReportHeader.Size Then ' Correction to fields not in this section
                        ctrl.Top -= Report.ReportHeader.Size - new_height
                    End If
                Next
                ' Groups hold absolute positions, so each one moves with the boundary too.
                For Each group In Report.PageBody.Groups
                    group.Top -= Report.ReportHeader.Size - new_height
                Next
                Report.ReportHeader.Size = new_height
                Height = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.PageFooter.Size + Report.ReportFooter.Size + Report.BottomMargin ' should at least be minimum height
                Invalidate()
                Changes = True
            Case [Enum].DesignMode.SizeHeader
                ' Same steps as the report header, measured from the page header's start.
                Dim new_height As Integer = e.Y - Report.ReportHeader.Size - Report.TopMargin
                If new_height < 0 Then new_height = 0
                ' If decreasing size than check whether overlapping fields.
                For Each fld As DesignField In Controls
                    If fld.Top < (Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size) AndAlso new_height < fld.Top + fld.Height - Report.TopMargin - Report.ReportHeader.Size Then new_height = fld.Top + fld.Height - Report.TopMargin - Report.ReportHeader.Size
                Next
                For Each ctrl In Controls
                    If ctrl.Top >= Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size Then ' Correction to fields not in this section
                        ctrl.Top -= Report.PageHeader.Size - new_height
                    End If
                Next
                For Each group In Report.PageBody.Groups
                    group.Top -= Report.PageHeader.Size - new_height
                Next
                Report.PageHeader.Size = new_height
                Height = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.PageFooter.Size + Report.ReportFooter.Size + Report.BottomMargin ' should at least be minimum height
                Invalidate()
                Changes = True

            ' Groups sit inside the body, so resizing it moves no group; instead the body may not
            ' end above the bottom of any group.
            Case [Enum].DesignMode.SizeBody
                Dim new_height As Integer = e.Y - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size
                If new_height < 0 Then new_height = 0

                For Each fld As DesignField In Controls
                    If fld.Top < (Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size) AndAlso new_height < fld.Top + fld.Height - (Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size) Then new_height = fld.Top + fld.Height - (Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size)
                Next
                For Each group In Report.PageBody.Groups
                    If Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + new_height < group.Top + group.Size Then new_height = group.Top + group.Size - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size
                Next
                For Each ctrl In Controls
                    ' Only fields from the old body end downward, which are the footer bands'
                    ' fields, are moved.
                    If ctrl.Top >= Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size Then ' Correction to fields not in this section
                        ctrl.Top -= Report.PageBody.Size - new_height
                    End If
                Next

                Report.PageBody.Size = new_height
                Height = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.PageFooter.Size + Report.ReportFooter.Size + Report.BottomMargin ' should at least be minimum height
                Invalidate()
                Changes = True
            Case [Enum].DesignMode.SizeReportFooter
                ' Resizes the report footer from the body's end; the same field-bottom limit
                ' applies and page footer fields below it are moved.
                Dim dy As Integer = e.Y - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size - Report.PageBody.Size
                If dy < 0 Then dy = 0
                For Each fld As DesignField In Controls
                    If fld.Top < Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.ReportFooter.Size AndAlso dy < fld.Top + fld.Height - (Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size) Then dy = fld.Top + fld.Height - (Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size)
                Next
                For Each ctrl In Controls
                    If ctrl.Top >= Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.ReportFooter.Size Then
                        ctrl.Top -= Report.ReportFooter.Size - dy
                    End If
                Next
                Report.ReportFooter.Size = dy
                Height = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + +Report.PageFooter.Size + Report.ReportFooter.Size + Report.BottomMargin
                Invalidate()
                Changes = True
            Case [Enum].DesignMode.SizeFooter
                ' The page footer's lower edge is the page bottom, so the mouse y minus the bands
                ' above and the bottom margin gives its new size.
                Dim dy As Integer = e.Y - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size - Report.PageBody.Size - Report.ReportFooter.Size - Report.BottomMargin
                If dy < 0 Then dy = 0
                For Each fld As DesignField In Controls
                    ' Every field is checked, but fields in higher bands give a negative offset
                    ' and cannot raise the size.
                    If dy < fld.Top + fld.Height - (Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.ReportFooter.Size) Then dy = fld.Top + fld.Height - (Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.ReportFooter.Size)
                Next
                Report.PageFooter.Size = dy
                Height = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.PageFooter.Size + Report.ReportFooter.Size + Report.BottomMargin
                Invalidate()
                Changes = True
            Case [Enum].DesignMode.GroupSizeMode
                ' Group resizes keep the whole group inside the page body; the body itself is not
                ' resized here.
                Select Case CurrentGroup.Mode
                    Case [Enum].GroupMode.SizeHeader
                        Dim dy As Integer = e.Y - CurrentGroup.Top
                        If dy < 0 Then dy = 0
                        ' If header, details and footer would pass the body's end, the header size
                        ' is reduced so the group ends exactly there.
                        If CurrentGroup.Top + dy + CurrentGroup.DetailSize + CurrentGroup.Footer.Size > Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size Then dy = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size - CurrentGroup.Top - CurrentGroup.DetailSize - CurrentGroup.Footer.Size
                        For Each ctrl In Controls
                            ' Only fields below the header within this group move; the range uses
                            ' the group size from before the change.
                            If ctrl.Top >= CurrentGroup.Top + CurrentGroup.Header.Size And ctrl.Top < CurrentGroup.Top + CurrentGroup.Size Then ' Is part of current group and section.
                                ctrl.Top -= CurrentGroup.Header.Size - dy
                            End If
                        Next
                        CurrentGroup.Header.Size = dy
                        Invalidate()
                        Changes = True
                    Case [Enum].GroupMode.SizeDetail
                        ' The detail size is measured from that detail's offset below the group
                        ' header.
                        Dim dy As Integer = e.Y - CurrentGroup.Top - CurrentGroup.Header.Size - CurrentGroup(CurrentGroup.DetailIndex)
                        If dy < 0 Then dy = 0
                        If CurrentGroup.Top + CurrentGroup.Header.Size + CurrentGroup(CurrentGroup.DetailIndex) + dy + CurrentGroup.Footer.Size > Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size Then dy = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size - CurrentGroup.Top - CurrentGroup.Header.Size - CurrentGroup(CurrentGroup.DetailIndex) - CurrentGroup.Footer.Size
                        For Each ctrl In Controls
                            ' Fields from the end of all detail bands to the group's end, which is
                            ' the footer region, move by the size change.
                            If ctrl.Top >= CurrentGroup.Top + CurrentGroup.Header.Size + CurrentGroup.DetailSize And ctrl.Top < CurrentGroup.Top + CurrentGroup.Size Then ' Is part of current group and section.
                                ctrl.Top -= CurrentGroup.Details(CurrentGroup.DetailIndex).Size - dy
                            End If
                        Next
                        CurrentGroup.Details(CurrentGroup.DetailIndex).Size = dy
                        Invalidate()
                        Changes = True
                    Case [Enum].GroupMode.SizeFooter
                        ' The footer size is limited by the body's end, and no fields are moved.
                        Dim dy As Integer = e.Y - CurrentGroup.Top - CurrentGroup.Header.Size - CurrentGroup.DetailSize
                        If dy < 0 Then dy = 0
                        If CurrentGroup.Top + CurrentGroup.Header.Size + CurrentGroup.DetailSize + dy > Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size Then dy = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size - CurrentGroup.Top - CurrentGroup.Header.Size - CurrentGroup.DetailSize
                        CurrentGroup.Footer.Size = dy
                        Invalidate()
                        Changes = True
                End Select
            Case [Enum].DesignMode.GroupMoveMode
                Select Case CurrentGroup.Mode
                    Case [Enum].GroupMode.Move
                        ' The group top follows the cursor minus the grip offset, then is clamped
                        ' so the group stays entirely within the page body.
                        Dim new_top As Integer = e.Y - CurrentGroup.YGrip ' line up the grip with point
                        If new_top < Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size Then new_top = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size
                        If new_top + CurrentGroup.Size > Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size Then new_top = Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size - CurrentGroup.Size
                        For Each ctrl In Controls
                            ' Fields whose Top lies inside the group's old range move with it.
                            If ctrl.Top >= CurrentGroup.Top And ctrl.Top < CurrentGroup.Top + CurrentGroup.Size Then ' Is part of current group and section.
                                ctrl.Top -= CurrentGroup.Top - new_top
                            End If
                        Next
                        CurrentGroup.Top = new_top
                        Invalidate()
                        Changes = True
                End Select
            Case [Enum].DesignMode.None
                Cursor = Cursors.Arrow
                ' Margin lines switch the cursor only outside the area between the other two
                ' margins, so a margin is grabbed near the page corners, clear of the fields.
                If e.Location.X < DisplayedWidth And Math.Abs(e.Location.Y - Report.TopMargin) < 7 And (e.Location.X < Report.LeftMargin Or e.Location.X > DisplayedWidth - Report.RightMargin) Then
                    Cursor = Cursors.SizeNS
                End If
                If e.Location.X < DisplayedWidth And Math.Abs(e.Location.Y - (DisplayedHeight - Report.BottomMargin)) < 7 And (e.Location.X < Report.LeftMargin Or e.Location.X > DisplayedWidth - Report.RightMargin) Then
                    Cursor = Cursors.SizeNS
                End If
                If e.Location.X < DisplayedWidth And Math.Abs(e.Location.X - Report.LeftMargin) < 7 And (e.Location.Y < Report.TopMargin Or e.Location.Y > DisplayedHeight - Report.BottomMargin) Then
                    Cursor = Cursors.SizeWE
                End If
                If e.Location.X < DisplayedWidth And Math.Abs(e.Location.X - (DisplayedWidth - Report.RightMargin)) < 7 And (e.Location.Y < Report.TopMargin Or e.Location.Y > DisplayedHeight - Report.BottomMargin) Then
                    Cursor = Cursors.SizeWE
                End If
                ' In the side strip, each band boundary within 7 pixels shows the vertical resize
                ' cursor.
                If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - Report.TopMargin - Report.ReportHeader.Size) < 7 Then
                    Cursor = Cursors.SizeNS
                End If
                If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size) < 7 Then
                    Cursor = Cursors.SizeNS
                End If
                If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size - Report.PageBody.Size) < 7 Then
                    Cursor = Cursors.SizeNS
                End If
                If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - Report.TopMargin - Report.ReportHeader.Size - Report.PageHeader.Size - Report.PageBody.Size - Report.ReportFooter.Size) < 7 Then
                    Cursor = Cursors.SizeNS
                End If
                If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - DisplayedHeight) < 7 Then
                    Cursor = Cursors.SizeNS
                End If
                ' Clear before selection
                CurrentGroup = Nothing
                ' Group hit testing runs only when no band boundary matched; a later group in the
                ' list overrides an earlier one.
                If Cursor = Cursors.Arrow Then
                    For Each group In Report.PageBody.Groups
                        If e.Location.Y > group.Top And e.Location.Y < group.Top + group.Size Then
                            CurrentGroup = group
                        End If
                        If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - group.Top - group.Header.Size) < 7 Then
                            Cursor = Cursors.SizeNS
                            CurrentGroup = group
                        End If
                        Dim i As Integer = 0
                        ' The detail index is reset for each group and set only when the mouse is
                        ' near one of its detail boundaries.
                        group.DetailIndex = 0
                        For Each group_detail In group.Details
                            If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - group.Top - group.Header.Size - group(i) - group_detail.Size) < 7 Then
                                Cursor = Cursors.SizeNS
                                CurrentGroup = group
                                CurrentGroup.DetailIndex = i
                            End If
                            i += 1
                        Next
                        If e.Location.X > DisplayedWidth And Math.Abs(e.Location.Y - group.Top - group.Size) < 7 Then
                            Cursor = Cursors.SizeNS
                            CurrentGroup = group
                        End If
                    Next
                End If
            ' Any other mode ignores mouse movement.
            Case Else
                ' Do nothing
        End Select
    End Sub




    ''' <summary>
    ''' Handles Keys up event
    ''' </summary>
    ''' <param name="e">Event arguments</param>
    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        ' Escape keeps only the current field selected; Delete removes every selected field.
        MyBase.OnKeyUp(e)
        Select Case e.KeyCode
            Case Keys.Escape
                ' Deselect all except one from mnuCurrent
                For i As Integer = SelectedFields.Count - 1 To 0 Step -1
                    If SelectedFields(i) IsNot CurrentField Then
                        SelectedFields(i).Selected = False
                    End If
                Next
                Invalidate()
            ' With nothing selected, SelectedFields yields the current field, so Delete then
            ' removes the current field.
            Case Keys.Delete
                ' Remove all selected fields
                For i As Integer = SelectedFields.Count - 1 To 0 Step -1
                    ' The field is taken out of its band and its image disposed before the control
                    ' is removed from the surface.
                    SelectedFields(i).RemoveFieldFromSection()
                    If SelectedFields(i).Image IsNot Nothing Then
                        SelectedFields(i).Image.Dispose()
                    End If
                    Controls.Remove(SelectedFields(i))
                Next
                ' The current field is cleared only if it was among the removed controls.
                If CurrentField IsNot Nothing AndAlso Not Controls.Contains(CurrentField) Then CurrentField = Nothing
        End Select
    End Sub
#End Region

#Region "Paint"

    ''' <summary>
    ''' Draws the page outline, margins with their values, band boundaries with labels and sizes in
    ''' the side strip, each group's bands, and the rubber band while selecting.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' Dash pattern 10 on and 8 off draws the margin lines dashed.
        Dim dashline As New Pen(Brushes.LightGray)
        Dim citaFont As New Font("Microsoft San Serif", 8.25)
        Dim drawFormat As New StringFormat()
        drawFormat.FormatFlags = drawFormat.FormatFlags Or StringFormatFlags.NoWrap
        drawFormat.LineAlignment = StringAlignment.Far
        dashline.DashPattern = New Single() {10, 8}

        ' The outer rectangle frames the whole control including the side strip; the inner one
        ' frames the page area.
        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(0, 0, Width - 1, Height - 1))
        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(0, 0, DisplayedWidth - 1, DisplayedHeight - 1))
        e.Graphics.DrawLine(dashline, Report.LeftMargin, 0, Report.LeftMargin, DisplayedHeight)
        e.Graphics.DrawLine(dashline, DisplayedWidth - Report.RightMargin, 0, DisplayedWidth - Report.RightMargin, DisplayedHeight)
        e.Graphics.DrawLine(dashline, 0, Report.TopMargin, DisplayedWidth, Report.TopMargin)
        e.Graphics.DrawLine(dashline, 0, DisplayedHeight - Report.BottomMargin, DisplayedWidth, DisplayedHeight - Report.BottomMargin)

        drawFormat.LineAlignment = StringAlignment.Far
        ' The StringFormat is reused, so each label depends on the alignment set just before it;
        ' the top margin value sits at the bottom-left of the top-left corner box.
        e.Graphics.DrawString(Report.TopMargin, citaFont, Brushes.Black, New Rectangle(0, 0, Report.LeftMargin, Report.TopMargin + 1), drawFormat)
        drawFormat.LineAlignment = StringAlignment.Near
        e.Graphics.DrawString(Report.BottomMargin, citaFont, Brushes.Black, New Rectangle(0, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.PageFooter.Size + Report.ReportFooter.Size, Report.LeftMargin, Report.BottomMargin + 1), drawFormat)
        drawFormat.Alignment = StringAlignment.Far
        ' Same corner box as the top margin, but far aligned, so the left margin value lands in
        ' its bottom-right.
        e.Graphics.DrawString(Report.LeftMargin, citaFont, Brushes.Black, New Rectangle(0, 0, Report.LeftMargin, Report.TopMargin + 1), drawFormat)
        drawFormat.LineAlignment = StringAlignment.Near
        drawFormat.Alignment = StringAlignment.Near
        e.Graphics.DrawString(Report.RightMargin, citaFont, Brushes.Black, New Rectangle(DisplayedWidth - Report.RightMargin, 0, DisplayedWidth, Report.TopMargin + 1), drawFormat)

        ' Section Lines
        e.Graphics.DrawLine(Pens.LightGray, 0, Report.TopMargin + Report.ReportHeader.Size, Width, Report.TopMargin + Report.ReportHeader.Size)
        drawFormat.Alignment = StringAlignment.Far
        drawFormat.LineAlignment = StringAlignment.Far
        e.Graphics.DrawString("Report Header", citaFont, Brushes.Black, New Rectangle(DisplayedWidth, 0, SideBarWidth, Report.TopMargin + Report.ReportHeader.Size + 1), drawFormat)
        drawFormat.Alignment = StringAlignment.Near
        drawFormat.LineAlignment = StringAlignment.Near
        ' This label shows the y of the report header's lower boundary, while the other bands show
        ' their own size.
        e.Graphics.DrawString(Report.TopMargin + Report.ReportHeader.Size, citaFont, Brushes.Black, New Rectangle(DisplayedWidth, 0, SideBarWidth, Report.TopMargin + Report.ReportHeader.Size + 1), drawFormat)

        e.Graphics.DrawLine(Pens.LightGray, 0, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size, Width, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size)
        drawFormat.Alignment = StringAlignment.Far
        drawFormat.LineAlignment = StringAlignment.Far
        e.Graphics.DrawString("Page Header", citaFont, Brushes.Black, New Rectangle(DisplayedWidth, Report.TopMargin + Report.ReportHeader.Size, SideBarWidth, Report.PageHeader.Size + 1), drawFormat)
        drawFormat.Alignment = StringAlignment.Near
        drawFormat.LineAlignment = StringAlignment.Near
        e.Graphics.DrawString(Report.PageHeader.Size, citaFont, Brushes.Black, New Rectangle(DisplayedWidth, Report.TopMargin + Report.ReportHeader.Size, SideBarWidth, Report.PageHeader.Size + 1), drawFormat)

        e.Graphics.DrawLine(Pens.LightGray, 0, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size, Width, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size)

        drawFormat.Alignment = StringAlignment.Far
        drawFormat.LineAlignment = StringAlignment.Far
        e.Graphics.DrawString("Page Body", citaFont, Brushes.Black, New Rectangle(DisplayedWidth, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size, SideBarWidth, Report.PageBody.Size + 1), drawFormat)
        drawFormat.Alignment = StringAlignment.Near
        drawFormat.LineAlignment = StringAlignment.Near
        e.Graphics.DrawString(Report.PageBody.Size, citaFont, Brushes.Black, New Rectangle(DisplayedWidth, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size, SideBarWidth, Report.PageBody.Size + 1), drawFormat)

        e.Graphics.DrawLine(Pens.LightGray, 0, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.ReportFooter.Size, Width, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.ReportFooter.Size)
        drawFormat.Alignment = StringAlignment.Far
        drawFormat.LineAlignment = StringAlignment.Far
        e.Graphics.DrawString("Report Footer (NIY)", citaFont, Brushes.Black, New Rectangle(DisplayedWidth, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size, SideBarWidth, Report.ReportFooter.Size), drawFormat)
        drawFormat.Alignment = StringAlignment.Near
        drawFormat.LineAlignment = StringAlignment.Near
        e.Graphics.DrawString(Report.ReportFooter.Size, citaFont, Brushes.Black, New Rectangle(DisplayedWidth, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size, SideBarWidth, Report.ReportFooter.Size + 1), drawFormat)

        drawFormat.Alignment = StringAlignment.Far
        drawFormat.LineAlignment = StringAlignment.Far
        e.Graphics.DrawString("Page Footer", citaFont, Brushes.Black, New Rectangle(DisplayedWidth, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.ReportFooter.Size, SideBarWidth, Report.PageFooter.Size + Report.BottomMargin), drawFormat)
        drawFormat.Alignment = StringAlignment.Near
        drawFormat.LineAlignment = StringAlignment.Near
        ' The page footer label covers the footer plus the bottom margin, matching the handle at
        ' the page's bottom edge.
        e.Graphics.DrawString(Report.PageFooter.Size + Report.BottomMargin, citaFont, Brushes.Black, New Rectangle(DisplayedWidth, Report.TopMargin + Report.ReportHeader.Size + Report.PageHeader.Size + Report.PageBody.Size + Report.ReportFooter.Size, SideBarWidth, Report.PageFooter.Size + Report.BottomMargin + 1), drawFormat)


        ' Each group draws a line at its top, then header, detail and footer labels, with names
        ' bottom-left and sizes top-right.
        For Each group In Report.PageBody.Groups
            e.Graphics.DrawLine(Pens.LightGray, 0, group.Top, Width, group.Top)
            drawFormat.Alignment = StringAlignment.Near
            drawFormat.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(group.Name & " Header", citaFont, Brushes.Black, New Rectangle(DisplayedWidth, group.Top, SideBarWidth, group.Header.Size + 1), drawFormat)
            drawFormat.Alignment = StringAlignment.Far
            drawFormat.LineAlignment = StringAlignment.Near
            e.Graphics.DrawString(group.Header.Size, citaFont, Brushes.Black, New Rectangle(DisplayedWidth, group.Top, SideBarWidth, group.Header.Size + 1), drawFormat)


            e.Graphics.DrawLine(Pens.LightGray, 0, group.Top + group.Header.Size, Width, group.Top + group.Header.Size)


            Dim i As Integer = 0
            For Each group_detail In group.Details
                drawFormat.Alignment = StringAlignment.Near
                drawFormat.LineAlignment = StringAlignment.Far
                ' Each detail band is placed at the group's indexed offset below the header, the
                ' same offset used in the hit tests.
                e.Graphics.DrawString(group.Name & " Details", citaFont, Brushes.Black, New Rectangle(DisplayedWidth, group.Top + group.Header.Size + group(i), SideBarWidth, group_detail.Size + 1), drawFormat)
                drawFormat.Alignment = StringAlignment.Far
                drawFormat.LineAlignment = StringAlignment.Near
                e.Graphics.DrawString(group_detail.Size, citaFont, Brushes.Black, New Rectangle(DisplayedWidth, group.Top + group.Header.Size + group(i), SideBarWidth, group_detail.Size + 1), drawFormat)

                e.Graphics.DrawLine(Pens.LightGray, 0, group.Top + group.Header.Size + group(i) + group_detail.Size, Width, group.Top + group.Header.Size + group(i) + group_detail.Size)
                i += 1
            Next

            drawFormat.Alignment = StringAlignment.Near
            drawFormat.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(group.Name & " Footer", citaFont, Brushes.Black, New Rectangle(DisplayedWidth, group.Top + group.Header.Size + group.DetailSize, SideBarWidth, group.Footer.Size + 1), drawFormat)
            drawFormat.Alignment = StringAlignment.Far
            drawFormat.LineAlignment = StringAlignment.Near
            e.Graphics.DrawString(group.Footer.Size, citaFont, Brushes.Black, New Rectangle(DisplayedWidth, group.Top + group.Header.Size + group.DetailSize, SideBarWidth, group.Footer.Size + 1), drawFormat)

            e.Graphics.DrawLine(Pens.LightGray, 0, group.Top + group.Header.Size + group.DetailSize + group.Footer.Size, Width, group.Top + group.Header.Size + group.DetailSize + group.Footer.Size)
        Next

        ' The rubber band is drawn only while a selection drag is active.
        Select Case mMode
            Case [Enum].DesignMode.Selection
                e.Graphics.DrawRectangle(Pens.LightGray, mSelectionRectangle)
        End Select
        ' The pen, font and format are created on each paint, so they are disposed at its end.
        dashline.Dispose()
        citaFont.Dispose()
        drawFormat.Dispose()
    End Sub

#End Region

#Region "Right Click Menu"

    ''' <summary>
    ''' Adds a default field at the current mouse position.
    ''' </summary>
    Private Sub AddFieldToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFieldToolStripMenuItem.Click
        AddField("New Field")
    End Sub

    Private Sub AddGroupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddGroupToolStripMenuItem.Click
        ' The group dialog is raised with no group for a new one; handlers run before the loop, so
        ' every field is then re-placed against the updated groups.
        RaiseEvent GroupDetailDialog(Nothing)
        For Each fld As DesignField In Controls
            fld.PlaceFieldInSection()
        Next
        Invalidate()
        Changes = True
    End Sub

    Private Sub GroupSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupSettingsToolStripMenuItem.Click
        If CurrentGroup IsNot Nothing Then
            ' Opens the dialog for the hovered group, then re-places every field; no repaint or
            ' Changes flag is set here.
            RaiseEvent GroupDetailDialog(CurrentGroup)
            For Each fld As DesignField In Controls
                fld.PlaceFieldInSection()
            Next
        End If
    End Sub
    Public Event GroupDetailDialog(ByVal Group As SubClass.Group)

    Private Sub DeleteGroupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteGroupToolStripMenuItem.Click
        If CurrentGroup IsNot Nothing Then
            ' Cancel is the default button, so pressing Enter keeps the group.
            Dim Result As DialogResult = MessageBox.Show("Are you sure you want to delete group " & CurrentGroup.Name & "?", "Delete Group", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If Result = Windows.Forms.DialogResult.OK Then
                ' Only the group is removed; its fields stay on the surface and are re-placed into
                ' whatever bands now hold them.
                Report.PageBody.Groups.Remove(CurrentGroup)
                CurrentGroup = Nothing
                For Each fld As DesignField In Controls
                    fld.PlaceFieldInSection()
                Next
                Invalidate()
                Changes = True
            End If
        End If
    End Sub

    Private Sub AddDetailSectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddDetailSectionToolStripMenuItem.Click
        If CurrentGroup IsNot Nothing Then
            ' A new detail band is added to the hovered group, then every field is re-placed and
            ' the surface repainted.
            CurrentGroup.AddDetailSection()
            For Each fld As DesignField In Controls
                fld.PlaceFieldInSection()
            Next
            Invalidate()
            Changes = True
        End If
    End Sub


#End Region

End Class
End Namespace
