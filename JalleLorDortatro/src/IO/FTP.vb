Option Explicit On

Namespace IO
''' <summary>
''' INTERNET FILE TRANSFER PROTOCOL CLASS:
''' Also see Socket class,
''' </summary>
''' <remarks></remarks>
Public Class FTP
    'Declarations
    Private WithEvents mCommunicationSocket As Socket 'This is our communication socket
    Private WithEvents mFileTransferSocket As Socket 'This is our data transfer socket

    Private mRemoteHost As String 'The remote host ip (or host name)
    Private mRemotePort As Integer 'FTP runs over port 21
    Private mRemotePath As String 'The root path
    Private mRemoteUser As String 'The remote user - anonymous for most sites
    Private mRemotePassword As String 'The remote user's password - n/a for anonymous

    Private mLoggedIn As Boolean 'We need to logon

    Private mLastCommand As String 'The last command sent to the server (socket)
    Private mMessage As String 'The last reply/message sent from the server (socket)
    Private mOffset As Long 'The offset that we will begin uploading/dowloading from
    Private mFileStream As System.IO.FileStream 'A File stream so we can read/write to the local file
    ''' <summary>
    ''' As an Integer this holds sizes up to Integer.MaxValue bytes.
    ''' </summary>
    Private mSize As Integer 'The size of the file in bytes
    ''' <summary>
    ''' This starts False, so queued commands wait until the server's first reply (the 220 greeting)
    ''' sets it True.
    ''' </summary>
    Private mCommandReady As Boolean 'Is the command port ready to accept a new command - queue so to speak
    Private mCommand As New Collection 'The queue

    Private mBinaryMode As Boolean  'Are we translating, set with the TYPE command

    Public Event Transfer_Complete(ByVal Message As String) 'Raised when the data port closes
    Public Event Command_Sent(ByVal Message As String) 'raised when a command is sent
    Public Event Reply_Recived(ByVal Message As String) 'Raised when a response from the server is recieved, but the number is never given - look at the real message
    Public Event File_List(ByVal Message() As String) 'Raised when a file listing is recieved on the data port
    Public Event LoggedIn() 'We have logged in
    Public Event Closed() 'We have closed the socket (either by the user's request, or by the server)
    Public Sub New()
        mRemoteHost = "ftp.nowhere.com"
        mRemotePath = "."
        mRemoteUser = "anonymous"
        mRemotePassword = ""
        mRemotePort = 21
        mLoggedIn = False
    End Sub
    Public Sub New(ByVal sRemoteHost As String, ByVal sRemotePath As String, ByVal sRemoteUser As String, ByVal sRemotePassword As String, ByVal iRemotePort As Integer)
        mRemoteHost = sRemoteHost
        mRemotePath = sRemotePath
        mRemoteUser = sRemoteUser
        mRemotePassword = sRemotePassword
        mRemotePort = iRemotePort
        mLoggedIn = False
    End Sub
    Public Property RemoteHost() As String
        Get
            RemoteHost = mRemoteHost
        End Get
        Set(ByVal sNewValue As String)
            mRemoteHost = sNewValue
        End Set
    End Property
    Public Property RemotePort() As Integer
        Get
            RemotePort = mRemotePort
        End Get
        Set(ByVal sNewValue As Integer)
            mRemotePort = sNewValue
        End Set
    End Property
    Public Property RemotePath() As String
        Get
            RemotePath = mRemotePath
        End Get
        Set(ByVal sNewValue As String)
            mRemotePath = sNewValue
        End Set
    End Property
    Public Property RemotePassword() As String
        Get
            RemotePassword = mRemotePassword
        End Get
        Set(ByVal sNewValue As String)
            mRemotePassword = sNewValue
        End Set
    End Property
    Public Property RemoteUser() As String
        Get
            RemoteUser = mRemoteUser
        End Get
        Set(ByVal sNewValue As String)
            mRemoteUser = sNewValue
        End Set
    End Property
    Public Sub Connect()
        'This Sub Starts to connect to a server, connect events will fire afterwards including the logging in

        ' A connection that is still logging in is kept, so calls made meanwhile queue behind
        ' its login instead of replacing it.
        If mLoggedIn = False AndAlso mCommunicationSocket IsNot Nothing AndAlso mCommunicationSocket.Connected Then Exit Sub

        'Housecleaning, get rid of the old socket
        If mCommunicationSocket IsNot Nothing Then mCommunicationSocket.Close()
        ' The new session logs in again, and its queue waits for the greeting; commands left over
        ' from the old session are dropped.
        mLoggedIn = False
        mCommandReady = False
        mCommand.Clear()

        'Create the command socket that we will use to transfer file information	 

        'Set all the events
        mCommunicationSocket = New Socket(mRemoteHost, mRemotePort, False)

        'Setup and start the connection
        mCommunicationSocket.Connect()
    End Sub
    Public Sub GetFileList(Optional ByVal sMask As String = "")
        'This Sub will get file information from the server such as the date, time and Bytes
        If mLoggedIn = False Then Connect()
        ' PASV must be queued ahead of LIST or NLST so the data connection exists before the
        ' transfer starts.
        SendCommand("PASV") 'Passive data port 
        'If we do not give a mask then we wil get everything
        If sMask.Length = 0 Then
            SendCommand("LIST") 'All files and paths
        Else
            ' NLST returns names matching the mask only, while LIST returns full entries for
            ' everything.
            SendCommand("NLST " & sMask) 'The specified masks
        End If
    End Sub
    Public Sub GetFileSize(ByVal sFileName As String)
        'Gets the file size in Bytes
        If mLoggedIn = False Then Connect()
        SendCommand("SIZE " & sFileName) 'Specified file name/folder
    End Sub
    'Gets or Sets the current translation mode
    Public Property BinaryMode() As Boolean
        'Gets the current translation value
        Get
            BinaryMode = mBinaryMode
        End Get

        'Sets the current translation value
        Set(ByVal bMode As Boolean)
            ' A TYPE command is sent only when the mode actually changes.
            If mBinaryMode = False And bMode = True Then
                SendCommand("TYPE I")
            ElseIf BinaryMode = True And bMode = False Then
                SendCommand("TYPE A")
            End If
            mBinaryMode = bMode
        End Set
    End Property
    ''' <summary>Same as BinaryMode Property set</summary>
    ''' <param name="bMode"></param>
    ''' <remarks></remarks>
    Public Sub SetBinaryMode(ByVal bMode As Boolean)
        ' Unlike the property, this always sends TYPE and never updates mBinaryMode, so BinaryMode
        ' keeps reporting its old value.
        If bMode Then
            SendCommand("TYPE I")
        Else
            SendCommand("TYPE A")
        End If
    End Sub
    ''' <summary>
    ''' Initiates a file download, defaults to the sFileName, false
    ''' </summary>
    ''' <param name="sFileName">a file name or path, could be in the full path such as ./path/file.txt, relative to the ftp current directory
    ''' if the local path name is set integrate it into the file name such as c:\folder\subfolder\file.txt</param>
    ''' <remarks></remarks>
    Public Sub DownloadFile(ByVal sFileName As String)
        DownloadFile(sFileName, "", False)
    End Sub
    Public Sub DownloadFile(ByVal sFileName As String, ByVal sLocalFileName As String)
        DownloadFile(sFileName, sLocalFileName, False)
    End Sub
    Public Sub DownloadFile(ByVal sFileName As String, ByVal bResume As Boolean)
        DownloadFile(sFileName, "", bResume)
    End Sub
    ''' <summary>
    ''' Initiates a file download, defaults to the sFileName
    ''' </summary>
    ''' <param name="sFileName">a file name or path, could be in the full path such as ./path/file.txt, relative to the ftp current directory
    ''' if the local path name is set integrate it into the file name such as c:\folder\subfolder\file.txt</param>
    ''' <param name="sLocalFileName">a file name or path where the sFileName will be written locally, could be in the full path such as ./folder/file.txt, default is sFileName</param>
    ''' <param name="bResume">Resume a file download, intended to be used when a download was interrupted</param>
    ''' <remarks></remarks>
    Public Sub DownloadFile(ByVal sFileName As String, ByVal sLocalFileName As String, ByVal bResume As Boolean)
        'if bResume is true we will get the size of the written file and seek to that location on the local file 
        'and then finally tell the ftp server to resume the transfer
        'we get the file size from the existing local file

        If mLoggedIn = False Then Me.Connect()

        'Get the current size of the file
        mSize = 0
        SetBinaryMode(True)
        GetFileSize(sFileName)

        'Create the local file if doesn't exist or set it's stream
        If sLocalFileName.Equals("") Then sLocalFileName = sFileName
        If System.IO.File.Exists(sLocalFileName) = False Then
            ' File.Create returns an open stream. It is closed at once so the FileMode.Open stream
            ' below can open the file.
            System.IO.File.Create(sLocalFileName).Close()
        End If

        'Open the file to write to; a download that does not resume replaces what it held
        If mFileStream IsNot Nothing Then mFileStream.Close()
        mFileStream = New System.IO.FileStream(sLocalFileName, If(bResume, System.IO.FileMode.Open, System.IO.FileMode.Create))

        'Passive data port 
        SendCommand("PASV")

        'Resume Transfer Check
        mOffset = 0
        If bResume Then
            ' The length of the local file is taken as the number of bytes already downloaded.
            mOffset = mFileStream.Length
            If mOffset > 0 Then
                'Position the data associated with the offset
                Try
                    ' The SIZE reply is handled later in the 213 branch, which adds the remote
                    ' size to mSize. For example, a remote size of 1000 and a local length of 400
                    ' gives -400 + 1000 = 600 bytes left to read.
                    mSize -= mOffset
                    SendCommand("REST " & mOffset)
                Catch
                    mOffset = 0
                End Try
            End If
        End If

        If mOffset > 0 Then
            ' Origin 0 is SeekOrigin.Begin, so writing continues right after the bytes already
            ' present.
            mFileStream.Seek(mOffset, 0)
        End If

        SendCommand("RETR " & sFileName) 'Specified file to retrieve

    End Sub

    'General Upload file function
    Public Sub UploadFile(ByVal sFileName As String)
        UploadFile(sFileName, False)
    End Sub
    Public Sub UploadFile(ByVal sFileName As String, ByVal bResume As Boolean)
        'if bResume is true we will check the size of the existing file and seek to that location on the local file 
        'and then finnaly tell the ftp server to resume the transfer
        If mLoggedIn = False Then Me.Connect()

        'Passive data port 
        SendCommand("PASV")


        'Resume Transfer Check
        mOffset = 0
        If bResume Then
            Try
                'Check for the file, under the name STOR gives it
                SetBinaryMode(True)
                GetFileSize(System.IO.Path.GetFileName(sFileName))

            Catch ex As Exception
                mOffset = 0
            End Try
        End If

        If mOffset > 0 Then
            'Position the data associated with the offset
            Try
                SendCommand("REST " & mOffset)
            Catch
            End Try
        End If
        

        If System.IO.File.Exists(sFileName) Then

            'Open the file to follow along
            If mFileStream IsNot Nothing Then mFileStream.Close()
            mFileStream = New System.IO.FileStream(sFileName, System.IO.FileMode.Open)

            If mOffset <> 0 Then mFileStream.Seek(mOffset, 0)

            ' Only the file name part is sent, so the file is stored in the current remote
            ' directory whatever the local folder is.
            SendCommand("STOR " & System.IO.Path.GetFileName(sFileName)) 'Specified file to store

        Else
            'An exception
            Throw New System.IO.IOException("The file: " & sFileName & " was not found. Can not upload the file to FTP site.")

        End If
    End Sub
    Public Sub DeleteFile(ByVal sFileName As String)
        'This deletes a single file name

        If mLoggedIn = False Then Me.Connect()

        SendCommand("DELE " & sFileName) 'Specified filename to delete

    End Sub
    Public Sub RenameFile(ByVal sOldFileName As String, ByVal sNewFileName As String)
        'This Sub will rename the given file name

        If mLoggedIn = False Then Me.Connect()

        'Rename From
        SendCommand("RNFR " & sOldFileName)

        'Rename To
        SendCommand("RNTO " & sNewFileName)

    End Sub
    Public Sub CreateDirectory(ByVal sDirName As String)
        'Creates the given directory
        If mLoggedIn = False Then Connect()
        SendCommand("MKD " & sDirName) 'Make Directory
    End Sub
    Public Sub RemoveDirectory(ByVal sDirName As String)
        'Removes the given directory
        If mLoggedIn = False Then Me.Connect()
        SendCommand("RMD " & sDirName) 'Remove Directory
    End Sub
    Public Sub ChangeDirectory(ByVal sDirName As String, Optional ByVal bFirst As Boolean = False)
        'This Sub is asking to change the directory
        If sDirName.Equals(".") Then Exit Sub
        If mLoggedIn = False Then Me.Connect()
        SendCommand("CWD " & sDirName, bFirst) 'Change My Working Directory
        ' The path is recorded as soon as CWD is queued, not after the server confirms it.
        mRemotePath = sDirName
    End Sub
    Public Sub CloseConnection()
        If mCommunicationSocket Is Nothing = False Then
            SendCommand("QUIT")
            mCommunicationSocket.Close()
            mLoggedIn = False
        End If
    End Sub
    Public Sub Raw(ByVal sMessage As String)
        If mLoggedIn = False Then Me.Connect()
        SendCommand(sMessage)
    End Sub
    Private Sub SendCommand(Optional ByVal sMessage As String = Nothing, Optional ByVal bFirst As Boolean = False)
        'This is an internal used Command
        'This Command takes the queue and send the commands in order

        'Check to see if we are forcing a command to be put last in order
        If sMessage IsNot Nothing Then 'The user has given us the order to send a message

            sMessage = sMessage & vbNewLine 'Add the new line
            ' The login, and the CWD that follows it, go ahead of the commands queued before it.
            If bFirst AndAlso mCommand.Count > 0 Then
                mCommand.Add(sMessage, , 1)
            Else
                mCommand.Add(sMessage) 'Add the message to the command queue
            End If

        End If

        'The Queue it is
        'This will check for the next command in line
        If mCommand.Count > 0 AndAlso mCommandReady = True Then
            ' Only one command is in flight at a time. This stays False until the next reply on
            ' the command port sets it back to True.
            mCommandReady = False 'We are sending a command

            ' Collection indexes start at 1, so item 1 is the oldest queued command. It is removed
            ' before it is sent: its reply, read on the socket's thread, sends the next one.
            Dim sCommand As String = mCommand.Item(1)
            mCommand.Remove(1)
            ' mLastCommand is the command in flight, which the 125/150 and data-port handlers
            ' branch on.
            mLastCommand = sCommand 'Save the command to check the returned error on it
            mCommunicationSocket.Send(sCommand)

            'RaiseEvent
            If sCommand.Substring(0, 4) = "PASS" Then 'No show password logs :)
                RaiseEvent Command_Sent("PASS ********" & vbLf)
            Else
                RaiseEvent Command_Sent(sCommand)
            End If
        End If
    End Sub
    Private Sub mCommunicationSocket_Closed(ByVal sReason As String) Handles mCommunicationSocket.Closed
        'This Events Stops the socket reading
        mLoggedIn = False
        If mFileStream IsNot Nothing Then mFileStream.Close()
        RaiseEvent Closed()
    End Sub
    Private Sub mCommunicationSocket_Connection_Established() Handles mCommunicationSocket.Connection_Established
        'When we connect we ned to read I/O from
        mCommunicationSocket.Read(False)
    End Sub
    Private Sub mCommunicationSocket_Data_Recived(ByVal oSocket As Socket, ByVal sMessage As String) Handles mCommunicationSocket.Data_Recived
        'This is the command port data recived event
        'Examine the reply and examin the number

        ' Replies that arrive in one read are handled one at a time, in order.
        Dim FirstReply As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(sMessage, "^\d{3} [^\n]*\n", System.Text.RegularExpressions.RegexOptions.Multiline)
        If FirstReply.Success AndAlso FirstReply.Index + FirstReply.Length < sMessage.Length Then
            mCommunicationSocket_Data_Recived(oSocket, sMessage.Substring(0, FirstReply.Index + FirstReply.Length))
            mCommunicationSocket_Data_Recived(oSocket, sMessage.Substring(FirstReply.Index + FirstReply.Length))
            Exit Sub
        End If

        Dim sData() As String 'This will be our ftp status response - its multiline in nature

        'Cumulative Responses, each response ends with regex "\n{0,1}\d{3}?\s"
        sData = sMessage.Split(Chr(10))

        Dim sNumber As String 'This is the first 3 numbers of a message, each line has it's own response number

        'Get the last line, only the last line is examined
        If sMessage.Length > 2 Then
            ' Replies are split on LF, so a reply ending in a newline leaves an empty last
            ' element, and the element before it is the final reply line. This holds the whole
            ' line, not just the code.
            sNumber = sData(sData.Length - 2)
        Else
            sNumber = sData(0)
        End If

        Dim iNumber As Integer = Val(sNumber.Substring(0, 3))

        ' In a multi-line reply, the final line has a space after the three-digit code and the
        ' other lines have a hyphen. Any other line gets code 0 here, so no branch below acts on
        ' it.
        If sNumber.Substring(3, 1) <> " " Then
            iNumber = 0
        End If

        RaiseEvent Reply_Recived(sMessage)

        'We will process the reply information and preform actions based on the reply
        Select Case iNumber
            ' The data socket must already be connected by the 227 branch. That is why PASV is
            ' always queued before LIST, NLST, RETR or STOR.
            Case 125, 150 'Transfer Starting
                Select Case mLastCommand.Split()(0)
                    Case "NLST", "LIST"
                        mFileTransferSocket.Read(True)

                    Case "RETR"
                        ' mSize is the number of bytes still expected, already reduced by the
                        ' resume offset.
                        mFileTransferSocket.Read(mFileStream, mSize)

                    Case "STOR"
                        mFileTransferSocket.Send(mFileStream)

                End Select
            Case 213 'Status from the, for now a file size, but could be anything about a file
                'At this time the only thing we need information from is the file size but more options can be added
                mOffset = Val(sNumber.Substring(4)) 'No space
                mSize += mOffset
                ' An upload that resumes learns here how much the server holds: REST goes just
                ' ahead of its STOR, and the local file is read from that point.
                If mCommand.Count > 0 AndAlso CStr(mCommand.Item(1)).StartsWith("STOR") Then
                    mFileStream.Seek(mOffset, 0)
                    SendCommand("REST " & mOffset, True)
                End If
                'Response Recieve Context is not implimented, so we can send anything after this reply is recived
            Case 220 'Service Ready
                SendCommand("USER " & mRemoteUser, True)
            Case 230 'Logged in
                ' The guard stops a repeated 230 reply from running CWD again and raising LoggedIn
                ' twice.
                If mLoggedIn = False Then
                    mLoggedIn = True
                    ChangeDirectory(mRemotePath, True)
                    RaiseEvent LoggedIn()
                End If
            Case 227 'Moving to Passive mode
                'Move to passive mode and connect to the data socket
                Dim b1 As Integer = sNumber.IndexOf("(")
                Dim b2 As Integer = sNumber.IndexOf(")")
                Dim temp As String = sNumber.Substring(b1 + 1, b2 - b1 - 1)
                Dim elements() As String = temp.Split(","c)
                ' The reply must hold exactly six numeric, comma-separated fields between the
                ' first "(" and the first ")".
                If elements.Length <> 6 Then
                    Throw New System.IO.IOException("Malfomed PASV reply: " & sNumber)
                End If
                For i As Integer = 0 To 5
                    If Not IsNumeric(elements(i)) Then
                        Throw New System.IO.IOException("Malfomed PASV reply: " & sNumber)
                    End If
                Next
                'The data connection goes to the same host as the command connection, only the port is taken from the reply
                Dim remotePort As Integer = elements(4) * 256
                remotePort += elements(5)

                mFileTransferSocket = New Socket(mRemoteHost, remotePort, False)
                mFileTransferSocket.Connect()
            Case 331 'Gime some PASS text
                SendCommand("PASS " & mRemotePassword, True)
            Case 350 'Continue
            ' Select Case takes the first match, so 5xx must be tested before 4xx. A 5xx reply
            ' closes the command socket and the local file; a 4xx reply only clears the resume
            ' offset.
            Case Is >= 500 'ERROR CATCH ALL
                oSocket.Close()
                mLoggedIn = False
                If mFileStream IsNot Nothing Then mFileStream.Close()
            Case Is >= 400 'ERROR CATCH ALL
                mOffset = 0

        End Select

        'Send the next command if we have one waiting to be sent
        ' Every reply but a preliminary 1xx, whose command is still running, releases the queue
        ' and sends the next waiting command.
        If iNumber < 100 Or iNumber >= 200 Then mCommandReady = True
        SendCommand()

        'Start Reading Again also
        oSocket.Read()
    End Sub
    Private Sub mFileTransferSocket_Data_Recived(ByVal oSocket As Socket, ByVal sMessage As String) Handles mFileTransferSocket.Data_Recived
        'When we request a file listing in this method it was an LIST command
        Select Case mLastCommand.Split()(0)
            Case "NLST", "LIST"
                Try
                    Dim sChar As Char = vbLf
                    mMessage = sMessage
                    Dim sArray() As String = mMessage.Split(sChar)
                    ' The listing is taken from a single received message, and the data socket is
                    ' closed right after it.
                    mFileTransferSocket.Close()
                    RaiseEvent File_List(sArray)
                Catch
                End Try
        End Select

    End Sub
    ''' <summary>
    ''' Both the stream and the socket are set to Nothing, so each transfer must open new ones
    ''' through PASV and DownloadFile or UploadFile.
    ''' </summary>
    Private Sub mFileTransferSocket_Transfer_Complete(ByVal sMessage As String) Handles mFileTransferSocket.Transfer_Complete
        'When we tranfer a file and the tranfer complets close the file stream and socket

        mFileStream.Close()
        mFileTransferSocket.Close()
        mFileStream = Nothing
        mFileTransferSocket = Nothing

        RaiseEvent Transfer_Complete(sMessage)
    End Sub
End Class
End Namespace
