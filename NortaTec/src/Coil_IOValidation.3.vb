' Saves the current coil run into one of two DAO tables, CoilJobs or PrintBatch, keyed by job name
' and coil tag. Both routines apply the same validity test to that pair and open a recordset on
' the shared Coildb database. Each then puts the recordset into add or edit mode and hands it to
' SaveData to fill the fields before calling Update. The coil-jobs save takes its key from the
' shared rsTemp recordset and asks before overwriting, while the print-batch save takes its key
' from the form and overwrites without asking. Both report failures through message boxes rather
' than rethrowing.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports DAO

Partial Module Coil_IOValidation

    ''' <summary>
    ''' The key comes from the current row of rsTemp, so that recordset must already be open and
    ''' positioned on the run to save before this is called.
    ''' </summary>
    Public Sub SaveDataToCoilJobs(main As MainFrm)
        Try
            Dim strJobName As String
            Dim strCoilTag As String
            strJobName = VB.Trim(rsTemp.Fields("JobName").Value)
            strCoilTag = VB.Trim(rsTemp.Fields("ID").Value)
            ' A job name of "-", any casing of "default" or an empty trimmed value is rejected, as
            ' is a tag of "-" or an empty tag; for example " Default " trims to "Default" and
            ' fails the test.
            If strJobName <> "-" And VB.UCase(strJobName) <> "DEFAULT" And VB.Len(strJobName) > 0 And strCoilTag <> "-" And VB.Len(strCoilTag) > 0 Then
                Dim rs As Recordset
                rs = Coildb.OpenRecordset("CoilJobs")

                Try
                    ' Seek needs an index set first, and MultiKey is sought with job name then
                    ' tag, so the two values must be passed in that order.
                    rs.Index = "MultiKey"
                    rs.Seek("=", strJobName, strCoilTag)


                    If Not rs.NoMatch Then
                        strMsgTitle = "Overwrite Existing File?"
                        strMsgtxt = VB.UCase(VB.Trim(MainFrm.txJobName.Text)) & " with tag " & VB.Trim(MainFrm.cbCoilTag.Text) & " already exist!  Do you wish to overwrite?"
                        intMsgRtn = MsgBox(strMsgtxt, MsgBoxStyle.YesNo, strMsgTitle)
                        Select Case intMsgRtn
                            Case MsgBoxResult.Yes   'Answer the yes option by allowing program to continue.
                                rs.Edit()
                            Case MsgBoxResult.No    'Answer the no option by exiting the file routine
                                ' Leaving here still runs the Finally block below, so the
                                ' recordset is closed and nothing is written.
                                Exit Sub
                        End Select
                        ' SaveData fills the buffer opened by Edit or AddNew; nothing reaches the
                        ' table until Update runs.
                        SaveData(rs, main)
                    Else
                        rs.AddNew()
                        ' Only a new record adds the typed tag to the combo box list, so
                        ' overwriting an existing pair does not add a second copy.
                        MainFrm.cbCoilTag.Items.Add(MainFrm.cbCoilTag.Text)
                        SaveData(rs, main)
                    End If
                    rs.Update()
                Finally
                    ' Runs on success, on failure and on the early exit alike, so the table is
                    ' always closed before the routine ends.
                    rs.Close()
                End Try
            Else
                strMsgtxt = "Please enter a valid job name and coil tag before attempting to save the coil run."
                strMsgTitle = "FILE SAVE ERROR!"
                intMsgRtn = MsgBox(strMsgtxt, MsgBoxStyle.Exclamation, strMsgTitle)
            End If
        Catch ex As Exception
            Dim ErrObject As DAO.Error
            Dim strErrors As String

            ' Shows one box per entry in the DAO engine's Errors collection; if it is empty, the
            ' exception's own message is shown instead.
            For Each ErrObject In DAODatabase.DAODBEngine_definst.Errors
                With ErrObject
                    strErrors = "Error #" & .Number & vbCr
                    strErrors = strErrors & "    " & .Description & vbCr
                    strErrors = strErrors & "    (Source: " & .Source & ")" & vbCr
                    strErrors = strErrors & "    Press F1 to see topic " & .HelpContext & " in the file " & .HelpFile & "."
                    strMsgTitle = "Database Error"
                    MsgBox(strErrors, MsgBoxStyle.Critical, strMsgTitle)
                End With
            Next
            If DAODatabase.DAODBEngine_definst.Errors.Count = 0 Then
                MsgBox(ex.Message, MsgBoxStyle.Critical, "FILE SAVE ERROR!")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' DisplayMessage only decides whether the invalid-key warning is shown; it is never assigned
    ''' here.
    ''' </summary>
    Public Sub SaveDataToPrintBatchDB(ByRef DisplayMessage As Boolean, main As MainFrm)

        Dim strJobName As String
        Dim strCoilTag As String

        Try
            Dim rs As Recordset
            Dim strSQL As String

            strJobName = VB.Trim(MainFrm.txJobName.Text)
            strCoilTag = VB.Trim(MainFrm.cbCoilTag.Text)
            If strJobName <> "-" And VB.UCase(strJobName) <> "DEFAULT" And VB.Len(strJobName) > 0 And strCoilTag <> "-" And VB.Len(strCoilTag) > 0 Then

                ' Single quotes are doubled so a name such as O'Neil stays inside its SQL string
                ' literal.
                strSQL = "SELECT * FROM PrintBatch WHERE JobName = '" & VB.Replace(strJobName, "'", "''") & "' AND ID = '" & VB.Replace(strCoilTag, "'", "''") & "'"
                rs = Coildb.OpenRecordset(strSQL)

                Try
                    ' An empty result means there is no row for this pair yet; otherwise the first
                    ' matching row is overwritten, with no prompt.
                    If rs.EOF Then
                        rs.AddNew()
                    Else
                        rs.Edit()
                    End If

                    SaveData(rs, main)
                    rs.Update()
                Finally
                    rs.Close()
                End Try
            Else
                If DisplayMessage = True Then
                    strMsgtxt = "Please enter a valid job name and coil tag before attempting to save for batch printing."
                    strMsgTitle = "FILE PRINT ERROR!"
                    intMsgRtn = MsgBox(strMsgtxt, MsgBoxStyle.Exclamation, strMsgTitle)
                End If
            End If
        Catch ex As Exception
            Dim ErrObject As DAO.Error
            Dim strErrors As String
            ' Reports errors the same way as the coil-jobs save, but the fallback box is titled
            ' for printing.
            For Each ErrObject In DAODatabase.DAODBEngine_definst.Errors
                With ErrObject
                    strErrors = "Error #" & .Number & vbCr
                    strErrors = strErrors & "    " & .Description & vbCr
                    strErrors = strErrors & "    (Source: " & .Source & ")" & vbCr
                    strErrors = strErrors & "    Press F1 to see topic " & .HelpContext & " in the file " & .HelpFile & "."
                    strMsgTitle = "Database Error"
                    MsgBox(strErrors, MsgBoxStyle.Critical, strMsgTitle)
                End With
            Next
            If DAODatabase.DAODBEngine_definst.Errors.Count = 0 Then
                MsgBox(ex.Message, MsgBoxStyle.Critical, "FILE PRINT ERROR!")
            End If
        End Try
    End Sub

End Module
