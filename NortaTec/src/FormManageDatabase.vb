' Gives the user four operations on the NortaTec.mdb file kept in the data folder: import a chosen
' .mdb over it, delete it so a fresh one is made on restart, export a copy of it, or compact it.
' Each operation first closes Coildb and clears CoilsRan. Import, clear and export then copy the
' current file into a timestamped folder through CreateBackup before doing their own file work.
' Every confirmed operation, whether it succeeds or throws, ends in Application.Restart, so none
' of them returns to the running form with the connection closed.
Imports System.IO

Public Class FormManageDatabase
    ''' <summary>
    ''' These three constants build both the live file name (databaseName + databaseExtension gives
    ''' NortaTec.mdb) and the dialog filters. Paths are made by plain concatenation onto
    ''' strDataPath, so strDataPath must end with a directory separator.
    ''' </summary>
    Private Const databaseName = "NortaTec"
    Private Const databaseExtension = ".mdb"
    Private Const databaseFileType = "Microsoft Access Database"

    Private Sub ButtonImportDatabase_Click(sender As System.Object, e As System.EventArgs) Handles ButtonImportDatabase.Click
        Try
            ' Any exception from here down lands in the Catch and still restarts, including one
            ' from the dialog, the backup or the copy.
            Dim OpenFileDialogImportDatabase As OpenFileDialog = New OpenFileDialog()
            With OpenFileDialogImportDatabase
                .Title = "Select database to import."
                ' The filter follows the "description|pattern" form. The label names NortaTec.mdb,
                ' but the pattern accepts any .mdb file.
                .Filter = databaseFileType + " " + "(" + databaseName + databaseExtension + ")|*" + databaseExtension
                .FilterIndex = 1
                .RestoreDirectory = True
                .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End With

            ' Two confirmations are needed: OK in the file dialog, then OK on the overwrite
            ' prompt. Cancelling either one leaves the database open and untouched.
            Dim dialogResult As DialogResult = OpenFileDialogImportDatabase.ShowDialog()
            If dialogResult = DialogResult.OK Then
                dialogResult = MessageBox.Show("Are you sure you want to overwrite the current database with the information from the imported database?", "Overwrite Jobs Database", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                If dialogResult = DialogResult.OK Then
                    If Coildb IsNot Nothing Then
                        Coildb.Close()
                        ' Closed, it must not be written again: Mono clears the circuit grid's selection
                        ' while the restart disposes the form, which would rerun the coil.
                        CoilsRan = False
                    End If
                    ' The backup is taken before CopyDatabase, so the backup folder holds the
                    ' database as it was before the import.
                    CreateBackup()
                    ' CopyDatabase returns a Boolean. Either outcome leads to the same restart,
                    ' and only the message differs.
                    If MainFrm.CopyDatabase(OpenFileDialogImportDatabase.FileName, strDataPath + databaseName + databaseExtension, True) Then
                        MessageBox.Show("The database was imported successfully. The program will now restart.", "Database Import Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("There was a problem importing the database. The program will now restart.", "Database Import Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    Application.Restart()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("There was a problem with trying to import the database. Please make sure the database file is not corrupt and that you have Administrator privileges for this user account. The program will now restart.", "Database Import Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Application.Restart()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the database by deleting the file after backing it up. No new file is created here;
    ''' the message tells the user that the restarted program creates it.
    ''' </summary>
    Private Sub ButtonClearDatabase_Click(sender As System.Object, e As System.EventArgs) Handles ButtonClearDatabase.Click
        Try
            Dim dialogResult As DialogResult = MessageBox.Show("Are you sure you want to delete the current database of saved jobs and create a new empty database?", "Recreate database", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If dialogResult = DialogResult.OK Then
                If Coildb IsNot Nothing Then
                    Coildb.Close()
                    CoilsRan = False
                End If
                CreateBackup()
                ' File.Delete does not throw when the file is absent, so clearing a database that
                ' is already missing still reports success.
                File.Delete(strDataPath + databaseName + databaseExtension)
                MessageBox.Show("The database was removed successfully. The program will now restart and create a new database.", "Database Recreate Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Application.Restart()
            End If
        Catch ex As Exception
            MessageBox.Show("There was a problem with trying to recreate the database. Please make sure the database file is not corrupt and that you have Administrator privileges for this user account. The program will now restart.", "Database Recreate Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Application.Restart()
        End Try
    End Sub

    Private Sub ButtonExportDatabase_Click(sender As System.Object, e As System.EventArgs) Handles ButtonExportDatabase.Click
        Try
            Dim SaveFileDialogExportDatabase As SaveFileDialog = New SaveFileDialog
            With SaveFileDialogExportDatabase
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                .FileName = databaseName
                .Filter = databaseFileType + " " + "(" + "*" + databaseExtension + ")|" + "*" + databaseExtension
                .RestoreDirectory = True
            End With

            Dim dialogResult As DialogResult = SaveFileDialogExportDatabase.ShowDialog()
            If dialogResult = DialogResult.OK Then
                ' Export only reads the live file, yet like the other operations it still closes
                ' Coildb, takes a backup and restarts.
                If Coildb IsNot Nothing Then
                    Coildb.Close()
                    CoilsRan = False
                End If
                CreateBackup()
                ' The arguments are the reverse of the import call: the live file is the source
                ' and the chosen path is the destination.
                If MainFrm.CopyDatabase(strDataPath + databaseName + databaseExtension, SaveFileDialogExportDatabase.FileName, True) Then
                    MessageBox.Show("The export was successful. The program will now restart.", "Database Export Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("There was a problem exporting the database. The program will now restart.", "Database Export Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Application.Restart()
            End If

        Catch ex As Exception
            MessageBox.Show("There was a problem with trying to export a copy of the database. Try running the program as an Administrator.", "Database Export Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Application.Restart()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the backup folder name from the current time as month-day-year_hour-minute-second
    ''' with no zero padding, so a backup taken at 9:05:07 in the morning has a name ending in
    ''' _9-5-7.
    ''' </summary>
    Private Function GetBackupFolderDate() As String
        Return Now.Month & "-" & Now.Day & "-" & Now.Year & "_" & Now.Hour & "-" & Now.Minute & "-" & Now.Second
    End Function

    ''' <summary>
    ''' Creates the timestamped folder under strDataPath and copies the live database into it under
    ''' the same file name. It passes False as CopyDatabase's third argument, where import and
    ''' export pass True.
    ''' </summary>
    Private Function CreateBackup() As Boolean
        Dim backupFolder As String = GetBackupFolderDate()
        ' Directory.CreateDirectory returns without error if the folder already exists, so two
        ' backups in the same second share one folder.
        Directory.CreateDirectory(strDataPath + backupFolder)
        MainFrm.CopyDatabase(strDataPath + databaseName + databaseExtension, strDataPath + backupFolder + Path.DirectorySeparatorChar + databaseName + databaseExtension, False)
    End Function

    Private Sub ButtonCompactDatabase_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCompactDatabase.Click
        Try
            ' Unlike the other operations, compaction takes no backup; it only closes Coildb
            ' before working on the file.
            Dim dialogResult As DialogResult = MessageBox.Show("Do you want to compact the database to fix any issues?", "Compact Database", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If dialogResult = DialogResult.OK Then
                ' If the file is missing, the compaction is skipped, but the success message and
                ' the restart still follow.
                If File.Exists(strDataPath + databaseName + databaseExtension) Then
                    If Coildb IsNot Nothing Then
                        Coildb.Close()
                        CoilsRan = False
                    End If
                    ' DAO CompactDatabase cannot compact a file in place, so it writes to a
                    ' separate NortaTecCompact.mdb that then replaces the original. The file must
                    ' already be closed when it runs.
                    DAODBEngine_definst.CompactDatabase(strDataPath + databaseName + databaseExtension, strDataPath + databaseName + "Compact" + databaseExtension, , , )
                    ' The original must be deleted first because File.Copy, called without an
                    ' overwrite argument, throws when the destination exists.
                    If File.Exists(strDataPath + databaseName + databaseExtension) Then
                        File.Delete(strDataPath + databaseName + databaseExtension)
                    End If
                    ' Because the file is copied and then deleted rather than moved, the compacted
                    ' data still exists in NortaTecCompact.mdb until the final step.
                    File.Copy(strDataPath + databaseName + "Compact" + databaseExtension, strDataPath + databaseName + databaseExtension)
                    File.Delete(strDataPath + databaseName + "Compact" + databaseExtension)
                End If
                MessageBox.Show("The compact was successful. The program will now restart.", "Database Compact Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Application.Restart()
            End If

        Catch ex As Exception
            MessageBox.Show("There was a problem with trying to compact the database. Try running the program as an Administrator or clearing the database.", "Database Compact Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Application.Restart()
        End Try
    End Sub
End Class
