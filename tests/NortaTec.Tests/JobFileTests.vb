''' <summary>
''' What the user does on the job forms, whose lists and buttons act when the mouse button is
''' released.
''' </summary>
Friend Module JobForms
    Sub Release(control As Control)
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
    End Sub

    ''' <summary>Clicks the list's entry that starts with text.</summary>
    Sub Pick(list As ListBox, text As String)
        list.ClearSelected()
        list.SelectedIndex = list.Items.Cast(Of Object).ToList.FindIndex(Function(item) CStr(item).StartsWith(text))
        Assert.NotEqual(-1, list.SelectedIndex)
        Release(list)
    End Sub

    ''' <summary>Runs the coil on the form under a job name and tag.</summary>
    Sub RunAs(job As String, tag As String)
        Run(Sub()
                Main.txJobName.Text = job
                Main.cbCoilTag.Text = tag
            End Sub)
        PressRun()
    End Sub

    ''' <summary>Runs the coil on the form under a job name and tag and saves it (File > Save).</summary>
    Sub SaveCoil(job As String, tag As String, Optional answers As Action(Of Form)() = Nothing)
        RunAs(job, tag)
        Answer(Sub() Main.mnuSave.PerformClick(), If(answers, {}))
    End Sub

    ''' <summary>
    ''' An answer for a message box that tells of a refusal: checks its text (which Mono's message
    ''' box keeps in msgbox_text) and closes it.
    ''' </summary>
    Function Refusal(message As String) As Action(Of Form)
        Return Sub(box As Form)
                   Assert.Equal(message, box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                   box.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>The saved coils of a job, by tag, as the database holds them (on the form thread).</summary>
    Function Saved(job As String) As Dictionary(Of String, Double)
        Dim coils As New Dictionary(Of String, Double)
        Dim query As DAO.QueryDef = Coildb.CreateQueryDef("", "SELECT * FROM CoilJobs WHERE JobName = [pJobName]")
        query.Parameters("pJobName").Value = job
        Dim rs As DAO.Recordset = query.OpenRecordset()
        Do Until rs.EOF
            coils.Add(rs.Fields("ID").Value, rs.Fields("EDB").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        Return coils
    End Function
End Module

Public Class JobFileJobs

    <Fact>
    Public Sub SavesATagAndAsksBeforeOverwritingIt()
        StartFresh()
        Run(Sub() Main.txEDB.Text = "78")
        SaveCoil("Save job", "AHU-1")
        Run(Sub() Assert.Equal(New Dictionary(Of String, Double) From {{"AHU-1", 78}}, Saved("Save job")))

        Run(Sub() Main.txEDB.Text = "79")
        SaveCoil("Save job", "AHU-1", {Reply("Overwrite Existing File?", DialogResult.No)})
        Run(Sub() Assert.Equal(78, Saved("Save job")("AHU-1")))
        SaveCoil("Save job", "AHU-1", {Reply("Overwrite Existing File?", DialogResult.Yes)})
        Run(Sub() Assert.Equal(79, Saved("Save job")("AHU-1")))
        Run(Sub() Main.Close())
    End Sub

    <Fact>
    Public Sub OpensASavedCoil()
        StartFresh()
        Run(Sub() Main.txEDB.Text = "76")
        SaveCoil("Open job", "AHU-2")
        Answer(Sub() Main.tsbNew.PerformClick())
        Run(Sub()
                Assert.Equal("default", Main.txJobName.Text)
                Main.cboCoilType.SelectedIndex = 2
            End Sub)

        ' The chilled water coil opens over the DX coil shown, and the list says so.
        Answer(Sub() Main.tsbOpen.PerformClick(),
               Sub(form As Form)
                   Dim open As FileOpen_Renamed = Assert.IsType(Of FileOpen_Renamed)(form)
                   Pick(open.JobList, "Open job")
                   Pick(open.TagList, "AHU-2")
               End Sub)
        Run(Sub()
                Assert.Equal("Open job", Main.txJobName.Text)
                Assert.False(Main.txJobName.Enabled)
                Assert.Equal("AHU-2", Main.cbCoilTag.Text)
                Assert.Equal("76", Main.txEDB.Text)
                Assert.Equal({"CW", "CW Coil"}, {strCoilType, Main.cboCoilType.Text})
                Assert.True(Main.txEWT.Visible AndAlso Not Main.txSuctTemp.Visible)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub NewEmptiesTheBatchAndBringsBackTheDefaultCoils()
        StartFresh()
        Run(Sub()
                Main.BatchPrintingToolStripMenuItem.PerformClick()
                Main.txEDB.Text = "77"
            End Sub)
        SaveCoil("New job", "AHU-3")
        Answer(Sub() Main.tsbPrint.PerformClick(), PrintOK)
        Run(Sub() Assert.Equal(1, Coildb.OpenRecordset("PrintBatch").RecordCount))

        Answer(Sub() Main.tsbNew.PerformClick())
        Run(Sub()
                Assert.Equal(0, Coildb.OpenRecordset("PrintBatch").RecordCount)
                Assert.Equal("default", Main.txJobName.Text)
                Assert.Equal(Trim(Str(Coildb.OpenRecordset("TempCoilsBack").Fields("EDB").Value)), Main.txEDB.Text)
                Main.BatchPrintingToolStripMenuItem.PerformClick()
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub DeletesATagThenTheWholeJob()
        StartFresh()
        SaveCoil("Delete job", "AHU-4")
        SaveCoil("Delete job", "AHU-5")
        Run(Sub() Main.cboCoilType.SelectedIndex = 1)
        Answer(Sub() Main.DeleteJobsToolStripMenuItem.PerformClick(),
               Sub(form As Form)
                   Dim files As JobTagDelete = Assert.IsType(Of JobTagDelete)(form)
                   Assert.Equal("Delete", files.Delete.Text)
                   Pick(files.JobList, "Delete job")
                   Pick(files.TagList, "AHU-4")
                   Release(files.Delete)
                   Assert.Equal({"AHU-5"}, files.TagList.Items.Cast(Of String))
                   Assert.Equal({"AHU-5"}, Saved("Delete job").Keys)
                   Pick(files.JobList, "Delete job")
                   Release(files.Delete)
                   Assert.DoesNotContain("Delete job", files.JobList.Items.Cast(Of String))
                   Release(files.Return_Renamed)
               End Sub,
               Reply("Remove Individual Coil?", DialogResult.Yes),
               Reply("Remove Entire Job?", DialogResult.Yes))
        ' The coil in use is then the default chilled water coil, as the list shows.
        Run(Sub()
                Assert.Empty(Saved("Delete job"))
                Assert.Equal({"CW", "CW Coil"}, {strCoilType, Main.cboCoilType.Text})
                Main.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' The default job is kept, and so is the last saved coil of all: here the only one left once
    ''' the default row is gone (as in a database brought in from elsewhere), and the last job
    ''' however many coils it holds.
    ''' </summary>
    <Fact>
    Public Sub RefusesToDeleteTheDefaultJobOrTheLastSavedCoil()
        StartFresh()
        SaveCoil("Last job", "AHU-10")
        Answer(Sub() Main.DeleteJobsToolStripMenuItem.PerformClick(),
               Sub(form As Form)
                   Dim files As JobTagDelete = Assert.IsType(Of JobTagDelete)(form)
                   Pick(files.JobList, "default")
                   Release(files.Delete)
                   Assert.Equal({"-"}, Saved("default").Keys)

                   Coildb.Execute("DELETE * FROM CoilJobs WHERE JobName = 'default'")
                   Pick(files.JobList, "Last job")
                   Pick(files.TagList, "AHU-10")
                   Release(files.Delete)
                   Pick(files.JobList, "Last job")
                   Release(files.Delete)
                   Release(files.Return_Renamed)
               End Sub,
               Reply("Remove Entire Job?", DialogResult.Yes), Refusal("The default coil or job cannot be deleted!"),
               Reply("Remove Individual Coil?", DialogResult.Yes), Refusal("The last coil or job cannot be deleted!"),
               Reply("Remove Entire Job?", DialogResult.Yes), Refusal("The last coil or job cannot be deleted!"))
        Run(Sub() Assert.Equal({"AHU-10"}, Saved("Last job").Keys))

        ' With a second coil the job still holds every row, and is kept whole.
        SaveCoil("Last job", "AHU-11")
        Answer(Sub() Main.DeleteJobsToolStripMenuItem.PerformClick(),
               Sub(form As Form)
                   Dim files As JobTagDelete = Assert.IsType(Of JobTagDelete)(form)
                   Pick(files.JobList, "Last job")
                   Release(files.Delete)
                   Release(files.Return_Renamed)
               End Sub,
               Reply("Remove Entire Job?", DialogResult.Yes), Refusal("The last coil or job cannot be deleted!"))
        Run(Sub()
                Assert.Equal(2, Saved("Last job").Count)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        StartFresh()
        Run(Sub()
                Dim form As MainFrm = Main
                Main.mnuExit.PerformClick()
                Assert.True(form.IsDisposed)
                Assert.Null(Coildb)
            End Sub)
    End Sub

End Class
