''' <summary>SyntaxTextBox (through the User32 stand-in) and the tray icon; they need an X display.</summary>
Public Class TextBoxTrayTests

    ''' <summary>Presses keys through the control's own key handlers.</summary>
    Private Class Box
        Inherits JalleLor.Dortatro.Control.SyntaxTextBox
        ''' <summary>
        ''' Press calls the protected key handlers directly, so the keys need no real keyboard or
        ''' focus.
        ''' </summary>
        Public Sub Press(ByVal Key As Keys)
            OnKeyDown(New KeyEventArgs(Key))
            OnKeyUp(New KeyEventArgs(Key))
        End Sub
    End Class

    ''' <summary>The one colour of the characters in the range (Single fails when they differ).</summary>
    Private Shared Function ColorAt(ByVal Editor As Box, ByVal Start As Integer, ByVal Length As Integer) As Integer
        ' Each character is selected in turn to read its colour. Distinct().Single() throws when
        ' the range mixes colours, so a partly coloured range fails the test. The editor's
        ' selection moves as a side effect.
        Return Enumerable.Range(Start, Length).Select(Function(I)
                                                          Editor.Select(I, 1)
                                                          Return Editor.SelectionColor.ToArgb()
                                                      End Function).Distinct().Single()
    End Function

    <Fact>
    Public Sub SyntaxTextBoxColoursKeywordsStringsAndComments()
        Using Form As New Form(), Editor As New Box()
            Editor.Keywords.Add(New JalleLor.Dortatro.Control.SyntaxTextBox.KeyWord("If", Color.Blue, Color.White))
            ' The text splits into "If" at 0 to 1, the string at 3 to 6, EndIf at 8 to 12, and the
            ' comment at 14 to 22.
            Editor.Text = "If ""If"" EndIf ' If note"
            Form.Controls.Add(Editor)
            Form.Show()
            ' DoEvents lets the shown form process its pending messages before the colours are
            ' read.
            Application.DoEvents()
            Assert.Equal(Color.Blue.ToArgb(), ColorAt(Editor, 0, 2))
            ' The string is DarkRed even though it holds the keyword.
            Assert.Equal(Color.DarkRed.ToArgb(), ColorAt(Editor, 3, 4))
            ' EndIf stays black, so "If" only matches as a whole word.
            Assert.Equal(Color.Black.ToArgb(), ColorAt(Editor, 8, 5))
            ' The comment is DarkGreen through to the end, including the If inside it.
            Assert.Equal(Color.DarkGreen.ToArgb(), ColorAt(Editor, 14, 9))
        End Using
    End Sub

    <Fact>
    Public Sub SyntaxTextBoxOffersAndInsertsIntelliSense()
        Using Form As New Form(), Editor As New Box()
            ' "unit." typed in lower case still opens the "Unit." list, so the pattern match
            ' ignores case.
            Editor.AddIntelliSensePattern("Unit.", New List(Of String) From {"Width", "Height"})
            ' An object's suggestions are its type's members, such as Version's Major.
            Editor.AddIntelliSenseObject("Coil", New Version(1, 2))
            Form.Controls.Add(Editor)
            Form.Show()
            ' The suggestions are a child ListBox of the editor, and Single also checks that there
            ' is only one.
            Dim Suggestions As ListBox = Editor.Controls.OfType(Of ListBox)().Single()

            Editor.AppendText("x = unit.")
            Editor.Press(Keys.OemPeriod)
            Assert.True(Suggestions.Visible)
            Assert.Equal({"Width", "Height"}, Suggestions.Items.Cast(Of Object).Select(Function(I) I.ToString()).ToArray())
            Editor.AppendText("h")
            Editor.Press(Keys.H)
            Assert.Equal({"Height"}, Suggestions.Items.Cast(Of Object).Select(Function(I) I.ToString()).ToArray())
            ' Return puts in the chosen item in place of the typed "h", keeps the user's "unit."
            ' and hides the list.
            Editor.Press(Keys.Return)
            Assert.Equal("x = unit.Height", Editor.Text)
            Assert.False(Suggestions.Visible)

            Editor.AppendText(" + coil.")
            Editor.Press(Keys.OemPeriod)
            Assert.Contains("Major", Suggestions.Items.Cast(Of Object).Select(Function(I) I.ToString()))
            Editor.Press(Keys.Escape)
            Assert.False(Suggestions.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TrayShowsMessagesAndLogsThem()
        ' Reading Visible before an Icon has been set throws with this message.
        Dim Err As Exception = Assert.Throws(Of Exception)(Function() JalleLor.Dortatro.Tray.Visible)
        Assert.Equal("Icon for JalleLor.Tray not set.", Err.Message)
        Dim LogFile As String = Path.GetTempFileName()
        Try
            JalleLor.Dortatro.Tray.Icon = SystemIcons.Information
            JalleLor.Dortatro.Tray.Text = "NortaTec"
            JalleLor.Dortatro.Tray.Visible = True
            Assert.Equal("NortaTec", JalleLor.Dortatro.Tray.Text)
            JalleLor.Dortatro.Tray.LogFile = LogFile
            ' With logging on, the log gets a header line with the type, then the title, then the
            ' body split at its line feed.
            JalleLor.Dortatro.Tray.Message("Rating", "Coil rated" & vbLf & "3 rows", JalleLor.Dortatro.Tray.MessageType.Warning, True)
            ' Left at its default, Message writes nothing to the log.
            JalleLor.Dortatro.Tray.Message("Quiet", "not logged")
            Dim Lines() As String = File.ReadAllLines(LogFile)
            Assert.StartsWith("===== Warning ===== ", Lines(0))
            Assert.Equal({"Rating", "Coil rated", "3 rows"}, Lines.Skip(1).Take(3).ToArray())
            Assert.DoesNotContain("Quiet", File.ReadAllText(LogFile))
        Finally
            JalleLor.Dortatro.Tray.CleanUp()
            File.Delete(LogFile)
        End Try
        ' After CleanUp the tray has no icon again, so reading Text throws.
        Assert.Throws(Of Exception)(Function() JalleLor.Dortatro.Tray.Text)
    End Sub

End Class
