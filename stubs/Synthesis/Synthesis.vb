' Stands in for Synthesis.exe, the outside CAD program that JalleLor.Dortatro's IO.Synth.ac starts
' with the path of an SPC command file (not available here). It reads the file's VARSEC/MASTSEC
' blocks as Synth writes them and assembles each output DXF: every master DXF's entities become a
' block, placed by an INSERT at the section's X, Y, scale and rotation, and the section's variables
' follow the INSERT as 999 comment lines ([Label]=value text). A master that can't be read is
' named on the error stream and left out; the exit code is then 2.
Imports System.Globalization
Imports System.IO
Imports System.Text

Module Synthesis

    Private Class Drawing
        Public Blocks As New StringBuilder
        Public Entities As New StringBuilder
        Public Names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    End Class

    Function Main(ByVal Args As String()) As Integer
        Dim Lines As String() = File.ReadAllLines(Args(0))
        Dim Drawings As New Dictionary(Of String, Drawing)
        Dim Variables As New List(Of String)
        Dim ExitCode As Integer = 0
        Dim I As Integer = 0
        Do While I < Lines.Length
            Select Case Lines(I).Trim()
                Case "VARSEC"
                    Variables.Clear()
                    I += 1
                    Do While I < Lines.Length AndAlso Lines(I).Trim() <> "ENDSEC"
                        Variables.Add(Lines(I).Trim() & "=" & Lines(I + 1).Trim() & " " & Lines(I + 2).Trim())
                        I += 4
                    Loop
                Case "MASTSEC"
                    Dim Output As String = Lines(I + 1).Trim()
                    Dim Master As String = Lines(I + 2).Trim()
                    If Not Drawings.ContainsKey(Output) Then Drawings(Output) = New Drawing
                    If Not Place(Drawings(Output), Master, Number(Lines(I + 3)), Number(Lines(I + 4)), Number(Lines(I + 5)), Number(Lines(I + 6)), Variables) Then
                        Console.Error.WriteLine("Synthesis: master drawing not found: " & Master)
                        ExitCode = 2
                    End If
                    I += 7
            End Select
            I += 1
        Loop
        For Each Output As KeyValuePair(Of String, Drawing) In Drawings
            File.WriteAllText(Output.Key, "0" & vbCrLf & "SECTION" & vbCrLf & "2" & vbCrLf & "BLOCKS" & vbCrLf & Output.Value.Blocks.ToString() &
                              "0" & vbCrLf & "ENDSEC" & vbCrLf & "0" & vbCrLf & "SECTION" & vbCrLf & "2" & vbCrLf & "ENTITIES" & vbCrLf &
                              Output.Value.Entities.ToString() & "0" & vbCrLf & "ENDSEC" & vbCrLf & "0" & vbCrLf & "EOF" & vbCrLf)
        Next
        Return ExitCode
    End Function

    ' Synth writes its numbers in the current culture, so they are read back the same way.
    Private Function Number(ByVal Text As String) As Double
        Return Double.Parse(Text.Trim(), CultureInfo.CurrentCulture)
    End Function

    Private Function Place(ByVal Target As Drawing, ByVal Master As String, ByVal X As Double, ByVal Y As Double, ByVal Scale As Double,
                           ByVal Rotation As Double, ByVal Variables As List(Of String)) As Boolean
        If Not File.Exists(Master) Then Return False
        Dim Name As String = Path.GetFileNameWithoutExtension(Master.Split("\"c, "/"c).Last())
        If Target.Names.Add(Name) Then
            Target.Blocks.Append(Pairs("0", "BLOCK", "8", "0", "2", Name, "70", "0", "10", "0", "20", "0", "30", "0", "3", Name))
            Target.Blocks.Append(EntitiesOf(File.ReadAllLines(Master)))
            Target.Blocks.Append(Pairs("0", "ENDBLK", "8", "0"))
        End If
        Dim Invariant As CultureInfo = CultureInfo.InvariantCulture
        Target.Entities.Append(Pairs("0", "INSERT", "8", "0", "2", Name, "10", X.ToString(Invariant), "20", Y.ToString(Invariant), "30", "0",
                                     "41", Scale.ToString(Invariant), "42", Scale.ToString(Invariant), "43", Scale.ToString(Invariant), "50", Rotation.ToString(Invariant)))
        For Each Variable As String In Variables
            Target.Entities.Append(Pairs("999", Variable))
        Next
        Return True
    End Function

    ' The code/value pairs between the master's ENTITIES section header and its ENDSEC.
    Private Function EntitiesOf(ByVal Lines As String()) As String
        Dim Result As New StringBuilder
        Dim Inside As Boolean = False
        For J As Integer = 0 To Lines.Length - 2 Step 2
            Dim Code As String = Lines(J).Trim(), Value As String = Lines(J + 1).Trim()
            If Inside AndAlso Code = "0" AndAlso Value = "ENDSEC" Then Exit For
            If Inside Then Result.Append(Pairs(Code, Value))
            If Code = "2" AndAlso Value = "ENTITIES" Then Inside = True
        Next
        Return Result.ToString()
    End Function

    Private Function Pairs(ByVal ParamArray Items As String()) As String
        Return String.Join(vbCrLf, Items) & vbCrLf
    End Function

End Module
