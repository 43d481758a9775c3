Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The network jobs against servers started here on 127.0.0.1: Debian's python3 http.server,
''' pyftpdlib (python3-pyftpdlib) and aiosmtpd (python3-aiosmtpd), and plain sockets.
''' </summary>
Public Class NetworkTests

    ''' <summary>
    ''' Binding to port 0 lets the system pick an unused loopback port. The listener is stopped
    ''' before returning so the python server launched next can bind that same number.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Listener.Stop()
        Return Port
    End Function

    ''' <summary>Starts /usr/bin/python3 with the arguments and waits until the port answers.</summary>
    Private Shared Function StartServer(ByVal Arguments As String, ByVal Port As Integer) As Process
        Dim Server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", Arguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        ' Both redirected streams are read asynchronously so their pipes stay drained and a server
        ' that writes a lot cannot stall on a full pipe buffer.
        Server.BeginOutputReadLine()
        Server.BeginErrorReadLine()
        ' Polls up to 100 times at 100 ms, about ten seconds in all, opening and at once closing a
        ' TCP connection. The first connect that succeeds means the server is listening; a refused
        ' connect raises SocketException and leads to another wait.
        For I As Integer = 1 To 100
            Try
                Using Probe As New TcpClient("127.0.0.1", Port)
                End Using
                Return Server
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next
        ' A server that never answered is killed before the timeout is thrown, so it does not
        ' outlive the test.
        Server.Kill()
        Throw New TimeoutException("python3 " & Arguments & " did not start")
    End Function

    Private Shared Function TempFolder() As String
        ' The "N" format gives 32 hex digits without dashes, so every call makes a distinct folder
        ' and tests never share files.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "jalle-net-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    <Fact>
    Public Sub FTPLogsInListsDownloadsAndUploads()
        Dim Root As String = TempFolder(), Local As String = TempFolder()
        ' 20000 bytes cycling through 0 to 250. The cycle of 251 does not line up with 256 or
        ' common buffer sizes, so a dropped or misplaced chunk changes the comparison after the
        ' download.
        Dim Remote() As Byte = Enumerable.Range(0, 20000).Select(Function(I) CByte(I Mod 251)).ToArray()
        File.WriteAllBytes(Path.Combine(Root, "remote.bin"), Remote)
        File.WriteAllText(Path.Combine(Local, "upload.txt"), "sent by ftp")
        Dim Port As Integer = FreePort()
        ' The pyftpdlib options bind the interface and port, serve Root, and set the one user and
        ' password. -w grants the write permission that the uploads below need.
        Dim Server As Process = StartServer("-m pyftpdlib -i 127.0.0.1 -p " & Port & " -d " & Root & " -u coil -P secret -w", Port)
        Try
            Dim Ftp As New JalleLor.Dortatro.IO.FTP("127.0.0.1", ".", "coil", "secret", Port)
            ' LoggedIn and Listed stay set until reset, hence the Reset calls before each listing
            ' that must be fresh. Done resets itself, so each WaitOne consumes one
            ' Transfer_Complete and the next wait needs a new transfer.
            Dim LoggedIn As New ManualResetEvent(False), Listed As New ManualResetEvent(False), Done As New AutoResetEvent(False)
            Dim Names() As String = Nothing
            ' Watch puts the same list and completion handlers on every client it is given. Names,
            ' Listed and Done are therefore shared by all three FTP objects in this test.
            Dim Watch = Sub(Client As JalleLor.Dortatro.IO.FTP)
                            AddHandler Client.File_List, Sub(Message() As String)
                                                             Names = Message
                                                             Listed.Set()
                                                         End Sub
                            AddHandler Client.Transfer_Complete, Sub(Message As String) Done.Set()
                        End Sub
            AddHandler Ftp.LoggedIn, Sub() LoggedIn.Set()
            Watch(Ftp)

            Ftp.Connect()
            Assert.True(LoggedIn.WaitOne(10000), "no login")
            Ftp.GetFileList()
            Assert.True(Listed.WaitOne(10000), "no file list")
            ' The suffix starts with a space, so each entry is expected to be a whole listing line
            ' whose last column is the file name.
            Assert.Contains(Names, Function(N) N.Trim().EndsWith(" remote.bin"))

            Ftp.DownloadFile("remote.bin", Path.Combine(Local, "copy.bin"))
            Assert.True(Done.WaitOne(10000), "no download")
            Assert.Equal(Remote, File.ReadAllBytes(Path.Combine(Local, "copy.bin")))

            Ftp.UploadFile(Path.Combine(Local, "upload.txt"))
            Assert.True(Done.WaitOne(10000), "no upload")
            ' The server's copy is polled for up to five seconds until it reaches 11 bytes, the
            ' length of "sent by ftp", before the contents are compared.
            For I As Integer = 1 To 50
                If File.Exists(Path.Combine(Root, "upload.txt")) AndAlso New FileInfo(Path.Combine(Root, "upload.txt")).Length = 11 Then Exit For
                Thread.Sleep(100)
            Next
            Assert.Equal("sent by ftp", File.ReadAllText(Path.Combine(Root, "upload.txt")))

            ' A download replaces a longer local file; an upload that resumes sends what the server
            ' lacks.
            File.WriteAllBytes(Path.Combine(Root, "short.bin"), {1, 2, 3})
            ' copy.bin still holds the 20000 bytes from the first download. Getting exactly three
            ' bytes back shows the local file is truncated rather than overwritten in place.
            Ftp.DownloadFile("short.bin", Path.Combine(Local, "copy.bin"))
            Assert.True(Done.WaitOne(10000), "no download over a longer file")
            Assert.Equal(New Byte() {1, 2, 3}, File.ReadAllBytes(Path.Combine(Local, "copy.bin")))
            ' The server holds 11 bytes in upper case and the local file holds 20. A resumed
            ' upload should send only ", resumed" from offset 11, so the upper-case prefix in the
            ' result proves the first 11 bytes were not resent.
            File.WriteAllText(Path.Combine(Root, "upload.txt"), "SENT BY FTP")
            File.WriteAllText(Path.Combine(Local, "upload.txt"), "sent by ftp, resumed")
            Ftp.UploadFile(Path.Combine(Local, "upload.txt"), True)
            Assert.True(Done.WaitOne(10000), "no resumed upload")
            For I As Integer = 1 To 50
                ' Polls until the server's file reaches the 20 bytes of the combined text.
                If New FileInfo(Path.Combine(Root, "upload.txt")).Length = 20 Then Exit For
                Thread.Sleep(100)
            Next
            Assert.Equal("SENT BY FTP, resumed", File.ReadAllText(Path.Combine(Root, "upload.txt")))

            ' A refused download closes the session and its local file; the next call, like one
            ' after CloseConnection, logs in again.
            Dim Closed As New ManualResetEvent(False)
            ' The same Done event then shows that a transfer completes after the close. The full
            ' byte comparison shows again.bin holds only the second download.
            AddHandler Ftp.Closed, Sub() Closed.Set()
            Ftp.DownloadFile("missing.bin", Path.Combine(Local, "again.bin"))
            Assert.True(Closed.WaitOne(10000), "no close after a refused download")
            Ftp.DownloadFile("remote.bin", Path.Combine(Local, "again.bin"))
            Assert.True(Done.WaitOne(10000), "no download after a refused one")
            Assert.Equal(Remote, File.ReadAllBytes(Path.Combine(Local, "again.bin")))
            Ftp.CloseConnection()
            ' Listed is still set from the earlier listing. It is reset so the wait succeeds only
            ' on a File_List raised after CloseConnection.
            Listed.Reset()
            Ftp.GetFileList()
            Assert.True(Listed.WaitOne(10000), "no file list after CloseConnection")
            Ftp.CloseConnection()

            ' A new client's first call, made before its login, runs after it and the change to its
            ' folder; a listing queued behind a download before the download has started runs after it.
            Directory.CreateDirectory(Path.Combine(Root, "sub"))
            ' inner.bin carries the same 20000 bytes, so Remote serves again as the expected
            ' content.
            File.WriteAllBytes(Path.Combine(Root, "sub", "inner.bin"), Remote)
            ' This client's folder is "sub". Finding inner.bin in its first listing shows the
            ' folder change happened before the listing ran.
            Dim First As New JalleLor.Dortatro.IO.FTP("127.0.0.1", "sub", "coil", "secret", Port)
            Watch(First)
            Listed.Reset()
            First.GetFileList()
            Assert.True(Listed.WaitOne(10000), "no file list before login")
            Assert.Contains(Names, Function(N) N.Trim().EndsWith(" inner.bin"))
            Listed.Reset()
            First.DownloadFile("inner.bin", Path.Combine(Local, "first.bin"))
            ' The listing is requested at once, without waiting for the download. Done is awaited
            ' first, and the listing must still name inner.bin.
            First.GetFileList()
            Assert.True(Done.WaitOne(10000), "no download")
            Assert.Equal(Remote, File.ReadAllBytes(Path.Combine(Local, "first.bin")))
            Assert.True(Listed.WaitOne(10000), "no file list after the download")
            Assert.Contains(Names, Function(N) N.Trim().EndsWith(" inner.bin"))
            First.CloseConnection()

            ' A download as a new client's first call keeps the one connection it opens.
            Dim Second As New JalleLor.Dortatro.IO.FTP("127.0.0.1", "sub", "coil", "secret", Port)
            ' Counts replies starting with 220, the FTP greeting sent when a control connection
            ' opens. Exactly one means the download opened a single connection. Interlocked is
            ' used because the handler may run on another thread.
            Dim Greetings As Integer = 0
            Watch(Second)
            AddHandler Second.Reply_Recived, Sub(Message As String) If Message.StartsWith("220") Then Interlocked.Increment(Greetings)
            Second.DownloadFile("inner.bin", Path.Combine(Local, "second.bin"))
            Assert.True(Done.WaitOne(10000), "no download before login")
            Assert.Equal(Remote, File.ReadAllBytes(Path.Combine(Local, "second.bin")))
            Assert.Equal(1, Greetings)
            Second.CloseConnection()
        Finally
            ' Runs even when an assertion fails, so the server process and both temporary folders
            ' never outlive the test.
            Server.Kill()
            Directory.Delete(Root, True)
            Directory.Delete(Local, True)
        End Try
    End Sub

    <Fact>
    Public Sub SocketSendsAndReadsTheReply()
        ' Unlike FreePort, this listener stays open for the whole test, so the peer task accepts
        ' on it directly.
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
        ' The peer reads one chunk of up to 100 bytes and answers with "echo " followed by that
        ' text. It holds the connection for 500 ms so the client can read the reply before the
        ' socket closes, and returns what it received.
        Dim Peer As Task(Of String) = Task.Run(Function()
                                                   Using Client As TcpClient = Listener.AcceptTcpClient()
                                                       Dim Buffer(99) As Byte
                                                       Dim Count As Integer = Client.GetStream().Read(Buffer, 0, Buffer.Length)
                                                       Dim Reply() As Byte = System.Text.Encoding.ASCII.GetBytes("echo " & System.Text.Encoding.ASCII.GetString(Buffer, 0, Count))
                                                       Client.GetStream().Write(Reply, 0, Reply.Length)
                                                       Thread.Sleep(500)
                                                       Return System.Text.Encoding.ASCII.GetString(Buffer, 0, Count)
                                                   End Using
                                               End Function)
        Try
            Dim Connection As New JalleLor.Dortatro.IO.Socket("127.0.0.1", Port, False)
            Dim Received As String = Nothing
            ' The reply arrives through this handler, possibly off the test thread. The loop below
            ' therefore polls Received for about one second (50 times 20 ms).
            AddHandler Connection.Data_Recived, Sub(Sender As JalleLor.Dortatro.IO.Socket, Message As String) Received = Message
            Connection.Connect()
            Assert.True(Connection.Connected)
            Connection.Send("coil 42")
            Connection.Read(True)
            ' Wait returns False if the peer has not finished within five seconds.
            Assert.True(Peer.Wait(5000))
            Assert.Equal("coil 42", Peer.Result)
            For I As Integer = 1 To 50
                If Received IsNot Nothing Then Exit For
                Thread.Sleep(20)
            Next
            Assert.Equal("echo coil 42", Received)
            Connection.Close()
            Assert.False(Connection.Connected)
        Finally
            Listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub UDPListenerReceivesWhatSendSends()
        ' FreePort checks a TCP port; the same number is used here for UDP.
        Dim Port As Integer = FreePort()
        Dim Got As New ManualResetEvent(False)
        Dim Received As String = Nothing
        Dim Handler As JalleLor.Dortatro.IO.UDP.MessageRecivedEventHandler = Sub(Message As String)
                                                                                 Received = Message
                                                                                 Got.Set()
                                                                             End Sub
        ' MessageRecived is reached through the type name, so it is shared. The handler is removed
        ' in Finally so it does not stay attached for later tests.
        AddHandler JalleLor.Dortatro.IO.UDP.MessageRecived, Handler
        Try
            JalleLor.Dortatro.IO.UDP.Listen(Port)
            ' Sending is repeated up to 50 times with 100 ms waits and stops at the first receipt.
            ' A datagram that arrives before the listener receives, or is dropped, therefore does
            ' not fail the test.
            For I As Integer = 1 To 50
                JalleLor.Dortatro.IO.UDP.Send("status ok", "127.0.0.1", Port)
                If Got.WaitOne(100) Then Exit For
            Next
            Assert.Equal("status ok", Received)
        Finally
            JalleLor.Dortatro.IO.UDP.StopListening()
            RemoveHandler JalleLor.Dortatro.IO.UDP.MessageRecived, Handler
        End Try
    End Sub

    <Fact>
    Public Sub FileDownloadSavesAnHttpFileAndReportsProgress()
        Dim Root As String = TempFolder()
        File.WriteAllBytes(Path.Combine(Root, "data.bin"), Enumerable.Range(0, 10000).Select(Function(I) CByte(I Mod 251)).ToArray())
        Dim Port As Integer = FreePort()
        ' http.server is given the address to bind, the folder to serve and the port as its last
        ' argument.
        Dim Server As Process = StartServer("-m http.server --bind 127.0.0.1 --directory " & Root & " " & Port, Port)
        Dim Reports As New List(Of Integer)
        ' Progress is a shared event, so the handler is detached in Finally.
        Dim Handler As JalleLor.Dortatro.IO.FileDownload.ProgressEventHandler = Sub(KiloBytes As Integer) Reports.Add(KiloBytes)
        AddHandler JalleLor.Dortatro.IO.FileDownload.Progress, Handler
        Try
            Dim Target As String = Path.Combine(Root, "saved.bin")
            JalleLor.Dortatro.IO.FileDownload.Get("http://127.0.0.1:" & Port & "/data.bin", Target)
            Assert.Equal(File.ReadAllBytes(Path.Combine(Root, "data.bin")), File.ReadAllBytes(Target))
            Assert.Equal(10, Reports.Last())
            ' http.server answers a missing file with 404. Assert.Throws(Of Exception) passes only
            ' for that exact type, not a subclass, and the message must begin "Unable to download
            ' file".
            Dim Err As Exception = Assert.Throws(Of Exception)(Sub() JalleLor.Dortatro.IO.FileDownload.Get("http://127.0.0.1:" & Port & "/missing.bin", Target))
            Assert.StartsWith("Unable to download file", Err.Message)
        Finally
            RemoveHandler JalleLor.Dortatro.IO.FileDownload.Progress, Handler
            Server.Kill()
            Directory.Delete(Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub NETMailSendsThroughTheSmtpServer()
        Dim Root As String = TempFolder()
        Dim Attachment As String = Path.Combine(Root, "rating.txt")
        File.WriteAllText(Attachment, "coil rating")
        ' aiosmtpd runs without changing user (-n), listens on port 25, and its Mailbox handler
        ' stores each message in the maildir under Root\mail, where new messages appear in "new".
        Dim Server As Process = StartServer("-m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox " & Path.Combine(Root, "mail"), 25)
        Try
            ' The attachment list names a file that does not exist; the assertions below expect it
            ' to be left out of the message.
            JalleLor.Dortatro.IO.NETMail.Send("engineer@example.com", "Coil report", "See attached.", "sales@example.com", "127.0.0.1",
                                              New List(Of String) From {"office@example.com"}, New List(Of String) From {Attachment, Path.Combine(Root, "none.txt")})
            Dim Mail() As String = {}
            ' Polls the maildir for up to five seconds until the message is delivered.
            For I As Integer = 1 To 50
                Mail = Directory.GetFiles(Path.Combine(Root, "mail", "new"))
                If Mail.Length > 0 Then Exit For
                Thread.Sleep(100)
            Next
            ' Single fails if more than one message was delivered.
            Dim Text As String = File.ReadAllText(Mail.Single())
            Assert.Contains("Subject: Coil report", Text)
            Assert.Contains("To: engineer@example.com", Text)
            Assert.Contains("Cc: office@example.com", Text)
            Assert.Contains("rating.txt", Text)
            Assert.DoesNotContain("none.txt", Text)
        Finally
            Server.Kill()
            Directory.Delete(Root, True)
        End Try
    End Sub

End Class
