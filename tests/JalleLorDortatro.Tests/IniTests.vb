''' <summary>
''' The settings-file jobs: INIFile, UnitINI, PathingINI and INIToDataSet, through the profile
''' functions of the Kernel32Profile stand-in.
''' </summary>
Public Class IniTests

    Private Shared Function TempIni(ByVal Text As String) As String
        Dim FileName As String = Path.GetTempFileName()
        ' The tests write | for each line break, and it becomes CRLF here. GetTempFileName has
        ' already created the file that this overwrites.
        File.WriteAllText(FileName, Text.Replace("|", vbCrLf))
        Return FileName
    End Function

    <Fact>
    Public Sub INIFileReadsWritesAndDeletesKeys()
        ' The text holds a comment line, a key padded with spaces, a quoted value, an empty value
        ' and a blank line before the second section.
        Dim FileName As String = TempIni("; unit file|[General]| Width = 12.5mm |Name=""Coil A""|Empty=||[Unit_Info]|SupplyCFM=2000|")
        Try
            Dim Ini As New JalleLor.Dortatro.IO.INIFile(FileName)
            ' Lookups ignore the case of both section and key, and the padded value comes back
            ' trimmed.
            Assert.Equal("12.5mm", Ini.Key("general", "WIDTH"))
            ' The indexer returns a number and reads 12.5 from the text 12.5mm.
            Assert.Equal(12.5, Ini("General", "Width"))
            Assert.Equal("Coil A", Ini.Key("General", "Name"))
            Assert.Equal("", Ini.Key("General", "Empty"))
            ' A missing key reads N/A through Key, while the indexer given a third argument
            ' returns that default, 7.
            Assert.Equal("N/A", Ini.Key("General", "Missing"))
            Assert.Equal(7.0, Ini("Nowhere", "Missing", 7))

            ' The trailing CRLF does not reach the file, since the section later reads UnitFV=450.
            Ini.Key("Unit_Info", "UnitFV") = "450" & vbCrLf
            Ini("New", "A") = 1.5
            ' Where a comma separates decimals, a fraction still comes back whole.
            Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            ' Under de-DE the comma separates decimals, so 2.25 only round-trips if it is written
            ' and read independently of the culture. Finally restores the thread's culture.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                Ini("New", "D") = 2.25
                Assert.Equal(2.25, Ini("New", "D"))
                Assert.Equal(0.5, Ini("Nowhere", "Missing", 0.5))
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = Culture
            End Try
            ' Assigning Nothing deletes the key, so Width is gone from the General section below.
            Ini.Key("General", "Width") = Nothing
            Assert.Equal({"General", "Unit_Info", "New"}, Ini.SectionNames)
            ' Section returns each key=value pair ended by a null char, in file order and without
            ' the quotes around Coil A. SectionNames keeps file order and adds New at the end.
            Assert.Equal("Name=Coil A" & vbNullChar & "Empty=" & vbNullChar, Ini.Section("General"))
            Assert.Equal("SupplyCFM=2000" & vbNullChar & "UnitFV=450" & vbNullChar, Ini.Section("UNIT_INFO"))
            Assert.Equal("N/A", Ini.Section("Nowhere"))
            Assert.StartsWith("; unit file", File.ReadAllText(FileName))

            ' Assigning a whole section replaces its keys, so A and D are no longer in New.
            Ini.Section("New") = "B=2" & vbNullChar & "C=3" & vbNullChar
            Assert.Equal("B=2" & vbNullChar & "C=3" & vbNullChar, Ini.Section("New"))
        Finally
            File.Delete(FileName)
        End Try
    End Sub

    <Fact>
    Public Sub INIFileGrowsItsBuffersForLongSectionsAndManyNames()
        Dim Text As New System.Text.StringBuilder("[Long]|")
        For I As Integer = 1 To 600
            Text.Append("Key" & I & "=Value " & I & "|")
        Next
        For I As Integer = 1 To 300
            Text.Append("[Section number " & I & "]|")
        Next
        Dim FileName As String = TempIni(Text.ToString())
        Try
            Dim Ini As New JalleLor.Dortatro.IO.INIFile(FileName)
            ' 600 pairs, each ended by a null char, split into 601 pieces with the last one empty,
            ' so index 599 holds Key600. The 301 section names are Long plus the 300 numbered
            ' sections.
            Dim Entries() As String = Ini.Section("Long").Split(vbNullChar(0))
            Assert.Equal(601, Entries.Length)
            Assert.Equal("Key600=Value 600", Entries(599))
            Assert.Equal(301, Ini.SectionNames.Length)
            Assert.Equal("Section number 300", Ini.SectionNames.Last())
        Finally
            File.Delete(FileName)
        End Try
    End Sub

    <Fact>
    Public Sub INIFileNeedsAnExistingFile()
        Dim Missing As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".ini")
        ' Assert.Throws matches the exact type, so the constructor must throw a plain Exception
        ' when the file is missing.
        Dim Err As Exception = Assert.Throws(Of Exception)(Function() New JalleLor.Dortatro.IO.INIFile(Missing))
        Assert.Contains("does not exist", Err.Message)
    End Sub

    <Fact>
    Public Sub UnitINIReadsTypedUnitKeys()
        Dim FileName As String = TempIni("[Unit_Info]|SupplyCFM=2000|RoofCurb=Y|RoofCurbSize=NONE|[JobManager]|")
        Try
            Dim Unit As JalleLor.Dortatro.IO.PrivateClasses.UnitINIInformation = New JalleLor.Dortatro.IO.UnitINI(FileName).Unit
            Assert.Equal(2000, Unit.CFM)
            ' RoofCurbSize reads 12 even though the file holds NONE with RoofCurb=Y. VFD,
            ' Elevation and NoOfPieces have no keys and read NONE, 0 and 0.
            Assert.Equal("12", Unit.RoofCurbSize)
            Assert.Equal("NONE", Unit.VFD)
            Assert.Equal(0.0, Unit.Elevation)
            Assert.Equal(0, Unit.NoOfPieces)
            Unit.FV = 450
            Assert.Equal(450, Unit.FV)
        Finally
            File.Delete(FileName)
        End Try
    End Sub

    <Fact>
    Public Sub PathingINIReadsTheFileNamedByCompanyIniUnderWinDir()
        Dim WinDir As String = Path.Combine(Path.GetTempPath(), "jalle-windir-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(WinDir)
        ' The company file only names ProSelect.ini, and that file and the fan file are both
        ' looked up under the temporary windir.
        Dim Company As String = TempIni("[General]|ProSelect=ProSelect.ini|")
        File.WriteAllText(Path.Combine(WinDir, "ProSelect.ini"), "[General]" & vbCrLf & "WorkPath=/srv/work/" & vbCrLf & "DxfPath=/srv/dxf/" & vbCrLf)
        File.WriteAllText(Path.Combine(WinDir, "CES_Fans.ini"), "[General]" & vbCrLf & "PgmDatPath=/srv/fans/" & vbCrLf)
        Environment.SetEnvironmentVariable("windir", WinDir)
        Try
            Dim Paths As New JalleLor.Dortatro.IO.PathingINI(Company)
            Assert.Equal("/srv/work/", Paths.WorkPath)
            Assert.Equal("/srv/dxf/", Paths.MasterDxfPath)
            ' JobRootPath has no key in ProSelect.ini, so it comes back as N/A.
            Assert.Equal("N/A", Paths.JobRootPath)
            Assert.Equal("/srv/fans/", Paths.FansDataPath)
        Finally
            Environment.SetEnvironmentVariable("windir", Nothing)
            Directory.Delete(WinDir, True)
            File.Delete(Company)
        End Try
    End Sub

    <Fact>
    Public Sub INIToDataSetMakesOneTablePerComponent()
        Dim FileName As String = TempIni("[Door1]|ComponentName=Door|Width=900|Label=Main door|[Door2]|ComponentName=Door|Height=2000|" &
                                         "[TOFF1]|Size=2|[Skip]|ComponentName=|")
        Try
            Dim Data As DataSet = JalleLor.Dortatro.IO.INIToDataSet.GetDataSet(FileName)
            ' Door1 and Door2 share the ComponentName Door and so share one table. TOFF1 has no
            ' ComponentName yet lands in TIEOFF, and Skip, with an empty ComponentName, makes no
            ' table.
            Assert.Equal({"Door", "TIEOFF"}, Data.Tables.Cast(Of DataTable).Select(Function(T) T.TableName).ToArray())
            Dim Door As DataTable = Data.Tables("Door")
            ' Columns begin with SectionName and then follow the keys in the order first seen, so
            ' Height from Door2 comes last. A row without a key holds DBNull, and values stay
            ' strings.
            Assert.Equal({"SectionName", "ComponentName", "Width", "Label", "Height"}, Door.Columns.Cast(Of DataColumn).Select(Function(C) C.ColumnName).ToArray())
            Assert.Equal("Main door", Door.Rows(0)("Label"))
            Assert.Equal("2000", Door.Rows(1)("Height"))
            Assert.True(Door.Rows(1).IsNull("Width"))
            Assert.Equal("TOFF1", Data.Tables("TIEOFF").Rows(0)("SectionName"))
        Finally
            File.Delete(FileName)
        End Try
    End Sub

End Class
