' Stands in for Microsoft.Office.Interop.Outlook (Outlook's COM interop, not available on Linux).
' Only the members JalleLor.Dortatro's IO.Outlook calls: Display writes the draft as an .eml file
' (subject and attachments) in the drafts folder and hands it to the desktop's mail program.
Imports System.IO
Imports System.Net.Mail

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlDefaultFolders
        olFolderDrafts = 16
    End Enum

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Class Application
        ''' <summary>Where drafts are written: $OUTLOOK_DRAFTS, else ~/Drafts.</summary>
        Friend Shared ReadOnly DraftsPath As String = If(Environment.GetEnvironmentVariable("OUTLOOK_DRAFTS"),
            Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Drafts"))

        Public Function GetNamespace(Type As String) As [NameSpace]
            Return New [NameSpace]()
        End Function

        ''' <summary>
        ''' Ignores ItemType and always gives a MailItem, whereas Outlook creates an item of the
        ''' requested type.
        ''' </summary>
        Public Function CreateItem(ItemType As OlItemType) As Object
            Return New MailItem()
        End Function
    End Class

    Public Class [NameSpace]
        ''' <summary>
        ''' Empty here, unlike Outlook, where Logon signs in to a MAPI profile.
        ''' </summary>
        Public Sub Logon(Optional Profile As Object = Nothing, Optional Password As Object = Nothing,
                         Optional ShowDialog As Object = Nothing, Optional NewSession As Object = Nothing)
        End Sub

        Public Sub Logoff()
        End Sub

        ''' <summary>
        ''' Ignores Folder and returns an empty MAPIFolder, whereas Outlook returns the default
        ''' folder asked for.
        ''' </summary>
        Public Function GetDefaultFolder(Folder As OlDefaultFolders) As MAPIFolder
            Return New MAPIFolder()
        End Function
    End Class

    Public Class MAPIFolder
    End Class

    Public Class Attachments
        Friend ReadOnly Files As New List(Of String)

        Public Function Add(Source As Object, Optional Type As Object = Nothing, Optional Position As Object = Nothing,
                            Optional DisplayName As Object = Nothing) As Object
            Files.Add(CStr(Source))
            Return Source
        End Function
    End Class

    Public Class MailItem
        Public Property Subject As String = ""
        Public ReadOnly Property Attachments As New Attachments()

        ''' <summary>Writes the draft (no recipient) as an .eml file and opens it with xdg-open when there is one.</summary>
        Public Sub Display(Optional Modal As Object = Nothing)
            Directory.CreateDirectory(Application.DraftsPath)
            Dim FileName As String = Nothing
            Using Msg As New MailMessage()
                Msg.From = New MailAddress(Environment.UserName & "@localhost")
                Msg.Subject = Subject
                Msg.Body = ""
                Msg.Headers.Add("X-Unsent", "1")
                For Each F As String In Attachments.Files
                    Msg.Attachments.Add(New Attachment(F))
                Next
                Using Client As New SmtpClient()
                    Client.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                    Client.PickupDirectoryLocation = Application.DraftsPath
                    Dim Before As New HashSet(Of String)(Directory.GetFiles(Application.DraftsPath, "*.eml"))
                    Client.Send(Msg)
                    For Each F As String In Directory.GetFiles(Application.DraftsPath, "*.eml")
                        If Not Before.Contains(F) Then FileName = F
                    Next
                End Using
            End Using
            If FileName IsNot Nothing AndAlso File.Exists("/usr/bin/xdg-open") AndAlso Environment.GetEnvironmentVariable("DISPLAY") IsNot Nothing Then
                Process.Start("/usr/bin/xdg-open", """" & FileName & """")
            End If
        End Sub
    End Class

End Namespace
