''' <summary>
''' SynthEngine runs a component of SynthEngine.xml (beside the library) and Synth.ac hands the
''' command file to the Synthesis stand-in.
''' </summary>
Public Class SynthEngineTests

    ''' <summary>
    ''' A format string: String.Format puts the temp folder in place of each {0}, and the doubled
    ''' quotes become single quotes. Component Door reads Unit from unit.ini and has two outputs.
    ''' Plan has Panels (three passes, only for Wide or Tall), a DXF for Narrow only, Hinges inserts
    ''' (two passes) and a Label text that is skipped for Narrow. Rows has a nested loop and a cut
    ''' string.
    ''' </summary>
    Private Const Library As String =
"<?xml version=""1.0""?>
<SynthEngine>
  <Components>
    <Comment>Door</Comment>
    <DataSources>
      <Type>INI</Type>
      <Comment>Unit file</Comment>
      <Script>My.Name = Unit
My.Path = ""{0}/unit.ini""</Script>
    </DataSources>
    <Outputs>
      <Comment>Plan</Comment>
      <Script>' note
VAR.Width = Unit.Size.Width ' from the unit file
My.File = ""{0}/plan.dxf""</Script>
      <DXFs>
        <Comment>Panels</Comment>
        <Condition>For I = 1 To 3
If Unit.Size.Type = Wide;Tall</Condition>
        <Script>My.Panel.File = ""{0}/panel.dxf""
My.Panel.X = VAR.Width * I - 10
My.Panel.Y = 20 - 2 * 3 - 1
My.Panel.[H] = VAR.Width / 2</Script>
      </DXFs>
      <DXFs>
        <Comment>Narrow only</Comment>
        <Condition>If Unit.Size.Type = Narrow</Condition>
        <Script>My.Other.File = ""{0}/other.dxf""</Script>
      </DXFs>
      <Inserts>
        <Comment>Hinges</Comment>
        <Condition>For J = 1 To 2</Condition>
        <Script>VAR.Count = 1
My.X = VAR.Count * 100</Script>
      </Inserts>
      <Texts>
        <Comment>Label</Comment>
        <Condition>If Not Unit.Size.Type = Narrow</Condition>
        <Script>My.X = VAR.Width / 2
My.Value = ""Door "" &amp; Unit.Size.Type
My.Alignment = MiddleCenter</Script>
      </Texts>
    </Outputs>
    <Outputs>
      <Comment>Rows</Comment>
      <Script>My.File = ""{0}/rows.dxf""</Script>
      <Inserts>
        <Comment>Triangle</Comment>
        <Condition>For I = 1 To 2
For J = I To 2</Condition>
        <Script>VAR.Count = 1
My.X = VAR.Count * 100</Script>
      </Inserts>
      <Texts>
        <Comment>Cut</Comment>
        <Script>My.Value = Unit.Size.Type.SubString[1]</Script>
      </Texts>
    </Outputs>
  </Components>
</SynthEngine>"

    <Fact>
    Public Sub RunBuildsSynthsInsertsAndTextsAndAcStartsSynthesis()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "jalle-synth-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        ' The library is written to AppPath, where SynthEngine.xml is read from, and deleted again
        ' in Finally.
        Dim LibraryFile As String = JalleLor.Dortatro.Utility.AppPath & "SynthEngine.xml"
        File.WriteAllText(LibraryFile, String.Format(Library, Folder))
        ' Width=900 and Type=Wide make the Panels and Label conditions pass and the Narrow-only
        ' DXF fail.
        File.WriteAllText(Path.Combine(Folder, "unit.ini"), "[Size]" & vbCrLf & "Width=900" & vbCrLf & "Type=Wide" & vbCrLf)
        ' A minimal drawing with one LINE in its ENTITIES section serves as the panel block.
        File.WriteAllText(Path.Combine(Folder, "panel.dxf"), "0" & vbCrLf & "SECTION" & vbCrLf & "2" & vbCrLf & "ENTITIES" & vbCrLf &
                          "0" & vbCrLf & "LINE" & vbCrLf & "10" & vbCrLf & "0" & vbCrLf & "0" & vbCrLf & "ENDSEC" & vbCrLf & "0" & vbCrLf & "EOF" & vbCrLf)
        Try
            ' Reload is called after the file is written, so that the shared Instance parses this
            ' test's library.
            JalleLor.Dortatro.IO.SynthEngine.Instance.Reload()
            ' "door.PLAN" still finds Door's Plan output, so the lookup ignores case.
            Dim Output As JalleLor.Dortatro.IO.SynthEngine.Component.Output = JalleLor.Dortatro.IO.SynthEngine.Instance.Run("door.PLAN")
            Dim Synth As JalleLor.Dortatro.IO.Synth = Output.SynthList.Single()
            Assert.Equal(Path.Combine(Folder, "plan.dxf"), Synth.DXFFile)
            ' The command file is the drawing's path with the extension changed to SPC.
            Assert.Equal(Path.Combine(Folder, "plan.SPC"), Synth.SPCFile)

            Dim Insert As JalleLor.Dortatro.IO.SynthEngine.Component.Output.Insert = Output.Inserts.Single()
            Assert.True(Insert.OK)
            ' The two passes of For J give a single Insert whose X is 200, that is 100 for each
            ' pass.
            Assert.Equal(200.0, Insert.X)
            Dim Label As JalleLor.Dortatro.IO.SynthEngine.Component.Output.Text = Output.Texts.Single()
            Assert.Equal("Door Wide", Label.Value)
            ' Label X is VAR.Width / 2 = 900 / 2 = 450, and Value joins "Door " with Type to give
            ' "Door Wide".
            Assert.Equal(450.0, Label.X)
            Assert.Equal(JalleLor.Dortatro.IO.SynthEngine.Component.Output.Text.Justification.MiddleCenter, Label.Alignment)

            Synth.ExtendedData = "999" & vbCrLf & "extended" & vbCrLf
            Synth.ac()
            Dim Command() As String = File.ReadAllLines(Synth.SPCFile)
            ' There is one MASTSEC block for each of the three Panels passes (I = 1 to 3).
            Assert.Equal(3, Command.Count(Function(L) L = "MASTSEC"))
            ' This is the tail of the third pass: [H] is 900 / 2 = 450, X is 900 * 3 - 10 = 2690,
            ' and Y is 20 - 2 * 3 - 1 = 13, which holds only when multiplication binds before
            ' subtraction and subtraction runs left to right.
            Assert.Equal({"[H]", "450", " 450", " ", "ENDSEC", " ", "MASTSEC", Synth.DXFFile, Path.Combine(Folder, "panel.dxf"),
                          (900 * 3 - 10).ToString(), "13", "1", "0"}, Command.Skip(Command.Length - 15).Take(13).ToArray())
            Dim Drawing As String = File.ReadAllText(Synth.DXFFile)
            ' Each panel pass also places one INSERT in the drawing.
            Assert.Equal(3, Drawing.Split({"INSERT"}, StringSplitOptions.None).Length - 1)
            ' The panel block is defined on layer 0 and named after the panel file.
            Assert.Contains("BLOCK" & vbCrLf & "8" & vbCrLf & "0" & vbCrLf & "2" & vbCrLf & "panel", Drawing)
            ' ExtendedData is written after the drawing's EOF line.
            Assert.EndsWith("EOF" & vbCrLf & "999" & vbCrLf & "extended" & vbCrLf, Drawing)

            ' A component that has no such output yields Nothing.
            Assert.Null(JalleLor.Dortatro.IO.SynthEngine.Instance.Run("Door.Elevation"))
        Finally
            File.Delete(LibraryFile)
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' An inner loop's From is read again on each outer pass; with From fixed at 1 there would be
    ''' four passes and X would be 400.
    ''' </summary>
    <Fact>
    Public Sub RunStartsInnerLoopsAtTheirNewFromAndCutsSubStrings()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "jalle-synth-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim LibraryFile As String = JalleLor.Dortatro.Utility.AppPath & "SynthEngine.xml"
        File.WriteAllText(LibraryFile, String.Format(Library, Folder))
        ' This unit file has no Width, which the Rows output never reads.
        File.WriteAllText(Path.Combine(Folder, "unit.ini"), "[Size]" & vbCrLf & "Type=Wide" & vbCrLf)
        Try
            JalleLor.Dortatro.IO.SynthEngine.Instance.Reload()
            Dim Output As JalleLor.Dortatro.IO.SynthEngine.Component.Output = JalleLor.Dortatro.IO.SynthEngine.Instance.Run("Door.Rows")
            ' (1,1), (1,2) and (2,2): three passes.
            Assert.Equal(300.0, Output.Inserts.Single().X)
            ' SubString[1] drops the first character of "Wide", leaving "ide".
            Assert.Equal("ide", Output.Texts.Single().Value)
        Finally
            File.Delete(LibraryFile)
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
