' A form for managing saved coil jobs in the CoilJobs table: the user picks a job, optionally one
' of its coils, and then deletes or prints it. Load fills JobList with distinct job names.
' Clicking JobList sets strSelectedJob and fills TagList with that job's coil IDs, and clicking
' TagList sets strSelectedCoil. The Delete button's MouseUp calls DeleteJobOrCoil or
' PrintJobOrCoil depending on bolPrintSavedJob. Each of those works on a single coil when a coil
' is selected and on the whole job otherwise. After an action completes, the selection strings are
' cleared, so the user must select again before the next action.
Option Strict Off
Option Explicit On

Friend Class JobTagDelete
    Inherits System.Windows.Forms.Form
    Private k, i As Short
    Private intMsgRtn As Short
    Private strMsgtxt As String
    Private strTemp As String
    Private strMsgTitle As String
    Private strSQL As String
    ''' <summary>
    ''' Empty means no coil is chosen, so delete and print act on the whole job. Set by
    ''' TagList_MouseUp and cleared whenever a new job is picked.
    ''' </summary>
    Private strSelectedCoil As String
    ''' <summary>
    ''' The job chosen in JobList. Both actions refuse to run while this is blank after trimming.
    ''' </summary>
    Private strSelectedJob As String
    ''' <summary>
    ''' These recordsets are form fields rather than locals, so the Catch in PrintJobOrCoil can
    ''' close whichever ones are still open.
    ''' </summary>
    Private rsCoilJob, rsJobSel, rsCoilTag As DAO.Recordset

    ''' <summary>
    ''' Trims the value and doubles each single quote so it can sit inside a quoted SQL literal. For
    ''' example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(Trim(value), "'", "''")
    End Function

    ''' <summary>
    ''' Closes the recordset and swallows any error from closing one that is already closed. Because
    ''' rs is ByRef, the caller's variable is left as Nothing.
    ''' </summary>
    Private Sub CloseQuietly(ByRef rs As DAO.Recordset)
        If rs Is Nothing Then Exit Sub
        Try
            rs.Close()
        Catch
        End Try
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the selected coil row or every row of the selected job, after a Yes/No prompt. It
    ''' then rebuilds the lists to match what is left in the table.
    ''' </summary>
    Public Sub DeleteJobOrCoil()

        If Len(Trim(strSelectedJob)) = 0 Then
            strMsgTitle = "Select Job First"
            strMsgtxt = "You must select a job before deleting!"
            intMsgRtn = MsgBox(strMsgtxt, CShort(MsgBoxStyle.Exclamation), strMsgTitle)
            Exit Sub
        End If

        If (Len(Trim(strSelectedJob)) > 0) And (Len(Trim(strSelectedCoil)) > 0) Then

            strMsgTitle = "Remove Individual Coil?"
            strMsgtxt = "Do you wish to remove the individual coil " & Trim(strSelectedCoil) & " ?"
            intMsgRtn = MsgBox(strMsgtxt, CShort(MsgBoxStyle.YesNo + MsgBoxStyle.Question), strMsgTitle)
            Select Case intMsgRtn
                Case MsgBoxResult.Yes

                    ' The check is on the job name, trimmed and uppercased, so " default " is
                    ' blocked too. Every coil within that job is protected as well.
                    If UCase(Trim(strSelectedJob)) = "DEFAULT" Then
                        strMsgtxt = "The default coil or job cannot be deleted!"
                        strMsgTitle = ""
                        intMsgRtn = MsgBox(strMsgtxt, CShort(MsgBoxStyle.Exclamation), strMsgTitle)
                        Exit Sub
                    End If
                    ' Opening the table by name counts every row in CoilJobs, across all jobs. A
                    ' table holding a single row therefore cannot lose it.
                    rsCoilTag = coildb.OpenRecordset("CoilJobs")
                    If rsCoilTag.RecordCount <= 1 Then
                        strMsgtxt = "The last coil or job cannot be deleted!"
                        strMsgTitle = ""
                        intMsgRtn = MsgBox(strMsgtxt, CShort(MsgBoxStyle.Exclamation), strMsgTitle)
                        rsCoilTag.Close()
                        rsCoilTag = Nothing
                        Exit Sub
                    End If
                    rsCoilTag.Close()
                    rsCoilTag = Nothing
                    strSQL = "SELECT * FROM CoilJobs WHERE ID = '" & SqlText(strSelectedCoil) & "' and JobName = '" & SqlText(strSelectedJob) & "'"
                    rsCoilTag = coildb.OpenRecordset(strSQL)
                    ' Removes only the row the recordset is positioned on after opening, which is
                    ' the first row matching both the ID and the job.
                    rsCoilTag.Delete()
                    rsCoilTag.Close()
                    rsCoilTag = Nothing

                    'Update JobTag Listbox
                    TagList.Items.Clear()
                    ' The deleted coil can no longer be selected.
                    strSelectedCoil = ""
                    strSQL = "SELECT * FROM CoilJobs WHERE JobName = '" & SqlText(strSelectedJob) & "';"
                    rsCoilTag = coildb.OpenRecordset(strSQL)
                    ' If the job still has coils, only TagList is refilled. Otherwise the job is
                    ' gone, so JobList is rebuilt and TagList is hidden.
                    If rsCoilTag.RecordCount > 0 Then
                        rsCoilTag.MoveLast()
                        rsCoilTag.MoveFirst()
                        Do Until rsCoilTag.EOF
                            TagList.Items.Add(rsCoilTag.Fields("ID").Value)
                            If Not rsCoilTag.EOF Then rsCoilTag.MoveNext()
                        Loop
                        rsCoilTag.Close()
                    Else
                        rsCoilTag.Close()
                        ' Refresh Job combo box to remove any job which no longer has any defined tags
                        JobList.Items.Clear()
                        rsJobSel = coildb.OpenRecordset("SELECT DISTINCT JobName FROM CoilJobs")
                        rsJobSel.MoveFirst()
                        Do Until rsJobSel.EOF
                            strTemp = " " & rsJobSel.Fields("JobName").Value
                            ' A Null or empty JobName produces just the leading space, so blank
                            ' job names are skipped.
                            If strTemp <> " " Then
                                JobList.Items.Add(rsJobSel.Fields("JobName").Value)
                                JobList.SelectedIndex = 0
                            End If
                            rsJobSel.MoveNext()
                        Loop

                        rsJobSel.Close()
                        rsJobSel = Nothing

                        TagList.Visible = False
                        strSelectedCoil = ""
                        strSelectedJob = ""
                        For i = 0 To JobList.Items.Count - 1
                            JobList.SetSelected(i, False)
                        Next i
                        For i = 0 To TagList.Items.Count - 1
                            TagList.SetSelected(i, False)
                        Next i
                    End If
                    rsCoilTag = Nothing
                Case MsgBoxResult.No
                    Exit Sub
            End Select


        ElseIf Len(Trim(strSelectedJob)) > 0 Then

            strMsgTitle = "Remove Entire Job?"
            strMsgtxt = "Do you wish to remove the entire job " & Trim(strSelectedJob) & " ?"
            intMsgRtn = MsgBox(strMsgtxt, CShort(MsgBoxStyle.YesNo + MsgBoxStyle.Question), strMsgTitle)
            Select Case intMsgRtn
                Case MsgBoxResult.Yes

                    If UCase(Trim(strSelectedJob)) = "DEFAULT" Then
                        strMsgtxt = "The default coil or job cannot be deleted!"
                        strMsgTitle = ""
                        intMsgRtn = MsgBox(strMsgtxt, CShort(MsgBoxStyle.Exclamation), strMsgTitle)
                        Exit Sub
                    End If
                    ' Opens only the rows of other jobs. When there are none, the selected job is
                    ' the last one left in the table.
                    rsJobSel = coildb.OpenRecordset("SELECT * FROM CoilJobs WHERE JobName <> '" & SqlText(strSelectedJob) & "'")
                    If rsJobSel.RecordCount = 0 Then
                        strMsgtxt = "The last coil or job cannot be deleted!"
                        strMsgTitle = ""
                        intMsgRtn = MsgBox(strMsgtxt, CShort(MsgBoxStyle.Exclamation), strMsgTitle)
                        rsJobSel.Close()
                        rsJobSel = Nothing
                        Exit Sub
                    End If
                    rsJobSel.Close()
                    rsJobSel = Nothing

                    ' A single statement removes every coil row of the job at once.
                    coildb.Execute("DELETE * FROM CoilJobs WHERE JobName = '" & SqlText(strSelectedJob) & "'")

                    ' Refresh Job combo box to remove this job
                    JobList.Items.Clear()
                    rsJobSel = coildb.OpenRecordset("SELECT DISTINCT JobName FROM CoilJobs")
                    rsJobSel.MoveFirst()
                    Do Until rsJobSel.EOF
                        strTemp = " " & rsJobSel.Fields("JobName").Value
                        If strTemp <> " " Then
                            JobList.Items.Add(rsJobSel.Fields("JobName").Value)
                            JobList.SelectedIndex = 0
                        End If
                        rsJobSel.MoveNext()
                    Loop
                    rsJobSel.Close()
                    rsJobSel = Nothing

                    TagList.Visible = False
                    strSelectedCoil = ""
                    strSelectedJob = ""
                    For i = 0 To JobList.Items.Count - 1
                        JobList.SetSelected(i, False)
                    Next i
                    For i = 0 To TagList.Items.Count - 1
                        TagList.SetSelected(i, False)
                    Next i

                Case MsgBoxResult.No
                    Exit Sub
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Prints a single coil through rsTemp and PrintToPrinter, or a whole job through the
    ''' PrintBatch table and frmBatchPrint. Any exception is reported in one message box.
    ''' </summary>
    Public Sub PrintJobOrCoil()
        Dim bolPrintCancel As Boolean
        Dim TempFields As Object
        Dim bolFlagForced As Boolean

        Try

            If Len(Trim(strSelectedJob)) = 0 Then
                strMsgTitle = "Select Job First"
                strMsgtxt = "You must select a job before printing!"
                intMsgRtn = MsgBox(strMsgtxt, CShort(MsgBoxStyle.Exclamation), strMsgTitle)
                Exit Sub
            End If


            If (Len(Trim(strSelectedJob)) > 0) And (Len(Trim(strSelectedCoil)) > 0) Then
                strSQL = "SELECT * FROM CoilJobs WHERE ID = '" & SqlText(strSelectedCoil) & "' and JobName = '" & SqlText(strSelectedJob) & "'"
                rsCoilTag = coildb.OpenRecordset(strSQL)
                ' When no row matches, nothing is printed, but the recordset is still closed and
                ' the selection cleared below.
                If rsCoilTag.RecordCount > 0 Then
                    rsCoilTag.MoveLast()
                    rsCoilTag.MoveFirst()
                    TempFields = rsCoilTag.Fields("CoilType").Value
                    ' Maps the coil type code to the PrimaryKey value sought in rsTemp, from CW =
                    ' 1 through CA = 7.
                    If TempFields = "CW" Then
                        SeekValue = 1
                    ElseIf TempFields = "HW" Then
                        SeekValue = 2
                    ElseIf TempFields = "DX" Then
                        SeekValue = 3
                    ElseIf TempFields = "ST" Then
                        SeekValue = 4
                    ElseIf TempFields = "BC" Then
                        SeekValue = 5
                    ElseIf TempFields = "CX" Then
                        SeekValue = 6
                    ElseIf TempFields = "CA" Then
                        SeekValue = 7
                    End If

                    ' Seek needs Index to be set first. Edit must come before the field writes and
                    ' Update after them, or the changes are not stored.
                    rsTemp.Index = "PrimaryKey"
                    rsTemp.Seek("=", SeekValue)
                    rsTemp.Edit()
                    ' Copies by field position into the rsTemp row for this coil type, so rsTemp
                    ' must share CoilJobs' column order. Nulls stay Null.
                    For i = 0 To rsCoilTag.Fields.Count - 1
                        If IsDBNull(rsCoilTag.Fields(i).Value) Then
                            rsTemp.Fields(i).Value = DBNull.Value
                        Else : rsTemp.Fields(i).Value = Trim(rsCoilTag.Fields(i).Value)
                        End If
                    Next i
                    rsTemp.Update()

                    ' rsTemp has already been updated at this point, so cancelling the dialog only
                    ' skips the printout.
                    Dim PrintDialog1 As New PrintDialog
                    If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

                        PrintToPrinter(PrintDialog1.PrinterSettings.PrinterName.ToString, PrintDialog1.PrinterSettings.Copies)
                    End If
                End If
                rsCoilTag.Close()
                rsCoilTag = Nothing
                ' Both selections are cleared, so the next print requires a new choice. TagList
                ' keeps its items here, unlike in the whole-job branch.
                strSelectedCoil = ""
                strSelectedJob = ""
                For i = 0 To JobList.Items.Count - 1
                    JobList.SetSelected(i, False)
                Next i
                For i = 0 To TagList.Items.Count - 1
                    TagList.SetSelected(i, False)
                Next i
            ElseIf Len(Trim(strSelectedJob)) > 0 Then
                strSQL = "SELECT * FROM CoilJobs WHERE JobName = '" & SqlText(strSelectedJob) & "'"
                rsJobSel = coildb.OpenRecordset(strSQL)
                If rsJobSel.RecordCount > 0 Then

                    If bolBatchPrinting = False Then
                        bolPrintCancel = False
                    Else
                        bolPrintCancel = True
                    End If

                    bolBatchPrinting = True
                    ' Records that the global flag has been changed, so the Catch knows to put it
                    ' back.
                    bolFlagForced = True
                    rsJobSel.MoveLast()
                    rsJobSel.MoveFirst()
                    ' Emptied first so that PrintBatch holds only this job's rows.
                    coildb.Execute("DELETE * FROM PrintBatch")

                    PrintBatchTb = coildb.OpenRecordset("PrintBatch")

                    For k = 1 To rsJobSel.RecordCount
                        PrintBatchTb.AddNew()
                        ' Fields are copied by position, so PrintBatch must list its columns in
                        ' the same order as CoilJobs. Null fields stay Null and text is
                        ' trimmed.
                        For i = 0 To rsJobSel.Fields.Count - 1
                            If IsDBNull(rsJobSel.Fields(i).Value) Then
                                PrintBatchTb.Fields(i).Value = DBNull.Value
                            Else : PrintBatchTb.Fields(i).Value = Trim(rsJobSel.Fields(i).Value)
                            End If


                        Next i
                        PrintBatchTb.Update()
                        If Not rsJobSel.EOF Then rsJobSel.MoveNext()
                    Next k
                    PrintBatchTb.Close()
                    PrintBatchTb = Nothing

                    ' ShowDialog is modal, so the flag is only restored after the batch print form
                    ' closes.
                    frmBatchPrint.ShowDialog()
                End If
                bolBatchPrinting = bolPrintCancel
                rsJobSel.Close()
                rsJobSel = Nothing
                strSelectedCoil = ""
                strSelectedJob = ""
                For i = 0 To JobList.Items.Count - 1
                    JobList.SetSelected(i, False)
                Next i
                TagList.Items.Clear()
            End If
        Catch ex As Exception
            ' Any error in either print path ends here with one message.
            If bolFlagForced Then bolBatchPrinting = bolPrintCancel
            ' Recordsets that were already closed and set to Nothing are skipped by CloseQuietly.
            CloseQuietly(PrintBatchTb)
            CloseQuietly(rsCoilTag)
            CloseQuietly(rsJobSel)
            MessageBox.Show("There was a problem with this print operation" & vbCrLf & ex.Message, "Print error", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try


    End Sub
    ''' <summary>
    ''' One button serves for both actions. Its caption is set at Load from the same
    ''' bolPrintSavedJob flag.
    ''' </summary>
    Private Sub Delete_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Delete.MouseUp
        If bolPrintSavedJob = False Then
            DeleteJobOrCoil()
        ElseIf bolPrintSavedJob = True Then
            PrintJobOrCoil()
        End If
    End Sub

    ''' <summary>
    ''' Sets the caption and button text for the current mode, fills JobList, and starts with no job
    ''' or coil selected and TagList hidden.
    ''' </summary>
    Private Sub JobTagDelete_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        JobList.Items.Clear()

        If bolPrintSavedJob = False Then
            Me.Text = "File Adminstration"
            Delete.Text = "Delete"
        ElseIf bolPrintSavedJob = True Then
            Me.Text = "Print Saved Job or Coil"
            Delete.Text = "Print"
        End If


        rsJobSel = coildb.OpenRecordset("SELECT DISTINCT JobName FROM CoilJobs")
        ' Guards MoveFirst when CoilJobs has no rows, in which case the loop below does not run.
        If Not rsJobSel.EOF Then rsJobSel.MoveFirst()
        Do While Not rsJobSel.EOF
            strTemp = " " & rsJobSel.Fields("JobName").Value
            If strTemp <> " " Then JobList.Items.Add(rsJobSel.Fields("JobName").Value)
            rsJobSel.MoveNext()
        Loop

        rsJobSel.Close()
        rsJobSel = Nothing

        TagList.Visible = False
        strSelectedCoil = ""
        strSelectedJob = ""
        For i = 0 To JobList.Items.Count - 1
            JobList.SetSelected(i, False)
        Next i
        For i = 0 To TagList.Items.Count - 1
            TagList.SetSelected(i, False)
        Next i
    End Sub

    ''' <summary>
    ''' Picking a job clears any coil choice and lists that job's coil IDs in FileOrder order.
    ''' </summary>
    Private Sub JobList_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles JobList.MouseUp
        If JobList.SelectedIndex >= 0 Then
            TagList.Visible = True
            TagList.Items.Clear()
            strSelectedCoil = ""
            strSelectedJob = JobList.Items.Item(JobList.SelectedIndex)

            If Len(Trim(strSelectedJob)) <= 0 Then Exit Sub
            strSQL = "SELECT * FROM CoilJobs WHERE JobName = '" & SqlText(strSelectedJob) & "' ORDER BY FileOrder"
            rsCoilJob = coildb.OpenRecordset(strSQL)
            ' MoveLast followed by MoveFirst returns to the first row before the listing loop.
            rsCoilJob.MoveLast()
            rsCoilJob.MoveFirst()

            Do Until rsCoilJob.EOF
                TagList.Items.Add(rsCoilJob.Fields("ID").Value)
                If Not rsCoilJob.EOF Then rsCoilJob.MoveNext()
            Loop

            rsCoilJob.Close()
            rsCoilJob = Nothing
        End If
    End Sub

    Private Sub Return_Renamed_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Return_Renamed.MouseUp
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the trimmed coil ID. DeleteJobOrCoil and PrintJobOrCoil read it to choose their
    ''' single-coil branch.
    ''' </summary>
    Private Sub TagList_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TagList.MouseUp
        If TagList.SelectedIndex >= 0 Then
            strSelectedCoil = Trim(TagList.Items.Item(TagList.SelectedIndex))
        End If
    End Sub
End Class
