' Wraps a TCP socket to exchange ASCII text and stream files with a remote host. The outer class
' either adopts a socket that is already connected or resolves a host name and connects itself.
' Text is sent synchronously and received on a background thread, which gathers 512-byte blocks
' and raises Data_Recived with the whole string. File transfers go to the nested Stream class,
' which runs them on thread-pool workers; its Transfer_Complete is turned by the outer class into
' either Transfer_Complete or Close followed by Closed. AutoResetEvents let a caller choose to
' block until a worker finishes.
Imports System.Net, System.Net.Sockets
Imports System.ComponentModel

Namespace IO
Public Class Socket

    Private mSocket As System.Net.Sockets.Socket
    ''' <summary>
    ''' Starts signalled, so Read with Wait False passes WaitOne at once; Read(True) resets it, and
    ''' ReadSocket's Set releases the caller.
    ''' </summary>
    Private mReadWait As New Threading.AutoResetEvent(True)

    Private WithEvents mStream As Stream

    Private mRemoteHost As String
    Private mRemotePort As Integer
    Private mConnected As Boolean
    Private mReading As Boolean
    ''' <summary>
    ''' Only the host/port constructor assigns this, so an adopted socket keeps True.
    ''' </summary>
    Private mAutoReconnect As Boolean = True
    Private Const BLOCK_SIZE As Integer = 512
    Private mBuffer(BLOCK_SIZE - 1) As Byte
    Private ASCII As System.Text.Encoding = System.Text.Encoding.ASCII

    Public Sub New(ByVal RemoteHost As String, ByVal RemotePort As Integer, ByVal AutoReconnect As Boolean)

        mRemoteHost = RemoteHost
        mRemotePort = RemotePort
        mAutoReconnect = AutoReconnect

    End Sub

    Public Sub New(ByVal Socket As System.Net.Sockets.Socket)

        mSocket = Socket
        mConnected = True
        mStream = New Stream(mSocket)
        RaiseEvent Connection_Established()

    End Sub


    Public ReadOnly Property Connected() As Boolean

        Get
            Return mConnected
        End Get

    End Property

    Public Property AutoReconnect() As Boolean

        Get
            Return mAutoReconnect
        End Get

        Set(ByVal value As Boolean)
            mAutoReconnect = value
        End Set

    End Property

    ''' <summary>
    ''' The Nothing and -1 defaults mean "keep the stored value", so Connect() reconnects to the
    ''' last host and port; Close runs first to release any earlier socket.
    ''' </summary>
    Public Sub Connect(Optional ByVal RemoteHost As String = Nothing, Optional ByVal RemotePort As Integer = -1)

        If RemoteHost IsNot Nothing Then mRemoteHost = RemoteHost
        If RemotePort <> -1 Then mRemotePort = RemotePort

        Close()

        ' Only the first DNS address is tried, and the socket's address family is taken from that
        ' address.
        Dim mRemoteEndpoint As New System.Net.IPEndPoint(System.Net.Dns.GetHostEntry(mRemoteHost).AddressList(0), mRemotePort)
        mSocket = New System.Net.Sockets.Socket(mRemoteEndpoint.AddressFamily, SocketType.Stream, ProtocolType.Tcp)

        Try
            mSocket.Connect(mRemoteEndpoint)
        Catch ex As Exception
            mConnected = False
            ' The failure reaches the caller as an IOException; mStream keeps whatever it held
            ' before.
            Throw New System.IO.IOException("Can't connect to remote server at: " & mRemoteHost & ":" & mRemotePort & vbLf & "Extended Information: " & ex.Message)
        End Try

        mConnected = True
        ' A new Stream is built for each connection because Stream keeps the socket it was given
        ' at construction.
        mStream = New Stream(mSocket)
        RaiseEvent Connection_Established()

    End Sub

    ''' <summary>
    ''' Can be called repeatedly; errors from closing are swallowed, and Connected becomes False
    ''' even when there was no socket.
    ''' </summary>
    Public Sub Close()

        If mSocket IsNot Nothing Then
            Try
                mSocket.Close()
            Catch
            End Try
            mSocket = Nothing
            GC.Collect()
        End If
        mConnected = False

    End Sub

    ''' <summary>
    ''' A failing reconnect throws to the caller, but a failing send closes the socket and raises
    ''' Closed instead of throwing. Characters outside ASCII are encoded as '?'.
    ''' </summary>
    Public Sub Send(ByVal Message As String)

        If (Not Connected) And AutoReconnect Then
            Connect()
        End If

        Dim mBytes() As Byte

        Try
            mBytes = ASCII.GetBytes(Message)
            mSocket.Send(mBytes, mBytes.Length, Nothing)
        Catch ex As Exception
            Close()
            RaiseEvent Closed("Can't send data to remote server at: " & mRemoteHost & ":" & mRemotePort & vbLf & "Extended Information: " & ex.Message)
        End Try

    End Sub

    Public Sub Send(ByVal File As System.IO.FileStream, Optional ByVal Wait As Boolean = False)

        mStream.Send(File, Wait)

    End Sub

    ''' <summary>
    ''' A Read while one is already running returns at once. The text arrives through Data_Recived,
    ''' not as a return value.
    ''' </summary>
    Public Sub Read(Optional ByVal Wait As Boolean = False)

        If Not mReading Then
            mReading = True
            If Wait Then mReadWait.Reset()
            Dim mThread As New Threading.Thread(AddressOf ReadSocket)
            mThread.Name = "ReadSocket Thread"
            mThread.IsBackground = True
            mThread.Start()
            ' The 4000 ms cap releases a Wait True caller after four seconds even if no data has
            ' come.
            mReadWait.WaitOne(4000, False)
        End If

    End Sub

    ''' <summary>
    ''' Size is only used by Download, to decide whether to keep waiting after a short block and
    ''' whether an empty transfer is an error.
    ''' </summary>
    Public Sub Read(ByVal File As System.IO.FileStream, ByVal Size As Integer, Optional ByVal Wait As Boolean = False)

        mStream.Size = Size
        mStream.Read(File, Wait)

    End Sub

    ''' <summary>
    ''' A Receive returning fewer than 512 bytes marks the end of a message: a 1200-byte message
    ''' that has fully arrived reads as 512, 512, 176 and then stops. The 10 ms sleep gives
    ''' following data a moment to arrive.
    ''' </summary>
    Private Sub ReadSocket()

        Dim mDataRead As Integer
        Dim mCurrentDataRead As Integer
        Dim OutString As String = ""

        Do
            Try
                Array.Clear(mBuffer, Nothing, BLOCK_SIZE - 1)
                mCurrentDataRead = mSocket.Receive(mBuffer, mBuffer.Length, Nothing)
                mDataRead += mCurrentDataRead
            Catch ex As Exception
                Close()
                mReading = False
                RaiseEvent Closed("Can't read data from remote server at: " & mRemoteHost & ":" & mRemotePort & vbLf & "Extended Information: " & ex.Message)
                Exit Sub
            End Try

            OutString += ASCII.GetString(mBuffer, 0, mCurrentDataRead)
            System.Threading.Thread.Sleep(10)
        Loop While mCurrentDataRead >= mBuffer.Length

        mReading = False
        mReadWait.Set()

        ' A total of zero bytes means Receive returned 0 on its first call, which is how a peer's
        ' orderly shutdown appears, so it is handled as a disconnect.
        If mDataRead > 0 Then
            RaiseEvent Data_Recived(Me, OutString)
        Else
            Close()
            RaiseEvent Closed("Can't read data from remote server at: " & mRemoteHost & ":" & mRemotePort & vbLf & "Extended Information: N/A")
        End If

    End Sub

    Public Event Closed(ByVal Reason As String)
    Public Event Connection_Established()
    Public Event Transfer_Complete(ByVal Message As String)
    Public Event Data_Recived(ByVal Socket As Socket, ByVal Message As String)

    Private Sub mStream_Transfer_Complete(ByVal Stream As Stream, ByVal [Error] As Boolean, ByVal Message As String) Handles mStream.Transfer_Complete

        If [Error] Then
            ' This is raised on the worker thread that ran the transfer, not on the thread that
            ' called Send or Read.
            Close()
            RaiseEvent Closed(Message)
        Else
            RaiseEvent Transfer_Complete(Message)
        End If

    End Sub

    ''' <summary>
    ''' mWait is shared by Send and Read, while mSending and mReading each stop a second transfer of
    ''' the same kind.
    ''' </summary>
    Friend Class Stream

        Private mSocket As System.Net.Sockets.Socket
        Private mWait As New Threading.AutoResetEvent(True)
        Private mSize As Integer
        Private mSending As Boolean
        Private mReading As Boolean
        Private Const BLOCK_SIZE As Integer = 512
        Private mBuffer(BLOCK_SIZE - 1) As Byte

        Public Sub New(ByVal Socket As System.Net.Sockets.Socket)

            mSocket = Socket

        End Sub

        Public Property Size() As Integer

            Get
                Return mSize
            End Get

            Set(ByVal value As Integer)
                mSize = value
            End Set

        End Property

        ''' <summary>
        ''' A send already in progress makes this return without doing anything. With Wait True the
        ''' caller blocks, with no timeout, until Upload sets mWait.
        ''' </summary>
        Public Sub Send(ByVal File As System.IO.FileStream, Optional ByVal Wait As Boolean = False)

            If Not mSending Then
                mSending = True
                If Wait Then mWait.Reset()
                Threading.ThreadPool.QueueUserWorkItem(AddressOf Upload, File)
                mWait.WaitOne()
            End If

        End Sub

        ''' <summary>
        ''' Reads the file from its current position in 512-byte chunks until File.Read returns 0: a
        ''' 1300-byte file goes out as 512, 512, 276 and reports 1300 bytes. The flag and the wait
        ''' handle are released before the event, so a handler can start another transfer.
        ''' </summary>
        Public Sub Upload(ByVal Source As Object)

            Dim File As System.IO.FileStream = CType(Source, System.IO.FileStream)
            Dim mDataRead As Integer
            Dim mCurrentData As Integer

            Try
                mCurrentData = File.Read(mBuffer, 0, mBuffer.Length)
                mDataRead += mCurrentData
                While mCurrentData > 0
                    mSocket.Send(mBuffer, mCurrentData, Nothing)
                    mCurrentData = File.Read(mBuffer, 0, mBuffer.Length)
                    mDataRead += mCurrentData
                End While
                mSending = False
                mWait.Set()
                RaiseEvent Transfer_Complete(Me, False, "The upload completed sucessfully. " & mDataRead & " bytes uploaded.")
            Catch ex As Exception
                mSending = False
                mWait.Set()
                RaiseEvent Transfer_Complete(Me, True, ex.Message)
            End Try

        End Sub

        Public Sub Read(ByVal File As System.IO.FileStream, Optional ByVal Wait As Boolean = False)

            If Not mReading Then
                mReading = True
                If Wait Then mWait.Reset()
                Threading.ThreadPool.QueueUserWorkItem(AddressOf Download, File)
                mWait.WaitOne()
            End If

        End Sub

        ''' <summary>
        ''' Writes each received block to the file as it arrives, in the same 512-byte blocks as
        ''' ReadSocket.
        ''' </summary>
        Private Sub Download(ByVal Source As Object)

            Dim File As System.IO.FileStream = CType(Source, System.IO.FileStream)
            Dim mDataRead As Integer
            Dim mCurrentDataRead As Integer

            Do
                Try
                    Array.Clear(mBuffer, Nothing, BLOCK_SIZE - 1)
                    mCurrentDataRead = mSocket.Receive(mBuffer, mBuffer.Length, Nothing)
                    mDataRead += mCurrentDataRead
                Catch ex As Exception
                    mReading = False
                    mWait.Set()
                    RaiseEvent Transfer_Complete(Me, True, ex.Message)
                    Exit Sub
                End Try
                File.Write(mBuffer, 0, mCurrentDataRead)
                ' After a short block, if the total differs from Size, it polls every 125 ms for
                ' up to 480 rounds (about 60 s) until more data is available. With Size 1000,
                ' blocks of 512 then 300 give 812, so it waits.
                If mCurrentDataRead < mBuffer.Length Then
                    If mDataRead <> mSize Then
                        Dim i As Integer = 0
                        Do
                            i += 1
                            Console.WriteLine("Transfered so far (" & mDataRead & ") of (" & mSize & ")...")
                            System.Threading.Thread.Sleep(125)
                        Loop While i < 480 And mSocket.Available = 0
                    Else
                        Console.WriteLine("Finished, (" & mDataRead & ") Transfered...")
                    End If
                    ' Stops only when nothing is pending; otherwise the loop reads again.
                    If mSocket.Available = 0 Then
                        Exit Do
                    End If
                End If
            Loop

            mReading = False
            mWait.Set()
            If mDataRead > 0 Then
                RaiseEvent Transfer_Complete(Me, False, "The download completed sucessfully. " & mDataRead & " bytes downloaded.")
            Else
                ' An Integer used as a condition is True when nonzero, so an expected size with no
                ' data is an error, and Size 0 counts as success.
                If mSize Then
                    RaiseEvent Transfer_Complete(Me, True, "No data was avaliable. " & mDataRead & " bytes downloaded.")
                Else
                    RaiseEvent Transfer_Complete(Me, False, "No download nessisary. " & mDataRead & " bytes downloaded.")
                End If
            End If

        End Sub

        Event Transfer_Complete(ByVal Stream As Stream, ByVal [Error] As Boolean, ByVal Message As String)

    End Class

End Class
End Namespace
