Friend Module DatabaseForms
    ''' <summary>
    ''' Tools > Manage Database: the button on its tab, with the windows it opens answered in turn.
    ''' Each action ends in Application.Restart, which needs an entry assembly, and the test
    ''' runner's domain has none: it throws, the handler's Catch tells of an error and restarts
    ''' again, and that throw ends the click. The restart is then done as Mono does it (forms closed
    ''' by Application.Exit, which raises no FormClosed) and the program is started again on the
    ''' same data folder.
    ''' </summary>
    Sub Manage(button As Func(Of FormManageDatabase, Button), ParamArray answers As Action(Of Form)())
        Dim home As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Dim clicks As New List(Of Action(Of Form))
        clicks.Add(Sub(form As Form)
                       Dim manage As FormManageDatabase = Assert.IsType(Of FormManageDatabase)(form)
                       manage.TabControlManageDatabase.SelectedTab = CType(button(manage).Parent, TabPage)
                       Assert.Throws(Of NotSupportedException)(Sub() button(manage).PerformClick())
                       manage.Close()
                   End Sub)
        clicks.AddRange(answers)
        clicks.Add(Sub(box As Form)
                       Assert.EndsWith("Error", box.Text)
                       box.DialogResult = DialogResult.OK
                   End Sub)
        Answer(Sub() Main.ManageDatabaseToolStripMenuItem.PerformClick(), clicks.ToArray)
        Run(Sub() Application.Exit())
        bolLoadflag = False
        StartFresh(home)
    End Sub

    ''' <summary>The file dialog's answer: the file's full name typed in, then Open or Save.</summary>
    Function FileNamed(file As String) As Action(Of Form)
        Return Sub(dialog As Form)
                   dialog.Controls.OfType(Of ComboBox).Where(Function(box) box.GetType Is GetType(ComboBox)).OrderBy(Function(box) box.Top).First.Text = file
                   dialog.AcceptButton.PerformClick()
               End Sub
    End Function

    ''' <summary>The names of the jobs a database file holds, in ordinal order.</summary>
    Function Jobs(file As String) As String()
        Dim db As DAO.Database = DAODatabase.DAODBEngine_definst.OpenDatabase(file)
        Dim rs As DAO.Recordset = db.OpenRecordset("SELECT DISTINCT JobName FROM CoilJobs")
        Dim names As New List(Of String)
        Do Until rs.EOF
            names.Add(rs.Fields("JobName").Value)
            rs.MoveNext()
        Loop
        db.Close()
        Return names.OrderBy(Function(name) name, StringComparer.Ordinal).ToArray
    End Function

    ''' <summary>The copies of the database kept in the dated backup folders.</summary>
    Function Backups(data As String) As String()
        Return Directory.GetDirectories(data).Select(Function(folder) Path.Combine(folder, "NortaTec.mdb")).Where(AddressOf File.Exists).ToArray
    End Function
End Module

Public Class ManageDatabaseJobs

    <Fact>
    Public Sub ExportsACopyOfTheDatabase()
        Dim data As String = StartFresh()
        SaveCoil("Export job", "AHU-20")
        Dim copy As String = Path.Combine(Path.GetTempPath(), "nortatec-export-" & Guid.NewGuid.ToString("N") & ".mdb")
        Manage(Function(manage) manage.ButtonExportDatabase,
               FileNamed(copy),
               Sub(box As Form)
                   Assert.Equal("Database Export Success", box.Text)
                   Assert.Equal({"Export job", "default"}, Jobs(copy))
                   Assert.Single(Backups(data))
                   box.DialogResult = DialogResult.OK
               End Sub)
        File.Delete(copy)
        Run(Sub() Main.Close())
    End Sub

    <Fact>
    Public Sub ImportsADatabaseInPlaceOfItsOwn()
        Dim other As String = StartFresh()
        SaveCoil("Import job", "AHU-21")
        Run(Sub() Main.Close())
        Dim data As String = StartFresh()
        Manage(Function(manage) manage.ButtonImportDatabase,
               FileNamed(Path.Combine(other, "NortaTec.mdb")),
               Reply("Overwrite Jobs Database", DialogResult.OK),
               Sub(box As Form)
                   Assert.Equal("Database Import Success", box.Text)
                   Assert.Equal({"Import job", "default"}, Jobs(Path.Combine(data, "NortaTec.mdb")))
                   Assert.Equal({"default"}, Jobs(Backups(data).Single))
                   box.DialogResult = DialogResult.OK
               End Sub)
        ' Started again, the program works on the imported jobs.
        Answer(Sub() Main.tsbOpen.PerformClick(),
               Sub(form As Form)
                   Assert.Contains("Import job", CType(form, FileOpen_Renamed).JobList.Items.Cast(Of String))
                   form.Close()
               End Sub)
        Run(Sub() Main.Close())
    End Sub

    <Fact>
    Public Sub AnImportThatCannotCopyIsReportedAndKeepsTheDatabase()
        Dim other As String = StartFresh()
        SaveCoil("Import job", "AHU-24")
        Run(Sub() Main.Close())
        Dim source As String = Path.Combine(Path.GetTempPath(), "nortatec-import-" & Guid.NewGuid.ToString("N") & ".mdb")
        File.Copy(Path.Combine(other, "NortaTec.mdb"), source)
        Dim data As String = StartFresh()
        ' The chosen file is gone by the time the copy is made.
        Manage(Function(manage) manage.ButtonImportDatabase,
               FileNamed(source),
               Sub(box As Form)
                   Assert.Equal("Overwrite Jobs Database", box.Text)
                   File.Delete(source)
                   box.DialogResult = DialogResult.OK
               End Sub,
               Sub(box As Form)
                   Assert.Equal("Database Import Error", box.Text)
                   Assert.Equal({"default"}, Jobs(Path.Combine(data, "NortaTec.mdb")))
                   box.DialogResult = DialogResult.OK
               End Sub)
        Run(Sub() Main.Close())
    End Sub

    <Fact>
    Public Sub RecreatesAnEmptyDatabase()
        Dim data As String = StartFresh()
        SaveCoil("Recreate job", "AHU-22")
        Manage(Function(manage) manage.ButtonClearDatabase,
               Reply("Recreate database", DialogResult.OK),
               Sub(box As Form)
                   Assert.Equal("Database Recreate Success", box.Text)
                   Assert.False(File.Exists(Path.Combine(data, "NortaTec.mdb")))
                   Assert.Equal({"Recreate job", "default"}, Jobs(Backups(data).Single))
                   box.DialogResult = DialogResult.OK
               End Sub)
        Assert.Equal({"default"}, Jobs(Path.Combine(data, "NortaTec.mdb")))
        Run(Sub() Main.Close())
    End Sub

    <Fact>
    Public Sub CompactsTheDatabaseKeepingItsJobs()
        Dim data As String = StartFresh()
        SaveCoil("Compact job", "AHU-23")
        Manage(Function(manage) manage.ButtonCompactDatabase,
               Reply("Compact Database", DialogResult.OK),
               Sub(box As Form)
                   Assert.Equal("Database Compact Success", box.Text)
                   Assert.Equal({"Compact job", "default"}, Jobs(Path.Combine(data, "NortaTec.mdb")))
                   Assert.False(File.Exists(Path.Combine(data, "NortaTecCompact.mdb")))
                   box.DialogResult = DialogResult.OK
               End Sub)
        ' Started again, the program shows the working coil from the compacted database.
        Run(Sub()
                Assert.Equal("Compact job", Main.txJobName.Text)
                Main.Close()
            End Sub)
    End Sub

End Class
