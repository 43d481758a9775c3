''' <summary>
''' On load, fills a two-column grid with name and value rows. It first clears the grid so that
''' reopening the form adds no duplicate rows. It then adds one row per entry in
''' MainFrm.xmlSettings.item, followed by the update-notice flag, the common application data folder
''' and strDataPath.
''' </summary>
Public Class FormDebug
    Private Sub FormDebug_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DataGridViewUserSettings.Rows.Clear()
        For Each s As KeyValuePair(Of String, String) In MainFrm.xmlSettings.item
            Me.DataGridViewUserSettings.Rows.Add("xml setting: " & s.Key,
                                                 s.Value)
        Next
        Me.DataGridViewUserSettings.Rows.Add("Update Notice", MainFrm.showUpdateNotice)
        Me.DataGridViewUserSettings.Rows.Add("Program Data Folder", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
        Me.DataGridViewUserSettings.Rows.Add("Data Path", strDataPath)
    End Sub
End Class
