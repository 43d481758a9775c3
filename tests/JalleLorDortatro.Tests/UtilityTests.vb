''' <summary>
''' Utility's jobs (expressions, DES files, loading a type, the log, shortcuts) and Settings.
''' </summary>
Public Class UtilityTests

    ''' <summary>
    ''' Solve turns the infix text into RPN and then evaluates it.
    ''' </summary>
    Private Shared Function Solve(ByVal Expression As String) As Double
        Return JalleLor.Dortatro.Utility.SolveRPN(JalleLor.Dortatro.Utility.ToRPN(Expression))
    End Function

    <Fact>
    Public Sub ToRPNAndSolveRPNKeepOperatorRank()
        ' ToRPN may leave double spaces between tokens, so they are collapsed before comparing.
        ' The output shows * before the first -, and both subtractions applied left to right.
        Assert.Equal("10 2 3 * - 1 -", JalleLor.Dortatro.Utility.ToRPN("10-2*3-1").Replace("  ", " "))
        Assert.Equal(3.0, Solve("10-2*3-1"))
        ' 6 / 2 goes first: 10 - 3 - 1 = 6.
        Assert.Equal(6.0, Solve("10-6/2-1"))
        ' Mixed + and - go left to right: 1 - 6 + 4 = -1.
        Assert.Equal(-1.0, Solve("1-2*3+4"))
        Assert.Equal(7.0, Solve("(1+2*3)"))
        ' A minus after an operator is read as a sign, giving 2 * -2 = -4.
        Assert.Equal(-4.0, Solve("2 * -2"))
        Assert.Equal(3.0, Solve("_ABS(1-4)"))
        ' Backslash is integer division: 7 \ 3 = 2.
        Assert.Equal(2.0, Solve("7\3"))
    End Sub

    <Fact>
    Public Sub SolveRPNSubstitutesVariablesAndRejectsLeftovers()
        ' Variables come as "Name = value" strings and are put in place of their tokens: 4 + 3 =
        ' 7.
        Dim Variables As New System.Collections.ArrayList From {"W = 4", "H = 3"}
        Assert.Equal(7.0, JalleLor.Dortatro.Utility.SolveRPN("W H + ", Variables))
        ' "1 2 " leaves two values on the stack and no operator, which raises an error that
        ' mentions the stack.
        Dim Err As Exception = Assert.Throws(Of Exception)(Function() JalleLor.Dortatro.Utility.SolveRPN("1 2 "))
        Assert.Contains("Stack", Err.Message)
    End Sub

    <Fact>
    Public Sub EncryptAndDecryptRoundTripAFile()
        Dim FileName As String = Path.GetTempFileName()
        Try
            ' The plain text is 5003 bytes of ASCII.
            Dim Plain() As Byte = System.Text.Encoding.ASCII.GetBytes(New String("x"c, 5000) & "end")
            JalleLor.Dortatro.Utility.Encrypt(New MemoryStream(Plain), FileName, "secret")
            ' The file's first 5003 bytes must differ from the plain text.
            Assert.NotEqual(Plain, File.ReadAllBytes(FileName).Take(Plain.Length).ToArray())
            Assert.Equal(Plain, JalleLor.Dortatro.Utility.Decrypt(FileName, "secret").ToArray())
            ' A wrong password raises an error instead of returning bytes.
            Dim Err As Exception = Assert.Throws(Of Exception)(Function() JalleLor.Dortatro.Utility.Decrypt(FileName, "wrong"))
            Assert.StartsWith("Error in Decryption", Err.Message)
        Finally
            File.Delete(FileName)
        End Try
    End Sub

    <Fact>
    Public Sub LoadObjectMakesAnInstanceFromADllBesideTheLibrary()
        ' The type is built from a separate load of the DLL beside the library, so it has the same
        ' name as Utility but is not the same Type.
        Dim Loaded As Object = JalleLor.Dortatro.Utility.LoadObject("JalleLor.Dortatro", "Utility")
        Assert.Equal("JalleLor.Dortatro.Utility", Loaded.GetType().FullName)
        Assert.NotSame(GetType(JalleLor.Dortatro.Utility), Loaded.GetType())
        ' The call is late bound on the loaded object: Degree(π) gives 180.
        Assert.Equal(180.0, CDbl(Loaded.Degree(Math.PI)))
        ' A type name that does not exist yields Nothing rather than an error.
        Assert.Null(JalleLor.Dortatro.Utility.LoadObject("JalleLor.Dortatro", "NoSuchType"))
        ' A 64-bit process runs on a 64-bit system.
        If IntPtr.Size = 8 Then Assert.True(JalleLor.Dortatro.Utility.Is64Bit)
        ' A library already open for reading is read as well.
        Using Open As New FileStream(JalleLor.Dortatro.Utility.AppPath & "JalleLor.Dortatro.dll", FileMode.Open, FileAccess.Read, FileShare.Read)
            ' Loading still works while the DLL is held open for reading with FileShare.Read.
            Assert.NotNull(JalleLor.Dortatro.Utility.LoadObject("JalleLor.Dortatro", "Utility"))
        End Using
    End Sub

    <Fact>
    Public Sub LogAppendsACsvLine()
        Dim FileName As String = Path.GetTempFileName()
        Try
            ' Each call appends one line, so two calls give two lines.
            JalleLor.Dortatro.Utility.Log("first", FileName)
            JalleLor.Dortatro.Utility.Log("second", FileName)
            Dim Lines() As String = File.ReadAllLines(FileName)
            Assert.Equal(2, Lines.Length)
            Dim Fields() As String = Lines(1).Split(","c)
            ' The fields after the first are the machine, the user, the assembly name and the
            ' message.
            Assert.Equal({JalleLor.Dortatro.Utility.Machine, JalleLor.Dortatro.Utility.User, "JalleLor.Dortatro", "second"}, Fields.Skip(1).ToArray())
        Finally
            File.Delete(FileName)
        End Try
    End Sub

    <Fact>
    Public Sub ShortCutWritesADesktopEntry()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "jalle-shortcut-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Try
            ' A .lnk path produces a .desktop file of the same base name beside it. The entry runs
            ' the target through mono with its path quoted and the arguments after it, and uses
            ' the target as its icon.
            JalleLor.Dortatro.Utility.ShortCut(Path.Combine(Folder, "NortaTec.lnk"), "/opt/nortatec/NortaTec.exe", "Coil selection", "/opt/nortatec", "-batch")
            Dim Entry As String = File.ReadAllText(Path.Combine(Folder, "NortaTec.desktop"))
            Assert.Contains("Exec=mono ""/opt/nortatec/NortaTec.exe"" -batch", Entry)
            Assert.Contains("Comment=Coil selection", Entry)
            Assert.Contains("Path=/opt/nortatec", Entry)
            Assert.Contains("Icon=/opt/nortatec/NortaTec.exe", Entry)
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsInstanceCopiesTheDefaultsOutAndSaves()
        ' Settings live under CommonApplicationData in Dortatro, then the application name.
        Dim Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Dortatro", "JalleLorDortatroTests")
        Try
            ' The first Instance call with a name writes Settings.xml from the defaults. Later
            ' parameterless calls return the same object.
            Dim Settings As JalleLor.Dortatro.Settings = JalleLor.Dortatro.Settings.Instance("JalleLorDortatroTests")
            Assert.True(File.Exists(Path.Combine(Folder, "Settings.xml")))
            Assert.Same(Settings, JalleLor.Dortatro.Settings.Instance())
            ' An empty CurrentEnvironment resolves to the default environment, Okarche, whose fab
            ' and parts connection strings are the same.
            Settings.CurrentEnvironment = ""
            Dim Current As JalleLor.Dortatro.Settings.Environment = Settings.GetCurrentEnvironment()
            Assert.Equal("Okarche", Current.Name)
            Assert.Equal(Current.FabConnectionString, Current.PartsConnectionString)
            Assert.Contains("Initial Catalog=CNCParts", Current.FabConnectionString)

            Settings.LocalProcessingPath = "/tmp/cnc/"
            Settings.Save()
            ' Open reads the saved file back, so the new path must survive the round trip.
            Assert.Equal("/tmp/cnc/", JalleLor.Dortatro.Settings.Open().LocalProcessingPath)
            Settings.CurrentEnvironment = "Elsewhere"
            ' An environment name that is not in the list yields Nothing.
            Assert.Null(Settings.GetCurrentEnvironment())
        Finally
            ' The folder is removed so that the next run copies the defaults out again.
            If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
