' Stands in for the profile functions of kernel32.dll (Windows only), as JalleLor.Dortatro's
' IO.INIFile declares them: GetPrivateProfileString, GetPrivateProfileSection,
' GetPrivateProfileSectionNames, WritePrivateProfileString and WritePrivateProfileSection.
' Linked into JalleLor.Dortatro by a Compile item. Windows rules: section and key names match
' without regard to case and around white space; values are trimmed and lose one pair of enclosing
' quotes; lines starting with ";" are comments; Section and SectionNames give NUL-terminated
' entries followed by one more NUL; a buffer that is too small is filled and the result is
' nSize - 1 (a value) or nSize - 2 (a list); a Nothing value deletes the key and a Nothing key the
' section. The caller's String buffer is passed ByRef, the managed form of the VB fixed buffer:
' the result and its NUL are written over the start and the rest of the buffer is kept.
Imports System.IO
Imports System.Text

Friend Module Kernel32Profile

    Friend Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String,
                                            ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim Lines As List(Of String) = ReadLines(lpFileName)
        Dim Result As String = If(lpDefault, "").TrimEnd()
        Dim Index As Integer = FindKey(Lines, lpApplicationName, lpKeyName)
        If Index >= 0 Then Result = ValueOf(Lines(Index))
        If nSize <= 0 Then Return 0
        If Result.Length > nSize - 1 Then Result = Result.Substring(0, nSize - 1)
        Fill(lpReturnedString, Result & ControlChars.NullChar)
        Return Result.Length
    End Function

    Friend Function GetPrivateProfileSection(ByVal lpAppName As String, ByRef lpReturnedString As String, ByVal nSize As Integer,
                                             ByVal lpFileName As String) As Integer
        Dim Lines As List(Of String) = ReadLines(lpFileName)
        Dim Entries As New List(Of String)
        Dim First, Last As Integer
        If FindSection(Lines, lpAppName, First, Last) Then
            For I As Integer = First + 1 To Last - 1
                Dim Key As String = KeyOf(Lines(I))
                If Key Is Nothing Then Continue For
                Entries.Add(If(Lines(I).Contains("="), Key & "=" & ValueOf(Lines(I)), Key))
            Next
        End If
        Return CopyList(Entries, lpReturnedString, nSize)
    End Function

    Friend Function GetPrivateProfileSectionNames(ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim Names As New List(Of String)
        For Each Line As String In ReadLines(lpFileName)
            Dim Name As String = SectionOf(Line)
            If Name IsNot Nothing Then Names.Add(Name)
        Next
        Return CopyList(Names, lpReturnedString, nSize)
    End Function

    Friend Function WritePrivateProfileStringA(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String,
                                               ByVal lpFileName As String) As Integer
        Dim Lines As List(Of String) = ReadLines(lpFileName)
        Dim First, Last As Integer
        Dim Found As Boolean = FindSection(Lines, lpApplicationName, First, Last)
        If lpKeyName Is Nothing Then
            If Found Then Lines.RemoveRange(First, Last - First)
        Else
            Dim Index As Integer = FindKey(Lines, lpApplicationName, lpKeyName)
            If lpString Is Nothing Then
                If Index >= 0 Then Lines.RemoveAt(Index)
            ElseIf Index >= 0 Then
                Lines(Index) = KeyOf(Lines(Index)) & "=" & lpString
            ElseIf Found Then
                Lines.Insert(EndOfEntries(Lines, First, Last), lpKeyName.Trim() & "=" & lpString)
            Else
                AddSection(Lines, lpApplicationName)
                Lines.Add(lpKeyName.Trim() & "=" & lpString)
            End If
        End If
        Return WriteLines(lpFileName, Lines)
    End Function

    Friend Function WritePrivateProfileSection(ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim Lines As List(Of String) = ReadLines(lpFileName)
        Dim First, Last As Integer
        If FindSection(Lines, lpAppName, First, Last) Then
            Lines.RemoveRange(First + 1, EndOfEntries(Lines, First, Last) - First - 1)
        Else
            AddSection(Lines, lpAppName)
            First = Lines.Count - 1
        End If
        If lpString IsNot Nothing Then
            Dim Entries As New List(Of String)(lpString.Split(ControlChars.NullChar))
            Entries.RemoveAll(Function(Entry As String) Entry.Length = 0)
            Lines.InsertRange(First + 1, Entries)
        End If
        Return WriteLines(lpFileName, Lines)
    End Function

    ' The name between "[" and the last "]", or Nothing when the line is no section header.
    Private Function SectionOf(ByVal Line As String) As String
        Dim Text As String = Line.Trim()
        If Not Text.StartsWith("[") OrElse Text.LastIndexOf("]"c) < 1 Then Return Nothing
        Return Text.Substring(1, Text.LastIndexOf("]"c) - 1).Trim()
    End Function

    ' The key of an entry line (the whole line when it has no "="), or Nothing for blank lines,
    ' comments and section headers.
    Private Function KeyOf(ByVal Line As String) As String
        Dim Text As String = Line.Trim()
        If Text.Length = 0 OrElse Text.StartsWith(";") OrElse SectionOf(Text) IsNot Nothing Then Return Nothing
        If Text.IndexOf("="c) < 0 Then Return Text
        Return Text.Substring(0, Text.IndexOf("="c)).Trim()
    End Function

    Private Function ValueOf(ByVal Line As String) As String
        If Line.IndexOf("="c) < 0 Then Return ""
        Dim Value As String = Line.Substring(Line.IndexOf("="c) + 1).Trim()
        If Value.Length > 1 AndAlso (Value(0) = """"c OrElse Value(0) = "'"c) AndAlso Value(Value.Length - 1) = Value(0) Then
            Value = Value.Substring(1, Value.Length - 2)
        End If
        Return Value
    End Function

    ' First is the header line and Last the next header (or the line count).
    Private Function FindSection(ByVal Lines As List(Of String), ByVal Name As String, ByRef First As Integer, ByRef Last As Integer) As Boolean
        If Name Is Nothing Then Return False
        First = Lines.FindIndex(Function(Line As String) String.Equals(SectionOf(Line), Name.Trim(), StringComparison.OrdinalIgnoreCase))
        If First < 0 Then Return False
        Last = Lines.FindIndex(First + 1, Function(Line As String) SectionOf(Line) IsNot Nothing)
        If Last < 0 Then Last = Lines.Count
        Return True
    End Function

    Private Function FindKey(ByVal Lines As List(Of String), ByVal Section As String, ByVal Key As String) As Integer
        Dim First, Last As Integer
        If Key Is Nothing OrElse Not FindSection(Lines, Section, First, Last) Then Return -1
        For I As Integer = First + 1 To Last - 1
            If String.Equals(KeyOf(Lines(I)), Key.Trim(), StringComparison.OrdinalIgnoreCase) Then Return I
        Next
        Return -1
    End Function

    ' The line after the section's last non-blank line, so new entries stay above the blank lines
    ' that part sections.
    Private Function EndOfEntries(ByVal Lines As List(Of String), ByVal First As Integer, ByVal Last As Integer) As Integer
        Do While Last - 1 > First AndAlso Lines(Last - 1).Trim().Length = 0
            Last -= 1
        Loop
        Return Last
    End Function

    Private Sub AddSection(ByVal Lines As List(Of String), ByVal Name As String)
        If Lines.Count > 0 AndAlso Lines(Lines.Count - 1).Trim().Length > 0 Then Lines.Add("")
        Lines.Add("[" & Name.Trim() & "]")
    End Sub

    Private Function CopyList(ByVal Items As List(Of String), ByRef Buffer As String, ByVal nSize As Integer) As Integer
        Dim Text As String = String.Concat(Items.Select(Function(Item As String) Item & ControlChars.NullChar)) & ControlChars.NullChar
        If nSize <= 2 Then
            If nSize > 0 Then Fill(Buffer, New String(ControlChars.NullChar, nSize))
            Return 0
        End If
        If Text.Length > nSize Then
            Fill(Buffer, Text.Substring(0, nSize - 2) & ControlChars.NullChar & ControlChars.NullChar)
            Return nSize - 2
        End If
        Fill(Buffer, Text)
        Return Text.Length - 1
    End Function

    Private Sub Fill(ByRef Buffer As String, ByVal Text As String)
        Buffer = Text & If(Buffer IsNot Nothing AndAlso Buffer.Length > Text.Length, Buffer.Substring(Text.Length), "")
    End Sub

    Private Function ReadLines(ByVal FileName As String) As List(Of String)
        If Not File.Exists(FileName) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(FileName, Encoding.Default))
    End Function

    ' Returns 0, as the API does, when the file can't be written.
    Private Function WriteLines(ByVal FileName As String, ByVal Lines As List(Of String)) As Integer
        Try
            File.WriteAllText(FileName, String.Join(ControlChars.CrLf, Lines) & ControlChars.CrLf, Encoding.Default)
            Return 1
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            Return 0
        End Try
    End Function

End Module
