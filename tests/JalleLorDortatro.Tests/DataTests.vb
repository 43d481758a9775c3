Imports CommandString = JalleLor.Dortatro.Fabrication.Data.CommandString

''' <summary>
''' The data jobs: Fabrication.Data up to its databases (SQL Server and Jet, which nothing here
''' serves), and DataSetProvider through ODBC with Debian's SQLite driver (libsqliteodbc).
''' </summary>
Public Class DataTests

    <Fact>
    Public Sub FabricationDataOpensItsSettingsFiles()
        ' A fresh directory under the temp path is put into the windir variable, so the
        ' CyreTra.ini read through windir is this test's own file.
        Dim WinDir As String = Path.Combine(Path.GetTempPath(), "jalle-windir-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(WinDir)
        File.WriteAllText(Path.Combine(WinDir, "CyreTra.ini"), "[General]" & vbCrLf & "WorkPath=/srv/work/" & vbCrLf)
        ' Config.ini is appended to AppPath with no separator, so AppPath is expected to end in
        ' one. The file is removed again in Finally.
        Dim Config As String = JalleLor.Dortatro.Utility.AppPath & "Config.ini"
        File.WriteAllText(Config, "[General]" & vbCrLf & "CurrentSystem=Test" & vbCrLf)
        Environment.SetEnvironmentVariable("windir", WinDir)
        Try
            ' The expected value is the one written into CyreTra.ini, so PathINIFile.Key must
            ' reach that file through the windir variable.
            Assert.Equal("/srv/work/", JalleLor.Dortatro.Fabrication.Data.PathINIFile.Key("General", "WorkPath"))
        Finally
            ' Clearing windir and deleting both files keeps later tests, such as the PathingINI
            ' one that sets the same variable, from seeing this state.
            Environment.SetEnvironmentVariable("windir", Nothing)
            Directory.Delete(WinDir, True)
            File.Delete(Config)
        End Try
    End Sub

    <Fact>
    Public Sub CommandStringBuildsCNCPartsSql()
        Dim Query As New CommandString(CommandString.eCommandType._Select)
        Query.AddSelectLookupField(CommandString.eColumn.id)
        Query.AddSelectLookupField(CommandString.eColumn.PartFamily)
        Query.AddSelectWhereField(CommandString.eColumn.key, "O'Brien")
        ' Lookup fields come out bracketed, the apostrophe in the where value is doubled, and the
        ' exact string pins the two spaces after WHERE.
        Assert.Equal("SELECT [id], [PartFamily] FROM CNCParts WHERE  [key]='O''Brien'", Query.Value)

        Dim Remove As New CommandString(CommandString.eCommandType._Delete)
        ' Assert.Throws matches the exact type, so Value must throw a plain Exception when a
        ' delete has no where field yet.
        Assert.Throws(Of Exception)(Function() Remove.Value)
        Remove.AddDeleteWhereField("ProductionWeek", "1/2/2026")
        Remove.AddDeleteWhereField(CommandString.eColumn.id, "12")
        ' By default, the first value is wrapped in the # delimiters of Jet SQL and the numeric id
        ' is left bare. Value(False) quotes both values instead.
        Assert.Equal("DELETE FROM CNCParts WHERE [ProductionWeek]=#1/2/2026# and [id]=12", Remove.Value)
        Assert.Equal("DELETE FROM CNCParts WHERE [ProductionWeek]='1/2/2026' and [id]='12'", Remove.Value(False))
    End Sub

    <Fact>
    Public Sub DataSetProviderFillsAndUpdatesThroughOdbc()
        ' GetTempFileName leaves an empty file, which the SQLite driver opens as a new database.
        Dim Database As String = Path.GetTempFileName()
        ' The setup connection is closed by its Using block before the provider opens the same
        ' file.
        Using Setup As New System.Data.Odbc.OdbcConnection("Driver=SQLite3;Database=" & Database)
            Setup.Open()
            For Each Sql As String In {"CREATE TABLE Coils (Id INTEGER PRIMARY KEY, Name TEXT, Rows INTEGER)",
                                       "INSERT INTO Coils VALUES (1, 'CW-1', 4)", "INSERT INTO Coils VALUES (2, 'DX-2', 8)"}
                Using Command As New System.Data.Odbc.OdbcCommand(Sql, Setup)
                    Command.ExecuteNonQuery()
                End Using
            Next
        End Using
        Try
            Dim Provider As New JalleLor.Dortatro.IO.DataSetProvider(JalleLor.Dortatro.IO.DataSetProvider.DatabaseType.Odbc)
            Provider.ConnectionString = "Driver=SQLite3;Database=" & Database
            Provider.AddQuery("Coils", "SELECT Id, Name, Rows FROM Coils ORDER BY Id")
            Dim Coils As DataTable = Provider.DataSet.Tables("Coils")
            Assert.Equal({"CW-1", "DX-2"}, Coils.Rows.Cast(Of DataRow).Select(Function(R) R("Name").ToString()).ToArray())
            ' Rows(1) is the row with Id 2 because of the ORDER BY. Its Rows value goes from 8 to
            ' 6 before Update.
            Coils.Rows(1)("Rows") = 6
            Provider.Update()
            ' CLng makes the comparison independent of the integer type the driver returns.
            Assert.Equal(6L, CLng(Provider.DataSet(True).Tables("Coils").Rows(1)("Rows")))
        Finally
            File.Delete(Database)
        End Try
    End Sub

End Class
