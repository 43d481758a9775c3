' Sends and receives UDP datagrams as ASCII text through shared state. Listen stores the port and
' a running flag, then starts a background thread that binds to that port and raises
' MessageRecived for each datagram. StopListening clears the flag.
Imports System.Net.Sockets
Imports System.Net
Imports System.Threading
Imports System.Text

Namespace IO
    Public Class UDP
        Private Shared mListening As Boolean
        Private Shared mPort As Integer
        Public Shared Event MessageRecived(ByVal Message As String)
        Public Shared Sub Send(ByVal Message As String, ByVal ToIP As String, ByVal ToPort As Integer)
            Dim IP As IPAddress = IPAddress.Parse(ToIP)
            Dim UDPSock As New System.Net.Sockets.Socket(IP.AddressFamily, SocketType.Dgram, ProtocolType.Udp)
            ' ASCII encoding turns characters outside that range into "?".
            Dim SendBuf() As Byte = Encoding.ASCII.GetBytes(Message)
            Dim ep As IPEndPoint = New IPEndPoint(IP, ToPort)
            UDPSock.SendTo(SendBuf, ep)
        End Sub
        Public Shared Sub Listen(ByVal Port As Integer)
            mListening = True
            mPort = Port

            Dim ListenThread As New Thread(AddressOf Listener)
            ListenThread.Name = "ListenThread"
            ListenThread.IsBackground = True
            ListenThread.Start()
        End Sub
        Private Shared Sub Listener()
            Dim listener As New UdpClient(mPort)
            Dim ipep As New IPEndPoint(IPAddress.Any, mPort)

            While mListening = True
                ' Receive blocks, so a cleared flag takes effect only after the next datagram
                ' arrives. Handlers run on this thread.
                Dim recveived() As Byte = listener.Receive(ipep)
                Dim IcomeMessage As String = Encoding.ASCII.GetString(recveived, 0, recveived.Length)

                RaiseEvent MessageRecived(IcomeMessage)
            End While
            listener.Close()
        End Sub
        Public Shared Sub StopListening()
            mListening = False
        End Sub
    End Class
End Namespace
