''' <summary>
''' What a print leaves: cups-pdf writes each job of the default "PDF" queue to ~/PDF (set up by
''' tests/setup.sh). Other jobs may print there meanwhile, so a report is known by a text of its own.
''' </summary>
Friend Module Printed
    ''' <summary>The text of the new PDF that holds marker (pages split by form feeds); the file is removed.</summary>
    Function Pdf(marker As String) As String
        Dim dir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim until As Date = Date.Now.AddSeconds(60)
        While Date.Now < until
            For Each file As String In If(Directory.Exists(dir), Directory.GetFiles(dir, "*.pdf"), {})
                Dim text As String = PdfText(file)
                If text.Contains(marker) Then
                    IO.File.Delete(file)
                    Return text
                End If
            Next
            Threading.Thread.Sleep(500)
        End While
        Throw New Exception("No PDF with """ & marker & """ in " & dir)
    End Function

    ''' <summary>A text with each run of white space as one blank, as the words of the report read.</summary>
    Function Words(text As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(text, "\s+", " ")
    End Function

    Private Function PdfText(file As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim text As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return text
        End Using
    End Function

    ''' <summary>Runs the coil on the form under a job name and tag, then File > Print (a print, or a
    ''' place in the batch).</summary>
    Sub PrintCoil(job As String, tag As String)
        RunAs(job, tag)
        Answer(Sub() Main.mnuPrint.PerformClick(), PrintOK)
    End Sub

    ''' <summary>A job name that no other print carries; digits, as the "ff" of a hex name prints as a
    ''' ligature that pdftotext does not read back.</summary>
    Function NewJob(kind As String) As String
        Return kind & " " & (Guid.NewGuid.GetHashCode And Integer.MaxValue)
    End Function

    ''' <summary>With Tools > Batch Printing checked, File > Print of each tag's run queues it.</summary>
    Sub Queue(job As String, ParamArray tags As String())
        Run(Sub() Main.BatchPrintingToolStripMenuItem.PerformClick())
        Try
            For Each tag As String In tags
                PrintCoil(job, tag)
            Next
        Finally
            Run(Sub() Main.BatchPrintingToolStripMenuItem.PerformClick())
        End Try
    End Sub

    ''' <summary>The batch form's print of the coils on its print list, once the print dialog is
    ''' answered; returns when the printing is done.</summary>
    Sub PrintTheList(batch As frmBatchPrint)
        Release(batch.PrintAllCoils)
        Dim until As Date = Date.Now.AddSeconds(60)
        Do While batch.PrintProgress.Visible AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Assert.False(batch.PrintProgress.Visible)
    End Sub

    ''' <summary>The job's printed PDF: a page for each tag, in the order given.</summary>
    Sub AssertPrinted(job As String, ParamArray tags As String())
        Dim printed As String() = Pdf(job).Split(ChrW(12)).Where(Function(page) page.Trim <> "").ToArray
        Assert.Equal(tags.Length, printed.Length)
        For i As Integer = 0 To tags.Length - 1
            Assert.Contains(tags(i), printed(i))
        Next
    End Sub

    ''' <summary>The print dialog's answer: its OK, on the printer it offers.</summary>
    ReadOnly Property PrintOK As Action(Of Form)
        Get
            Return Sub(dialog As Form) dialog.AcceptButton.PerformClick()
        End Get
    End Property
End Module

Public Class PrintJobs

    <Fact>
    Public Sub PrintsTheCoilOnTheFormWithItsResults()
        StartFresh()
        Dim job As String = NewJob("Print")
        RunAs(job, "AHU-1")
        Run(Sub() Assert.True(Main.tsbPrint.Enabled))
        Answer(Sub() Main.tsbPrint.PerformClick(), PrintOK)
        Dim text As String = Pdf(job)
        Run(Sub()
                Assert.Contains("AHU-1", text)
                Assert.Contains(Main.txTotalBTU.Text, text)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub PrintsASavedJob()
        StartFresh()
        Dim job As String = NewJob("Saved")
        SaveCoil(job, "AHU-8")
        SaveCoil(job, "AHU-9")
        Answer(Sub() Main.mnuPrintSavedJob.PerformClick(),
               Sub(form As Form)
                   Dim files As JobTagDelete = Assert.IsType(Of JobTagDelete)(form)
                   Assert.Equal("Print", files.Delete.Text)
                   Pick(files.JobList, job)
                   Release(files.Delete)
                   Release(files.Return_Renamed)
               End Sub,
               Sub(form As Form)
                   Dim batch As frmBatchPrint = Assert.IsType(Of frmBatchPrint)(form)
                   Assert.Equal("Print Saved Job", batch.Text)
                   Release(batch.InsertAllTags)
                   Assert.Equal(2, batch.SortTagList.Items.Count)
                   PrintTheList(batch)
                   Release(batch.Return_Renamed)
               End Sub,
               PrintOK)
        AssertPrinted(job, "AHU-8", "AHU-9")
        Run(Sub()
                Assert.False(bolPrintSavedJob)
                Assert.False(bolBatchPrinting)
                Main.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' A steam coil on 20 F air, printed in SI units: its sizes and temperatures, and the note on
    ''' freezing air, which names the company.
    ''' </summary>
    <Fact>
    Public Sub PrintsAReportInSIUnits()
        StartFresh()
        Dim job As String = NewJob("SI")
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 3
                Main.txEDB.Text = "20"
                Main.ReportInSIUnitsToolStripMenuItem.PerformClick()
                Assert.True(bolReportInSIUnits)
            End Sub)
        Try
            PrintCoil(job, "ST-1")
        Finally
            bolReportInSIUnits = False
        End Try
        Dim text As String = Words(Pdf(job))
        Assert.Contains("Fin Height 609.60 mm", text)
        Assert.Contains("Entering Air DB -6.7 °C", text)
        Assert.Contains("If EDB is less than or equal to 0°C, " & CompanyName & " recommends 34.5 kPa minimum.", text)
        Assert.DoesNotContain("psig", text)
        Run(Sub() Main.Close())
    End Sub

    ''' <summary>
    ''' File > Print Batch prints, of the queued coils, the print list's, in its order: here the
    ''' third, then the first; the order numbers are cleared for the next batch, as they are when
    ''' the print dialog is cancelled.
    ''' </summary>
    <Fact>
    Public Sub QueuesCoilsAndPrintsTheBatchInTheListsOrder()
        StartFresh()
        Dim job As String = NewJob("Batch")
        Queue(job, "AHU-11", "AHU-12", "AHU-13")
        Answer(Sub() Main.mnuPrintBatch.PerformClick(),
               Sub(form As Form)
                   Dim batch As frmBatchPrint = Assert.IsType(Of frmBatchPrint)(form)
                   Assert.Equal("Batch Printing", batch.Text)
                   Pick(batch.TagList, "AHU-12")
                   Release(batch.InsertTag)
                   Release(batch.PrintAllCoils)
                   Assert.Equal(0, Coildb.OpenRecordset("SELECT * FROM PrintBatch WHERE SortIndex > 0").RecordCount)
                   Assert.False(bolBatchPrinting)
                   Release(batch.RemoveAllTags)
                   Pick(batch.TagList, "AHU-13")
                   Release(batch.InsertTag)
                   Pick(batch.TagList, "AHU-11")
                   Release(batch.InsertTag)
                   PrintTheList(batch)
                   Assert.Empty(batch.SortTagList.Items)
                   Assert.Equal(0, Coildb.OpenRecordset("SELECT * FROM PrintBatch WHERE SortIndex > 0").RecordCount)
                   Release(batch.Return_Renamed)
               End Sub,
               Sub(dialog As Form) dialog.Close(),
               PrintOK)
        AssertPrinted(job, "AHU-13", "AHU-11")
        Run(Sub()
                Assert.False(bolBatchPrinting)
                Main.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' A saved CX Coil (advanced) prints through the CA working row, with its empty connection
    ''' fields empty; the coil on the form keeps its own row.
    ''' </summary>
    <Fact>
    Public Sub PrintsASavedCoilThroughTheWorkingRowOfItsType()
        StartFresh()
        Dim job As String = NewJob("CA")
        Run(Sub()
                ' The seeded CA coil saved under a job, as SaveDataToCoilJobs keeps coils.
                Coildb.Execute("INSERT INTO CoilJobs SELECT * FROM TempCoils WHERE CoilIndex = 7")
                Coildb.Execute("UPDATE CoilJobs SET JobName = '" & job & "', ID = 'CA-1' WHERE CoilIndex = 7")
            End Sub)
        Answer(Sub() Main.mnuPrintSavedJob.PerformClick(),
               Sub(form As Form)
                   Dim files As JobTagDelete = Assert.IsType(Of JobTagDelete)(form)
                   Pick(files.JobList, job)
                   Pick(files.TagList, "CA-1")
                   Release(files.Delete)
                   Release(files.Return_Renamed)
               End Sub,
               PrintOK)
        Dim text As String = Words(Pdf(job))
        Assert.Contains("Condenser Coil", text)
        Assert.Contains("Liquid Line Drain Line Hot Gas Line Refrigerant Charge", text)
        Run(Sub()
                Assert.Equal(1, CInt(SeekValue))
                rsTemp.Seek("=", 1)
                Assert.Equal("CW", rsTemp.Fields("CoilType").Value)
                rsTemp.Seek("=", 7)
                Assert.Equal("CA-1", rsTemp.Fields("ID").Value)
                Main.Close()
            End Sub)
    End Sub

    ''' <summary>The CX Coil (advanced) run prints from the toolbar like the other coils.</summary>
    <Fact>
    Public Sub PrintsTheAdvancedCondenserRun()
        StartFresh()
        Dim job As String = NewJob("Condenser")
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 6
                Main.txJobName.Text = job
                Main.cbCoilTag.Text = "CA-2"
                Main.adv_cbNumCircuits.Text = "10"
                Main.btnAdvRun.PerformClick()
                Assert.True(Main.tsbPrint.Enabled)
            End Sub)
        Answer(Sub() Main.tsbPrint.PerformClick(), PrintOK)
        Dim text As String = Words(Pdf(job))
        Run(Sub()
                Assert.Contains("Coil Tag CA-2", text)
                Assert.Contains("Coil Capacity " & ConvertString(Main.adv_txTotalBTU.Text), text)
                Main.Close()
            End Sub)
    End Sub

End Class
