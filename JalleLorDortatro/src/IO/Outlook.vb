' Drives the installed Outlook through COM interop to prepare a mail for the user. Send logs on to
' the MAPI namespace, creates a mail item with the given subject and attachment paths, and logs
' off. It opens the item on screen with Display rather than sending it. No recipients are set, so
' the user completes the mail.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Outlook
Imports System.Reflection
Namespace IO
Public Class Outlook
    Private mApplication As Microsoft.Office.Interop.Outlook.Application
    Public Sub New()
        mApplication = New Microsoft.Office.Interop.Outlook.Application
    End Sub
    Public Sub Send(Subject As String, ParamArray Attachments() As String)

        Dim oNamespace As Microsoft.Office.Interop.Outlook.NameSpace = mApplication.GetNamespace("MAPI")
        oNamespace.Logon(Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value)

        Dim oFolder As MAPIFolder = mApplication.GetNamespace("MAPI").GetDefaultFolder(OlDefaultFolders.olFolderDrafts)
        Dim oMsg As MailItem = mApplication.CreateItem(OlItemType.olMailItem)
        oMsg.Subject = Subject
        For Each Attachment As String In Attachments
            oMsg.Attachments.Add(Attachment, , , )
        Next
        oMsg.Display()
        mApplication.GetNamespace("MAPI").Logoff()

    End Sub

End Class
End Namespace
