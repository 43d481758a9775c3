' Shares a fixed-size block of memory between processes under a common name, with a named
' auto-reset event acting as a cross-process lock. The constructor opens or creates both the event
' and the map from the same base name. ReadAllBytes and Write each wait for the event, work on the
' map through a short-lived view accessor, and set the event again in Finally, so one reader or
' writer runs at a time. The text methods use ASCII, and Dispose releases the map and the event.
Namespace IO
Public Class MemoryMappedFile
    Implements IDisposable

    Private mMemoryMappedFile As System.IO.MemoryMappedFiles.MemoryMappedFile
    Private mNotInUseEvent As System.Threading.EventWaitHandle
    Private mSize As Long
    Private mName As String
    Public ReadOnly Property Name() As String
        Get
            ' Processes that pass the same Name share both the map and the event
            ' "<Name>_mem_NotInUseEvent".
            Return mName & "_mem"
        End Get
    End Property
    Public ReadOnly Property Size() As Long
        Get
            Return mSize
        End Get
    End Property

    Sub New(ByVal Name As String, ByVal Size As Long)
        mName = Name
        mSize = Size

        Try
            ' Opening an existing event lets a second process share the first one's lock. A newly
            ' created event starts signalled, so the first caller is not blocked.
            mNotInUseEvent = System.Threading.EventWaitHandle.OpenExisting(Me.Name & "_NotInUseEvent", Security.AccessControl.EventWaitHandleRights.FullControl)
        Catch ex As Threading.WaitHandleCannotBeOpenedException
            mNotInUseEvent = New System.Threading.EventWaitHandle(True, Threading.EventResetMode.AutoReset, Me.Name & "_NotInUseEvent")
        End Try

        mMemoryMappedFile = System.IO.MemoryMappedFiles.MemoryMappedFile.CreateOrOpen(Me.Name, mSize)
    End Sub
    Public Function ReadAllBytes() As Byte()
        Dim tBytes As Byte() = Nothing

        If mNotInUseEvent.WaitOne = True Then
            mNotInUseEvent.Reset()
            Try
                ' The whole Size is always read. After writing "Hi", ReadAllText returns "Hi", a
                ' null, and whatever bytes follow in the map.
                Dim tCurrentBytes(CInt(mSize) - 1) As Byte
                Using mma As System.IO.MemoryMappedFiles.MemoryMappedViewAccessor = mMemoryMappedFile.CreateViewAccessor(0, mSize, System.IO.MemoryMappedFiles.MemoryMappedFileAccess.Read)
                    mma.ReadArray(Of Byte)(0, tCurrentBytes, 0, tCurrentBytes.Length)
                    tBytes = tCurrentBytes
                End Using
            Finally
                mNotInUseEvent.Set()
            End Try
        End If
        Return tBytes
    End Function
    Public Function ReadAllText() As String
        Return System.Text.Encoding.ASCII.GetString(ReadAllBytes)
    End Function

    Public Sub Write(ByVal Bytes() As Byte)
        If mNotInUseEvent.WaitOne = True Then
            mNotInUseEvent.Reset()
            Try
                Using mma As System.IO.MemoryMappedFiles.MemoryMappedViewAccessor = mMemoryMappedFile.CreateViewAccessor(0, Bytes.Length, System.IO.MemoryMappedFiles.MemoryMappedFileAccess.Write)
                    mma.WriteArray(Of Byte)(0, Bytes, 0, Bytes.Length)
                End Using
            Finally
                mNotInUseEvent.Set()
            End Try
        End If
    End Sub

    Public Sub Write(ByVal Text As String)
        ' The trailing null marks where the text ends, so "Hi" becomes three bytes. Characters
        ' outside ASCII are written as '?'.
        Write(System.Text.Encoding.ASCII.GetBytes(Text & Chr(0)))
    End Sub

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                mMemoryMappedFile.Dispose()
                mNotInUseEvent.Close()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
