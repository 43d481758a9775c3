' Signals and waits on system-wide named handles, with a name N mapping to "N_event".
' ListenForEvent opens or creates an auto-reset handle on a pool thread and raises EventRecieved
' at each signal. Set signals only a handle that already exists, so a Set made before any listener
' exists is lost.
Namespace IO
    Public Class SystemEvent
        Public Shared Event EventRecieved(ByVal Name As String)
        Public Shared Sub [Set](ByVal EventName As String)
            Try
                ' A missing handle is ignored; other failures, such as denied rights, propagate.
                Using Handle As Threading.EventWaitHandle = Threading.EventWaitHandle.OpenExisting(EventName + "_event", Security.AccessControl.EventWaitHandleRights.FullControl)
                    Handle.Set()
                End Using
            Catch wai_ex As Threading.WaitHandleCannotBeOpenedException
                'This wait handle doesn't exist, don't do anything.
            End Try
        End Sub
        Public Shared Sub ListenForEvent(ByVal EventName As String)
            Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf ListenForEventThread), EventName)
        End Sub
        Private Shared Sub ListenForEventThread(ByVal Name As String)
            Dim Event1 As Threading.EventWaitHandle
            Try
                Event1 = Threading.EventWaitHandle.OpenExisting(Name & "_event", Security.AccessControl.EventWaitHandleRights.FullControl)
            Catch wai_ex As Threading.WaitHandleCannotBeOpenedException
                Event1 = New Threading.EventWaitHandle(False, Threading.EventResetMode.AutoReset, Name & "_event")
            End Try

            Do
                ' The loop never exits, so each listener holds a pool thread for good, and
                ' handlers run on it.
                If Event1.WaitOne(-1) Then
                    RaiseEvent EventRecieved(Name)
                End If
            Loop
        End Sub
    End Class
End Namespace
