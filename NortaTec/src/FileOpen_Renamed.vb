' Lets the user pick a job, then one of its coils, from the CoilJobs table, and loads that coil's
' row into rsTemp. Load fills JobList with the distinct job names. Clicking a job stores it in
' strSelectedJob and fills both TagList and MainFrm.cbCoilTag with that job's coil IDs in
' FileOrder. Clicking a tag reads that coil's row for the stored job, copies it into the rsTemp
' row whose key matches the coil type, and closes the form. FormClosed then locks
' MainFrm.txJobName if a job was chosen, so a job must be clicked before a tag.
Option Strict Off
Option Explicit On
Imports DAO
Imports VB = Microsoft.VisualBasic
Friend Class FileOpen_Renamed
	Inherits System.Windows.Forms.Form

	Dim i As Short
	Dim strTemp As String
	Dim strSQL As String
	Dim strSelectedCoil As String
	''' <summary>
	''' Cleared on load, set by a job click, and read by the tag click and by FormClosed.
	''' </summary>
	Dim strSelectedJob As String
    Dim rsCoilJob As DAO.Recordset
    Dim rsJobSel As DAO.Recordset




    Private Sub FileOpen_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Try

            strSelectedJob = ""
            JobList.Items.Clear()
            ' An empty CoilJobs table skips MoveFirst, so the loop does not run and the
            ' recordset is still closed.
            rsJobSel = Coildb.OpenRecordset("SELECT DISTINCT JobName FROM CoilJobs")
            If Not rsJobSel.EOF Then rsJobSel.MoveFirst()
            While rsJobSel.EOF = False
                ' Prefixing a space gives exactly " " when JobName is empty or null, so such rows
                ' are left out of the list.
                strTemp = " " & rsJobSel.Fields("JobName").Value
                If strTemp <> " " Then
                    JobList.Items.Add(rsJobSel.Fields("JobName").Value)
                    ' Setting index 0 after every add keeps the first job selected.
                    JobList.SelectedIndex = 0
                End If
                rsJobSel.MoveNext()
            End While
            rsJobSel.Close()

            ' Stays hidden until a job is clicked.
            TagList.Visible = False

        Catch ex As Exception
            MessageBox.Show("There was a program with opening this job in the local database.", "File open error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    Private Sub FileOpen_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        ' A name of only spaces counts as no selection, so txJobName stays enabled.
        If Len(Trim(strSelectedJob)) > 0 Then
            MainFrm.txJobName.Enabled = False
        End If

    End Sub

    Private Sub JobList_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles JobList.MouseUp
        Try

            TagList.Visible = True
            TagList.Items.Clear()

            MainFrm.cbCoilTag.Items.Clear()

            ' With nothing selected, the index is -1, Items throws, and the Catch shows the
            ' message.
            strSelectedJob = JobList.Items(JobList.SelectedIndex)
            ' The job name is passed as a DAO query parameter rather than pasted into the SQL
            ' text.
            strSQL = "SELECT * FROM CoilJobs WHERE JobName = [pJobName] ORDER BY FileOrder"
            Dim qdJob As DAO.QueryDef = Coildb.CreateQueryDef("", strSQL)
            qdJob.Parameters("pJobName").Value = Trim(strSelectedJob)
            rsCoilJob = qdJob.OpenRecordset()

            ' On an empty result MoveLast raises an error, so control goes to the Catch and the
            ' lists stay cleared.
            rsCoilJob.MoveLast(0)
            rsCoilJob.MoveFirst()

            While rsCoilJob.EOF = False
                TagList.Items.Add(rsCoilJob.Fields("ID").Value)
                MainFrm.cbCoilTag.Items.Add(rsCoilJob.Fields("ID").Value)
                If rsCoilJob.EOF = False Then rsCoilJob.MoveNext()
            End While

            rsCoilJob.Close()

        Catch ex As Exception
            MessageBox.Show("There was a program with opening this job in the local database.", "Job open error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
	End Sub

    Private Sub TagList_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles TagList.MouseUp
        Try
            If TagList.SelectedIndex >= 0 Then
                strSelectedCoil = Trim(TagList.Items(TagList.SelectedIndex))
                strSQL = "SELECT * FROM CoilJobs WHERE ID = [pCoilID] and JobName = [pJobName]"
                Dim qdCoil As DAO.QueryDef = Coildb.CreateQueryDef("", strSQL)
                qdCoil.Parameters("pCoilID").Value = Trim(strSelectedCoil)
                qdCoil.Parameters("pJobName").Value = Trim(strSelectedJob)
                SelCoil = qdCoil.OpenRecordset()

                ' With no matching row the form stays open and nothing is copied.
                If SelCoil.RecordCount > 0 Then
                    SelCoil.MoveFirst()
                    ' For example, "DX" sets SeekValue to 3. An unlisted type leaves SeekValue and
                    ' strCoilType as they were.
                    Select Case SelCoil.Fields("CoilType").Value
                        Case "CW"
                            SeekValue = 1
                            strCoilType = "CW"
                        Case "HW"
                            SeekValue = 2
                            strCoilType = "HW"
                        Case "DX"
                            SeekValue = 3
                            strCoilType = "DX"
                        Case "ST"
                            SeekValue = 4
                            strCoilType = "ST"
                        Case "BC"
                            SeekValue = 5
                            strCoilType = "BC"
                        Case "CX"
                            SeekValue = 6
                            strCoilType = "CX"
                        Case "CA"
                            SeekValue = 7
                            strCoilType = "CA"
                    End Select


                    ' Seek needs the index set first; it finds the row whose primary key equals
                    ' SeekValue.
                    rsTemp.Index = "PrimaryKey"
                    rsTemp.Seek("=", SeekValue)

                    rsTemp.Edit()
                    ' The copy goes by position over SelCoil's field count, so rsTemp's fields
                    ' must be in the same order as CoilJobs' columns.
                    For i = 0 To SelCoil.Fields.Count - 1
                        rsTemp.Fields(i).Value = SelCoil.Fields(i).Value
                    Next i
                    SelCoil.Close()
                    rsTemp.Update()
                    ' Closing raises FormClosed, which disables txJobName because a job is set.
                    Me.Close()
                End If
            End If


        Catch ex As Exception
            MessageBox.Show("There was a program with opening this job in the local database.", "File open error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
End Class
