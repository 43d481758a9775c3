' Sends one plain mail through an SMTP relay with System.Net.Mail. It adds any CC addresses and
' each listed attachment whose file exists. On Windows NT the client uses the logged-on user's
' default credentials. Errors from the send itself are caught and shown in a message box instead
' of being thrown.
Imports System.IO
Imports System.Net.Mail

Namespace IO
Public Class NETMail
    Public Shared Sub Send(ByVal mailTo As String, ByVal mailSubject As String, ByVal mailMessage As String, Optional ByVal mailFrom As String = "sender@company.example", Optional ByVal MailServer As String = "relay.company.example", Optional ByVal mailCC As List(Of String) = Nothing, Optional ByVal Attachments As List(Of String) = Nothing)

        Dim mailing As New MailMessage(mailFrom, mailTo, mailSubject, mailMessage)
        If Not mailCC Is Nothing Then
            For Each cc As String In mailCC
                mailing.CC.Add(cc)
            Next ' cc As String
        End If

        If Not Attachments Is Nothing Then
            For Each tFile As String In Attachments
                ' Paths that do not exist are skipped without notice.
                If File.Exists(tFile) Then
                    Dim tAttach As New Attachment(tFile)
                    mailing.Attachments.Add(tAttach)
                End If
            Next
        End If

        Dim netMailSender As New SmtpClient(MailServer)
        ' Mono has no default (Windows) credentials to send; there the mail goes without them.
        If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then netMailSender.UseDefaultCredentials = True
        Try
            ' Add a notification just to make sure it goes to default outlook
            If Not mailFrom = "sender@company.example" Then
                mailing.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
            End If
            netMailSender.Send(mailing)
        Catch ex As Exception
            MsgBox("Error sending email")
        End Try
    End Sub

End Class
End Namespace
