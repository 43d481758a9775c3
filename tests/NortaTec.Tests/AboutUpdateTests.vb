''' <summary>
''' Runs an action on the form thread and answers the modal windows it opens: each, as it comes
''' up, goes to the next answer, which reads it and closes it. Every answer must have had its
''' window by the time the action returns.
''' </summary>
Friend Module ModalAnswers
    Sub Answer(action As Action, ParamArray answers() As Action(Of Form))
        Run(Sub()
                Dim handled As New List(Of Form)
                Dim index As Integer = 0
                Dim failure As Exception = Nothing
                Using timer As New Timer With {.Interval = 100}
                    AddHandler timer.Tick, Sub()
                                               handled.RemoveAll(Function(f) Not f.Visible)
                                               Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                               If top Is Nothing OrElse handled.Contains(top) Then Return
                                               handled.Add(top)
                                               Dim answer As Action(Of Form) = If(index < answers.Length, answers(index), Nothing)
                                               index += 1
                                               ' Answered from the window's own loop, so an answer may open a further window.
                                               top.BeginInvoke(New MethodInvoker(Sub()
                                                                                     Try
                                                                                         If answer Is Nothing Then Throw New Exception("Unexpected window: " & top.Text)
                                                                                         answer(top)
                                                                                     Catch ex As Exception
                                                                                         If failure Is Nothing Then failure = ex
                                                                                         top.DialogResult = DialogResult.Cancel
                                                                                     End Try
                                                                                 End Sub))
                                           End Sub
                    timer.Start()
                    action()
                End Using
                If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
                Assert.Equal(answers.Length, index)
            End Sub)
    End Sub

    ''' <summary>
    ''' An answer for a message box: checks its caption and presses the button given.
    ''' </summary>
    Function Reply(caption As String, button As DialogResult) As Action(Of Form)
        Return Sub(box As Form)
                   Assert.Equal(caption, box.Text)
                   box.DialogResult = button
               End Sub
    End Function

    ''' <summary>
    ''' NortaTec's own version, which My.Application gives the program here: the entry assembly
    ''' is the test runner's, so it reads the assembly that asked first, the program at start-up.
    ''' </summary>
    ReadOnly Property ProgramVersion As Version
        Get
            Return GetType(MainFrm).Assembly.GetName().Version
        End Get
    End Property
End Module

