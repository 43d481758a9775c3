Imports System.Net
Imports System.IO

Namespace IO

    Public Class FileDownload

        Public Delegate Sub ProgressEventHandler(ByVal KiloBytes As Integer)
        Public Shared Event Progress As ProgressEventHandler

        Public Shared Sub [Get](ByVal URL As String, ByVal SaveTo As String, Optional ByRef UserName As String = "",
                                Optional ByRef Password As String = "")

            Dim DestHttpWebRequest As HttpWebRequest = Nothing
            Dim mStream As Stream = Nothing
            Dim result As HttpWebResponse = Nothing

            ' DestHttpWebRequest is used just as a 
            ' HttpWebRequest type variable to make a method call. 
            Dim Buffer(4096) As [Byte]
            Dim FileStream As System.IO.FileStream = Nothing
            Dim MemStream As New System.IO.MemoryStream
            Dim BytesRead As Integer

            Try

                DestHttpWebRequest = CType(WebRequest.Create(URL), HttpWebRequest)

                If UserName.Length > 0 Then
                    DestHttpWebRequest.Credentials = New NetworkCredential(UserName, Password)
                End If

                ' DestHttpWebRequest is used just as a HttpWebRequest type var. 
                result = CType(DestHttpWebRequest.GetResponse(), HttpWebResponse)

                ' Streams the response from the webserver.  
                mStream = result.GetResponseStream()

                ' The output from the webrequest writes to the target file.
                FileStream = New System.IO.FileStream(SaveTo, FileMode.Create)

                Dim M As Double
                ' Writes the response to the FileStream
                Do
                    BytesRead = mStream.Read(Buffer, 0, Buffer.Length)
                    M = M + BytesRead
                    RaiseEvent Progress(CInt(M / 1024))
                    If BytesRead > 0 Then FileStream.Write(Buffer, 0, BytesRead)
                Loop While BytesRead > 0
                FileStream.Close()

            Catch ex As Exception

                Throw New Exception("Unable to download file: " & ex.Message)

            Finally

                Try
                    If FileStream IsNot Nothing Then FileStream.Close()
                    If mStream IsNot Nothing Then mStream.Close()
                    If result IsNot Nothing Then result.Close()
                Catch

                End Try

            End Try

        End Sub

    End Class

End Namespace
