Friend Class frmBatchPrint
	Inherits System.Windows.Forms.Form
	'=========================================================
	' frmBatchPrint (Form)
	'
	' Description:
	'
	'   This form is used to select coils from the list for batch printing,
	'   alternatively insert and remove coils from the print list so larger duty
	'   coils will print transformer side up within layer groups.
	'
	'+Comments End+-----------------------------------------



	Private i, k As Short

	Private strCoilTagToRemove As String
    Private strSQL As String
    Public defaultPrinterName As String

	Private bolTemp As Boolean

    Public WithEvents PrintWorker As New System.ComponentModel.BackgroundWorker

    Private Sub DeleteCoil_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)

        ' Should never be called, as button is not used--replaced with three different buttons for deleting tags
        strCoilTagToRemove = CType(TagList.Items(TagList.SelectedIndex), String)

        If Len(strCoilTagToRemove) > 0 Then

            Coildb.Execute("DELETE * FROM PrintBatch WHERE ID = '" & Replace(Trim(strCoilTagToRemove), "'", "''") & "'")

            TagList.Items.RemoveAt(TagList.SelectedIndex)

        End If

    End Sub

    Private Sub frmBatchPrint_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If bolPrintSavedJob Then
            Me.Text = "Print Saved Job"
        Else
            Me.Text = "Batch Printing"
        End If

        TagList.Items.Clear()

        Dim rstCoils As DAO.Recordset = Coildb.OpenRecordset("SELECT * FROM PrintBatch ORDER BY FileOrder")

        Do While Not rstCoils.EOF
            ' Pads the ID to 24 characters so the model column lines up, and so the 20-character
            ' split in PrintAllCoils_MouseUp can separate ID from MODEL.
            Dim strSpaces As String = Space(24 - Len(rstCoils.Fields.Item("ID").Value))
            TagList.Items.Add(rstCoils.Fields.Item("ID").Value & strSpaces & rstCoils.Fields.Item("MODEL").Value)
            If Not rstCoils.EOF Then
                rstCoils.MoveNext()
            End If
        Loop
        rstCoils.Close()

    End Sub

    Private Sub InsertAllTags_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles InsertAllTags.MouseUp

        SortTagList.Items.Clear()

        For i = 0 To TagList.Items.Count - 1
            ' The print list takes the same order as the available list.
            SortTagList.Items.Add((TagList.Items.Item(i)))
        Next i

        For i = 0 To TagList.Items.Count - 1
            TagList.SetSelected(i, False)
        Next i

        If SortTagList.Items.Count > 1 Then
            SortTagList.SetSelected(SortTagList.Items.Count - 1, True)
        End If

    End Sub

    Private Sub InsertTag_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles InsertTag.MouseUp

        ' If multiple coils are moved, they preserve their original print list order

        Dim bolFound As Boolean

        Dim iTagIndex As Short

        ' Deselect all items in SortTagList
        For k = 0 To SortTagList.Items.Count - 1
            ' Clearing the selection first means only the last item ends up selected afterwards.
            SortTagList.SetSelected(k, False)
        Next k

        ' Return if not selected coil to insert
        If TagList.SelectedIndex = -1 Then Exit Sub

        Select Case SortTagList.Items.Count

            Case 0

                ' Sort area is empty, so add the selected item
                For i = 0 To TagList.Items.Count - 1
                    If TagList.GetSelected(i) Then
                        SortTagList.Items.Add((TagList.Items.Item(i)))
                    End If
                Next i

            Case Else

                ' All are checked to see if they are already in the list
                bolFound = False
                iTagIndex = SortTagList.SelectedIndex + 1
                For i = 0 To TagList.Items.Count - 1
                    If TagList.GetSelected(i) Then
                        For k = 0 To SortTagList.Items.Count - 1
                            ' Items already in the print list are not added a second time. The
                            ' whole ID plus model text is compared.
                            If TagList.Items.Item(i) = SortTagList.Items.Item(k) Then
                                bolFound = True
                                Exit For
                            End If
                        Next k
                        If Not bolFound Then
                            SortTagList.Items.Add((TagList.Items.Item(i)))
                            iTagIndex = iTagIndex + 1
                        End If
                        bolFound = False
                    End If
                Next i

        End Select

        ' Select last item in the sort list
        If SortTagList.Items.Count > 1 Then SortTagList.SetSelected(SortTagList.Items.Count - 1, True)

    End Sub

    Private Sub PrintAllCoils_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PrintAllCoils.MouseUp

        ' Indexed by list position. They hold the LDB and ID of each record that has already been
        ' given a sort number.
        Dim XLDB(250) As Single
        Dim YTag(250) As String

        Dim bolThisRecord As Boolean

        ' Create new Windows print dialog for batch printing
        Dim dlgPrintCAD As New System.Windows.Forms.PrintDialog

        If SortTagList.Items.Count < 1 Then
            System.Windows.Forms.MessageBox.Show("No coils selected to print", "Print Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The order within a matching ID decides which duplicate record takes the first sort
        ' number.
        strSQL = "SELECT * FROM PrintBatch ORDER BY ID, Duty, CoilType"
        PrintBatchTb = Coildb.OpenRecordset(strSQL)

        bolThisRecord = False

        '   Add sort numbering for each coil to print according to selected order (Alt Ins/Rem)
        '   Coil outputs for a given layer group will then print as the selected order
        '   The last item in the list is printed LAST (so it must be on TOP of the stack to read easier)

        For i = 0 To SortTagList.Items.Count - 1
            '       Seek the coil to update
            Do
                ' Each list item is the ID padded to 24 characters followed by the MODEL, so the
                ' first 20 characters trimmed give the ID and the rest trimmed gives the model.
                ' For example, "C12" plus 21 spaces plus "M5" splits into "C12" and "M5".
                If Trim(CType(PrintBatchTb.Fields.Item("ID").Value, String)) <> Trim(Microsoft.VisualBasic.Left(CType(SortTagList.Items.Item(i), String), 20)) Or Trim(CType(PrintBatchTb.Fields.Item("MODEL").Value, String)) <> Trim(Microsoft.VisualBasic.Right(CType(SortTagList.Items.Item(i), String), Len(SortTagList.Items.Item(i)) - 20)) Then
                    If Not PrintBatchTb.EOF Then
                        PrintBatchTb.MoveNext()
                    Else
                        Exit Do
                    End If
                Else
                    '               Check for a previous occurance of this coil layer group
                    '               (Such as when a second output stream output is already in the queue)
                    For k = 0 To i
                        ' A record whose ID and LDB already received an earlier sort number is
                        ' skipped, so a second list entry for the same coil claims the next
                        ' matching record.
                        If PrintBatchTb.Fields.Item("LDB").Value = XLDB(k) And Trim(CType(PrintBatchTb.Fields.Item("ID").Value, String)) = Trim(YTag(k)) Then bolThisRecord = True
                    Next k

                    '               If this is a repeat occurance, then move to the next record, if not then do nothing

                    If bolThisRecord And Not PrintBatchTb.EOF Then
                        PrintBatchTb.MoveNext()
                    Else
                        Exit Do
                    End If
                End If
                bolThisRecord = False
            Loop While PrintBatchTb.EOF = False

            '       Record in the sort order
            If Not PrintBatchTb.EOF Then
                PrintBatchTb.Edit()
                ' Numbering starts at 1, so 0 stays the "not selected" value that the SortIndex >
                ' 0 query below excludes. The last list item gets the highest number and prints
                ' last.
                PrintBatchTb.Fields.Item("SortIndex").Value = i + 1
                XLDB(i) = CType(PrintBatchTb.Fields.Item("LDB").Value, Single)
                YTag(i) = Trim(CType(PrintBatchTb.Fields.Item("ID").Value, String))
                PrintBatchTb.Update()
            End If

            bolThisRecord = False
            ' Rewind so the search for the next list item starts from the first record again.
            PrintBatchTb.MoveFirst()
        Next i
        PrintBatchTb.Close()

        '   Now, use all coils with a SortIndex > 0, but sort on that SortIndex in the Print order
        strSQL = "SELECT * FROM PrintBatch WHERE SortIndex > 0 ORDER BY SortIndex"
        PrintBatchTb = Coildb.OpenRecordset(strSQL)

        ' Keep the caller's batch flag so PrintingDone can restore it after the forced True below.
        If Not bolBatchPrinting Then
            bolTemp = False
        Else
            bolTemp = True
        End If

        bolBatchPrinting = True

        ' Preselect the printer remembered from the last run.
        dlgPrintCAD.PrinterSettings.PrinterName = MainFrm.xmlSettings.Retrieve("PrinterName")

        '   Print all coils on the list
        If dlgPrintCAD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            ' Show printing progress
            PrintProgress.Visible = True
            PrintProgress.Style = ProgressBarStyle.Marquee
            PrintProgress.MarqueeAnimationSpeed = 100

            ' Disable all command buttons while printing is occuring
            For Each control As Control In (From control1 As Control In Me.Controls Where control1.GetType Is GetType(Button))
                control.Enabled = False
            Next

            ' The printer name is passed as the worker argument, so DoWork reads no dialog state
            ' from the background thread.
            PrintWorker.RunWorkerAsync(dlgPrintCAD.PrinterSettings.PrinterName.ToString)

            ' Save printer to default config file
            With MainFrm.xmlSettings
                ' The printer is stored as soon as printing starts, whether or not the job
                ' succeeds.
                .Update("PrinterName", dlgPrintCAD.PrinterSettings.PrinterName.ToString)
                .Save()
            End With

        Else
            ' A cancelled print keeps the list but, as PrintingDone does, clears the sort numbers
            ' and restores the batch flag.
            PrintBatchTb.Close()
            Coildb.Execute("UPDATE PrintBatch SET SortIndex = 0")
            bolBatchPrinting = bolTemp
        End If

    End Sub
    ''' <summary>
    ''' Runs on a background thread, so it must not touch the form's controls.
    ''' </summary>
    Private Sub PrinterWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles PrintWorker.DoWork

        PrintToPrinter(e.Argument, 1)

    End Sub
    ''' <summary>
    ''' Called through RunWorkerCompleted once the worker finishes. It re-enables the form and
    ''' clears the batch state.
    ''' </summary>
    Private Sub PrintingDone() Handles PrintWorker.RunWorkerCompleted

        '   After printing is complete, reset the SortIndex parameters
        '   Blank them so as not to offset future batch printings

        ' Hide printing progress
        PrintProgress.Visible = False

        ' Enable all buttons
        For Each control As Control In (From control1 As Control In Me.Controls Where control1.GetType Is GetType(Button))
            control.Enabled = True
        Next

        ' Clear out sort index from temporary batch printing file
        SortTagList.Items.Clear()

        strSQL = "SELECT * FROM PrintBatch"
        PrintBatchTb = Coildb.OpenRecordset(strSQL)

        PrintBatchTb.MoveFirst()

        With PrintBatchTb
            Do While Not .EOF
                .Edit()
                ' Resetting every record to 0 keeps the next batch's SortIndex > 0 query from
                ' picking up this batch's coils.
                .Fields("SortIndex").Value = 0
                .Update()
                .MoveNext()
            Loop
            .Close()
        End With

        ' Restores the flag value saved before printing started.
        bolBatchPrinting = bolTemp

    End Sub
    Private Sub RemoveCoil_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)

        ' Should never be called, as button is not used--replaced with three different buttons for deleting tags
        strCoilTagToRemove = CType(TagList.Items(TagList.SelectedIndex), String)

        If Len(strCoilTagToRemove) > 0 Then

            Coildb.Execute("DELETE * FROM PrintBatch WHERE ID = '" & Replace(Trim(strCoilTagToRemove), "'", "''") & "'")

            TagList.Items.RemoveAt(TagList.SelectedIndex)

        End If

    End Sub

    Private Sub RemoveAllTags_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles RemoveAllTags.MouseUp

        SortTagList.Items.Clear()

    End Sub

    Private Sub RemoveTag_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles RemoveTag.MouseUp

        If SortTagList.Items.Count > 0 Then

            Dim j As Short = SortTagList.Items.Count - 1

            For k = 0 To j
                ' The For limit is evaluated only once, so this guard stops the loop when removals
                ' shrink the list below the original end.
                If k > j Then Exit For
                If SortTagList.GetSelected(k) Then
                    SortTagList.Items.RemoveAt(k)
                    j = SortTagList.Items.Count - 1
                    ' Removing an item shifts the later indexes down. Setting k to -1 makes Next
                    ' restart the scan at 0, so no selected item is skipped.
                    k = -1
                End If
            Next k

        End If

    End Sub
    Private Sub Return_Renamed_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Return_Renamed.MouseUp

        Me.Close()

    End Sub
End Class
