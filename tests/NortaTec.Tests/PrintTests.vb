Imports System.Windows.Forms
Imports NortaTec
Imports NortaTec.Coil_Global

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

    Private Function PdfText(file As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim text As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return text
        End Using
    End Function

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
        Dim job As String = "Print " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Run(Sub()
                Main.txJobName.Text = job
                Main.cbCoilTag.Text = "AHU-1"
            End Sub)
        Answer(Sub() Main.btnRunCoil.PerformClick())
        Run(Sub() Assert.True(Main.tsbPrint.Enabled))
        Answer(Sub() Main.tsbPrint.PerformClick(), PrintOK)
        Dim text As String = Pdf(job)
        Run(Sub()
                Assert.Contains("AHU-1", text)
                Assert.Contains(Main.txTotalBTU.Text, text)
                Main.Close()
            End Sub)
    End Sub

End Class
