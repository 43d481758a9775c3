Imports CommandString = JalleLor.Dortatro.Fabrication.Data.CommandString

''' <summary>
''' Fabrication.Data up to its databases (SQL Server and Jet, which nothing here serves): its
''' settings files and the CNCParts commands it builds.
''' </summary>
Public Class DataTests

    <Fact>
    Public Sub FabricationDataOpensItsSettingsFiles()
        Dim WinDir As String = Path.Combine(Path.GetTempPath(), "jalle-windir-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(WinDir)
        File.WriteAllText(Path.Combine(WinDir, "CyreTra.ini"), "[General]" & vbCrLf & "WorkPath=/srv/work/" & vbCrLf)
        Dim Config As String = JalleLor.Dortatro.Utility.AppPath & "Config.ini"
        File.WriteAllText(Config, "[General]" & vbCrLf & "CurrentSystem=Test" & vbCrLf)
        Environment.SetEnvironmentVariable("windir", WinDir)
        Try
            Assert.Equal("/srv/work/", JalleLor.Dortatro.Fabrication.Data.PathINIFile.Key("General", "WorkPath"))
        Finally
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
        Assert.Equal("SELECT [id], [PartFamily] FROM CNCParts WHERE  [key]='O''Brien'", Query.Value)

        Dim Remove As New CommandString(CommandString.eCommandType._Delete)
        Assert.Throws(Of Exception)(Function() Remove.Value)
        Remove.AddDeleteWhereField("ProductionWeek", "1/2/2026")
        Remove.AddDeleteWhereField(CommandString.eColumn.id, "12")
        Assert.Equal("DELETE FROM CNCParts WHERE [ProductionWeek]=#1/2/2026# and [id]=12", Remove.Value)
        Assert.Equal("DELETE FROM CNCParts WHERE [ProductionWeek]='1/2/2026' and [id]='12'", Remove.Value(False))
    End Sub

End Class
