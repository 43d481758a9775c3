Imports System.Threading

''' <summary>The shared memory block and the named system event.</summary>
Public Class SharedMemoryTests

    ''' <summary>
    ''' Two handles opened on one name must see the same 64-byte block, and the reading handle's
    ''' Name is the given name with "_mem" added.
    ''' </summary>
    <Fact>
    Public Sub MemoryMappedFileSharesTextByName()
        ' A fresh GUID in the name keeps this block apart from any other run's.
        Dim Name As String = "jalle-" & Guid.NewGuid().ToString("N")
        Using Writer As New JalleLor.Dortatro.IO.MemoryMappedFile(Name, 64), Reader As New JalleLor.Dortatro.IO.MemoryMappedFile(Name, 64)
            Assert.Equal(Name & "_mem", Reader.Name)
            Writer.Write("first, longer message")
            Writer.Write("second")
            Dim Text As String = Reader.ReadAllText()
            ' Write adds a null after its text and leaves the rest of the block alone: "second"
            ' plus its null covers the 7 characters of "first, ", so " longer message" loses only
            ' its leading space and keeps the null from the first write.
            Assert.StartsWith("second" & vbNullChar & "longer message" & vbNullChar, Text)
            ' ReadAllBytes gives the whole block, however little text has been written.
            Assert.Equal(64, Reader.ReadAllBytes().Length)
        End Using
    End Sub

    <Fact>
    Public Sub SystemEventReachesItsListener()
        Dim Name As String = "jalle-" & Guid.NewGuid().ToString("N")
        Dim Heard As New ManualResetEvent(False)
        Dim Handler As JalleLor.Dortatro.IO.SystemEvent.EventRecievedEventHandler = Sub(EventName As String)
                                                                                        ' Only this test's name sets the flag, so events
                                                                                        ' fired by other code do not count.
                                                                                        If EventName = Name Then Heard.Set()
                                                                                    End Sub
        AddHandler JalleLor.Dortatro.IO.SystemEvent.EventRecieved, Handler
        Try
            JalleLor.Dortatro.IO.SystemEvent.Set(Name)
            ' A Set before ListenForEvent must go unheard, so the 200 ms wait has to time out.
            Assert.False(Heard.WaitOne(200))
            JalleLor.Dortatro.IO.SystemEvent.ListenForEvent(Name)
            ' The listener may take a while to start, so Set is repeated up to 50 times, with up
            ' to 100 ms of waiting each time.
            For I As Integer = 1 To 50
                JalleLor.Dortatro.IO.SystemEvent.Set(Name)
                If Heard.WaitOne(100) Then Exit For
            Next
            Assert.True(Heard.WaitOne(0))
        Finally
            ' The event is Shared, so the handler is removed even when an assert fails; otherwise
            ' it would outlive the test.
            RemoveHandler JalleLor.Dortatro.IO.SystemEvent.EventRecieved, Handler
        End Try
    End Sub

End Class
