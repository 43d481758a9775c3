' Stands in for IWshRuntimeLibrary (Windows Script Host's shell object, not available on Linux).
' Only the members JalleLor.Dortatro's Utility.ShortCut calls: Save writes the shortcut as a
' freedesktop .desktop file (a ".lnk" name becomes ".desktop").
Imports System.IO
Imports System.Text

Namespace IWshRuntimeLibrary

    Public Interface IWshShortcut
        Property TargetPath As String
        Property WindowStyle As Integer
        Property Description As String
        Property WorkingDirectory As String
        Property IconLocation As String
        Property Arguments As String
        Sub Save()
    End Interface

    Public Class WshShell
        Public Function CreateShortcut(PathLink As String) As Object
            ' Every path gets a WshShortcut here, whereas WSH returns a URL shortcut object for
            ' names ending in ".url".
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Public Class WshShortcut
        Implements IWshShortcut

        Private ReadOnly mFullName As String

        Public Sub New(PathLink As String)
            mFullName = If(PathLink.EndsWith(".lnk", StringComparison.OrdinalIgnoreCase),
                           PathLink.Substring(0, PathLink.Length - 4) & ".desktop", PathLink)
        End Sub

        Public Property TargetPath As String = "" Implements IWshShortcut.TargetPath
        ''' <summary>
        ''' WindowStyle is stored but Save never writes it, whereas WSH saves it as the shortcut's
        ''' show command.
        ''' </summary>
        Public Property WindowStyle As Integer = 1 Implements IWshShortcut.WindowStyle
        Public Property Description As String = "" Implements IWshShortcut.Description
        Public Property WorkingDirectory As String = "" Implements IWshShortcut.WorkingDirectory
        Public Property IconLocation As String = "" Implements IWshShortcut.IconLocation
        Public Property Arguments As String = "" Implements IWshShortcut.Arguments

        ''' <summary>Writes the .desktop entry; "file, index" icon locations keep the file part.</summary>
        Public Sub Save() Implements IWshShortcut.Save
            Dim Icon As String = IconLocation.Split(","c)(0).Trim()
            Dim Exec As String = """" & TargetPath & """" & If(Arguments = "", "", " " & Arguments)
            If TargetPath.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then Exec = "mono " & Exec
            Dim Text As New StringBuilder()
            Text.Append("[Desktop Entry]" & vbLf)
            Text.Append("Type=Application" & vbLf)
            Text.Append("Name=" & Path.GetFileNameWithoutExtension(mFullName) & vbLf)
            Text.Append("Comment=" & Description & vbLf)
            Text.Append("Exec=" & Exec & vbLf)
            Text.Append("Path=" & WorkingDirectory & vbLf)
            If Icon <> "" Then Text.Append("Icon=" & Icon & vbLf)
            Text.Append("Terminal=false" & vbLf)
            File.WriteAllText(mFullName, Text.ToString())
        End Sub
    End Class

End Namespace