''' <summary>
''' Ctrl and Shift held down on the test display through the X test extension, as a user holds
''' them: the program reads them from the X events of its focused window.
''' </summary>
Friend Module CtrlShift
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Function XOpenDisplay(name As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Function XKeysymToKeycode(display As IntPtr, keysym As IntPtr) As Byte
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Function XCloseDisplay(display As IntPtr) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libXtst.so.6")> Private Function XTestFakeKeyEvent(display As IntPtr, keycode As UInteger, isPress As Boolean, delay As UIntPtr) As Integer
    End Function

    ''' <summary>Presses (or lets go of) Ctrl and Shift over the active form; call on the form thread.</summary>
    Sub Hold(down As Boolean)
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        For Each keysym As Integer In {&HFFE3, &HFFE1}
            XTestFakeKeyEvent(display, XKeysymToKeycode(display, New IntPtr(keysym)), down, UIntPtr.Zero)
        Next
        ' Closing the connection sends the events.
        XCloseDisplay(display)
        Dim wanted As Keys = If(down, Keys.Control Or Keys.Shift, Keys.None)
        For tries As Integer = 1 To 100
            Application.DoEvents()
            If Control.ModifierKeys = wanted Then Exit For
            Threading.Thread.Sleep(20)
        Next
    End Sub
End Module

Public Class HelpMenuJobs

    <Fact>
    Public Sub EachBuildsAboutFormOpensWithTheVersion()
        StartFresh()
        Dim build As CompanyBuild = CoilSelectionBuild
        Try
            ' The DalnoVia build's own form reads ClickOnce's version only where it is deployed so.
            For Each company As CompanyBuild In {CompanyBuild.Dortatro, CompanyBuild.DalnoVia}
                CoilSelectionBuild = company
                Answer(Sub() Main.AboutToolStripMenuItem.PerformClick(),
                       Sub(form As Form)
                           Dim version As Label, close As Button
                           If company = CompanyBuild.DalnoVia Then
                               Dim about As FormAboutDalnoVia = Assert.IsType(Of FormAboutDalnoVia)(form)
                               version = about.LabelAboutDalnoViaVersion : close = about.ButtonAboutDalnoViaClose
                           Else
                               Dim about As About = Assert.IsType(Of About)(form)
                               version = about.LabelAboutVersion : close = about.ButtonAboutClose
                           End If
                           Assert.Equal("Version " & ProgramVersion.ToString, version.Text)
                           close.PerformClick()
                       End Sub)
            Next
        Finally
            CoilSelectionBuild = build
        End Try
    End Sub

    ''' <summary>
    ''' The update host is this machine (tests/setup.sh maps it to 127.0.0.1 and makes its
    ''' certificate), served here over HTTPS from a folder that holds the build's .appinstaller.
    ''' </summary>
    <Fact>
    Public Sub CheckForUpdateReportsANewerAndAnEqualVersion()
        Dim site As String = Path.Combine(Path.GetTempPath(), "nortatec-updates-" & Guid.NewGuid.ToString("N"))
        Dim folder As String = Path.Combine(site, "apps", "coilselection", "dortatro")
        Directory.CreateDirectory(folder)
        Dim installer As String = Path.Combine(folder, "CoilSelectionMSIX.appinstaller")
        Dim script As String = "import http.server, ssl, functools; c = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER); c.load_cert_chain('/usr/local/share/ca-certificates/updates-example.crt', '/etc/ssl/private/updates-example.key'); " &
                               "s = http.server.HTTPServer(('127.0.0.1', 443), functools.partial(http.server.SimpleHTTPRequestHandler, directory='" & site & "')); s.socket = c.wrap_socket(s.socket, server_side=True); s.serve_forever()"
        Dim server As Process = Process.Start(New ProcessStartInfo("python3", "-c """ & script & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Try
            Dim ready As Boolean = False
            For tries As Integer = 1 To 50
                Try
                    Using client As New Net.Sockets.TcpClient("127.0.0.1", 443)
                        ready = True
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Assert.True(ready, "No HTTPS server on 127.0.0.1:443")

            StartFresh()
            Dim v As Version = ProgramVersion
            File.WriteAllText(installer, AppInstaller(New Version(v.Major, v.Minor, v.Build + 1, 0)))
            Answer(Sub() Main.CheckForUpdateToolStripMenuItem.PerformClick(), Reply("Update Available", DialogResult.Cancel))
            File.WriteAllText(installer, AppInstaller(v))
            Answer(Sub() Main.CheckForUpdateToolStripMenuItem.PerformClick(), Reply("Latest version installed", DialogResult.OK))
        Finally
            server.Kill()
            server.WaitForExit()
            Directory.Delete(site, True)
        End Try
    End Sub

    Private Shared Function AppInstaller(version As Version) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf &
               "<AppInstaller xmlns=""http://schemas.microsoft.com/appx/appinstaller/2018"" Version=""" & version.ToString & """ Uri=""https://updates.example/apps/coilselection/dortatro/CoilSelectionMSIX.appinstaller"">" & vbLf &
               "  <MainBundle Name=""CoilSelection"" Version=""" & version.ToString & """ Uri=""https://updates.example/apps/coilselection/dortatro/CoilSelection.msixbundle"" />" & vbLf &
               "</AppInstaller>"
    End Function

    ''' <summary>
    ''' Mono opens a web or mail address only through an opener such as xdg-open, which this
    ''' machine lacks: Process.Start fails at once and each item falls back to its message.
    ''' </summary>
    <Fact>
    Public Sub DownloadPageAndContactUsFallBackToTheirAddresses()
        StartFresh()
        Answer(Sub() Main.DownloadPageToolStripMenuItem.PerformClick(),
               Reply("Open download page?", DialogResult.OK), Reply("Unable to open download page.", DialogResult.OK))
        Answer(Sub() Main.ContactUsToolStripMenuItem.PerformClick(), Reply("Contact Us", DialogResult.OK))
    End Sub

    <Fact>
    Public Sub CtrlShiftOnHelpShowsTheSettingsWithTheirValues()
        StartFresh()
        Run(Sub()
                Main.HelpToolStripMenuItem.PerformClick()
                Assert.False(Main.DebugInfoToolStripMenuItem.Available)
                Main.Activate()
                Hold(True)
                Main.HelpToolStripMenuItem.PerformClick()
                Hold(False)
                Assert.True(Main.DebugInfoToolStripMenuItem.Available AndAlso Main.ViewDatabaseToolStripMenuItem.Available)
            End Sub)
        Answer(Sub() Main.DebugInfoToolStripMenuItem.PerformClick(),
               Sub(form As Form)
                   Dim rows As Dictionary(Of String, Object) = Assert.IsType(Of FormDebug)(form).DataGridViewUserSettings.Rows.Cast(Of DataGridViewRow) _
                       .Where(Function(r) Not r.IsNewRow).ToDictionary(Function(r) CStr(r.Cells(0).Value), Function(r) r.Cells(1).Value)
                   Assert.Equal(ProgramVersion.ToString, rows("xml setting: LastVersionRan"))
                   Assert.Equal(strDataPath, rows("Data Path"))
                   Assert.Equal("", rows("Update Notice"))
                   form.Close()
               End Sub)
        ' View Data opens the data folder through an opener this machine lacks, and says so.
        Answer(Sub() Main.ViewDatabaseToolStripMenuItem.PerformClick(), Reply("View database error", DialogResult.OK))
    End Sub

    <Fact>
    Public Sub AFailedSaveShowsTheErrorReport()
        StartFresh()
        Run(Sub()
                Main.txJobName.Text = "FAILED SAVE"
                Main.cbCoilTag.Text = "AHU-1"
                SaveData(rsTemp, Main)
            End Sub)
        ' The coil tag column holds 20 characters.
        Dim tag As New String("T"c, 25)
        Run(Sub() Main.cbCoilTag.Text = tag)
        Answer(Sub() SaveData(rsTemp, Main),
               Sub(form As Form)
                   Dim report As String = Assert.IsType(Of FormError)(form).TextBoxErrorMessage.Text
                   Assert.StartsWith("Error: The field is too small", report)
                   Assert.Contains("Database CoilTag size: 20", report)
                   Assert.Contains("System CoilTag: " & tag, report)
                   form.Close()
               End Sub)
        ' Saved to the job, the failure is reported again and no part of the coil is stored.
        Answer(Sub() SaveDataToCoilJobs(Main), Sub(form As Form) Assert.IsType(Of FormError)(form).Close(), Reply("Database Error", DialogResult.OK))
        Run(Sub()
                Assert.Equal(0, Coildb.OpenRecordset("SELECT * FROM CoilJobs WHERE JobName = 'FAILED SAVE'").RecordCount)
                Main.cbCoilTag.Text = "-"
                Main.Close()
            End Sub)
    End Sub

End Class
