' Turns a RichTextBox into a code editor that colors keywords, quoted strings, line comments and
' the parenthesis pair around the caret, and shows a pop-up completion list. Coloring works by
' moving the selection over a span and setting its colors, one line at a time, and only for the
' range of visible lines stored in mVisibleTopLine and mVisibleBottomLine. ColorVisibleLines wraps
' that work in BeginUpdate/EndUpdate and then restores the caret, selection and scroll position.
' Completion entries come from AddIntelliSensePattern or from reflection in AddIntelliSenseObject.
' The key handlers drive the list: a period shows it, DisplayIntelliSense matches the word before
' the caret against the stored patterns, and Tab, Return, Space and similar keys insert the
' selected entry.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text.RegularExpressions

Namespace Control
Public Class SyntaxTextBox
    Inherits RichTextBox

#Region "Win Api Imports"
    ' Turn on redraw
    Private Const WM_SETREDRAW As Integer = &HB
    Private Const WM_USER As Integer = &H400
    ''' <summary>
    ''' Rich edit messages that read or set the scroll position as a pixel point in the lParam.
    ''' </summary>
    Private Const EM_GETSCROLLPOS As Integer = (WM_USER + 221)
    Private Const EM_SETSCROLLPOS As Integer = (WM_USER + 222)
    ''' <summary>
    ''' Win32 EM_LINESCROLL scrolls by a relative count of lines from the current position, not to
    ''' an absolute line.
    ''' </summary>
    Private Const EM_LINESCROLL As Integer = &HB6
    ' SendMessage comes from the User32 stand-in (stubs/User32).
#End Region

#Region " Public Properties "

    ' Keywords list
    <Category("Syntax"), _
     Description("Words to search for and apply colors to."), _
     Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Property Keywords() As List(Of KeyWord)
    <Category("Syntax"),
     Description("This is the offset location that the intellisense list box will show from the cursor point.")>
    Property IntelliSenseLocationOffset As Point
    <Category("Syntax"), _
     Description("This contains Regex IntelliSense patterns with a list of results if the pattern matches."), _
     Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Property IntelliSensePatterns() As List(Of IntelliSense)
    ''' <summary>
    ''' Filled only by AddIntelliSenseObject and searched only when no entry in IntelliSensePatterns
    ''' matches.
    ''' </summary>
    Private Property ObjectIntelliSensePatterns() As List(Of IntelliSense)

    ''' <summary>
    ''' ColorComment treats the first occurrence of this text on a line as the start of a comment
    ''' that runs to the end of the line.
    ''' </summary>
    <Category("Syntax"), _
     Description("Comments start with this character.")> _
    Property CommentTag() As String

    ''' <summary>
    ''' When set, ColorVisibleLines calls ColorPair so the "(" matching a ")" just left of the caret
    ''' gets ParenthesesBackColor.
    ''' </summary>
    <Category("Syntax"), _
     Description("Changes the paired parenthesis to bold.")> _
    Property ShowParenthesesPair() As Boolean

    <Category("Colors"), _
     Description("Comment font color.")> _
    Property CommentForeColor() As Color
    <Category("Colors"), _
     Description("Comment highlight color.")> _
    Property CommentBackColor() As Color
    <Category("Colors"), _
     Description("String font color.")> _
    Property StringForeColor() As Color
    <Category("Colors"), _
     Description("String highlight color.")> _
    Property StringBackColor() As Color
    <Category("Colors"), _
     Description("Parenthesis highlight color.")> _
    Property ParenthesesBackColor() As Color

#End Region

#Region " Private Variables "

    Private mTextChange As Boolean
    ''' <summary>
    ''' Set for the whole of ColorVisibleLines so OnTextChanged does not start another recoloring
    ''' while this one is moving the selection.
    ''' </summary>
    Private mColorVisibleLines As Boolean
    ''' <summary>
    ''' Horizontal scroll saved before a recoloring pass and written back after it.
    ''' </summary>
    Private mHScroll As Integer
    ' rtb tab default spacing is 48 pixels (at 96 DPI)
    ' so reduce it here
    Private mTabSpacing As Integer = 32
    ' store this so we know when to update the syntax colors
    Private mVisibleTopLine As Integer
    ''' <summary>
    ''' The inclusive line range last colored; CheckVisibleLines compares it with the current window
    ''' to find newly exposed lines.
    ''' </summary>
    Private mVisibleBottomLine As Integer
    ''' <summary>
    ''' Child ListBox used as the completion pop-up; hidden until DisplayIntelliSense finds results.
    ''' </summary>
    Private IntelliSenseList As ListBox
#End Region

#Region " Public Methods "

    Sub New()
        InitializeComponent()
        ' colors
        Keywords = New List(Of KeyWord)
        ' Default offset puts the list 17 pixels below the caret's top-left, roughly one line down
        ' at the default font.
        IntelliSenseLocationOffset = New Point(0, 17)
        IntelliSensePatterns = New List(Of IntelliSense)
        ObjectIntelliSensePatterns = New List(Of IntelliSense)
        CommentTag = "'"
        ShowParenthesesPair = True
        CommentForeColor = Color.DarkGreen
        CommentBackColor = Color.White
        StringForeColor = Color.DarkRed
        StringBackColor = Color.White
        ParenthesesBackColor = Color.LightGray
        ' font
        Font = New Font("Courier New", 9.75)
        ' customize default properties
        AcceptsTab = True
        Dim Tabs(21) As Integer
        ' Tab stops at multiples of the spacing; at 32 this gives 32, 64, 96 and so on up to 640
        ' pixels.
        For i = 1 To 20
            Tabs(i) = (mTabSpacing * i)
        Next
        SelectionTabs = Tabs
        WordWrap = False

        IntelliSenseList = New ListBox
        IntelliSenseList.Font = Font
        IntelliSenseList.Size = New Size(120, 80)
        IntelliSenseList.Location = New Point(0, 0)
        IntelliSenseList.Visible = False
        ' Added as a child so its Location is in the same client coordinates that
        ' GetPositionFromCharIndex returns.
        Controls.Add(IntelliSenseList)
    End Sub

    ''' <summary>
    ''' WM_SETREDRAW with 0 stops painting; each call must be followed by EndUpdate or the control
    ''' stays frozen on screen.
    ''' </summary>
    Public Sub BeginUpdate()
        SendMessage(Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Public Sub EndUpdate()
        ' WM_SETREDRAW with 1 turns painting back on; callers also Invalidate so the changes made
        ' meanwhile appear.
        SendMessage(Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
    End Sub

    <Category("Behavior"), _
    Description("Defines the pixel spacing for tabs")> _
    Public Property TabSpacing() As Integer
        Get
            Return mTabSpacing
        End Get
        Set(ByVal value As Integer)
            ' Changing the spacing rebuilds the same 20 stops used in the constructor, applied to
            ' the current selection.
            mTabSpacing = value
            Dim Tabs(21) As Integer
            For i = 1 To 20
                Tabs(i) = (mTabSpacing * i)
            Next
            SelectionTabs = Tabs
        End Set
    End Property

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property HScrollPos() As Integer
        Get
            Dim p As New Point
            ' Reads the scroll position into p through EM_GETSCROLLPOS and returns only the
            ' horizontal part.
            SendMessage(Handle, EM_GETSCROLLPOS, 0&, p)
            Return p.X
        End Get
        Set(ByVal value As Integer)
            ' Y is passed as 0, so setting this also scrolls vertically to the top;
            ' ColorVisibleLines scrolls back down by mVisibleTopLine lines after using it.
            SendMessage(Handle, EM_SETSCROLLPOS, 0&, New Point(value, 0))
        End Set
    End Property

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property VisibleTopLine() As Integer
        Get
            ' The character nearest pixel (1,1) belongs to the first visible line, so its line
            ' index is the top line.
            Dim i As Integer = Me.GetCharIndexFromPosition(New Point(1, 1))
            Return Me.GetLineFromCharIndex(i)
        End Get
    End Property

#End Region

#Region " Private Methods "
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)

        ' When the control becomes visible, the line range is measured from the characters at
        ' pixel rows 1 and Height-1, stored, and colored.
        If Visible Then
            Dim topLeft As Integer = GetCharIndexFromPosition(New Point(1, 1))
            Dim bottomLeft As Integer = GetCharIndexFromPosition(New Point(1, Height - 1))
            mVisibleTopLine = GetLineFromCharIndex(topLeft)
            mVisibleBottomLine = GetLineFromCharIndex(bottomLeft)
            ' only color the visible lines
            ColorVisibleLines(mVisibleTopLine, mVisibleBottomLine)
        End If

    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Resizing can expose more lines, so CheckVisibleLines colors any that were not in the
        ' stored range.
        CheckVisibleLines()
    End Sub

    Protected Overrides Sub OnMouseCaptureChanged(ByVal e As System.EventArgs)
        MyBase.OnMouseCaptureChanged(e)
        CheckVisibleLines()
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Up and Down count as input keys only while the list is hidden; while it is shown,
        ' OnKeyUp uses them to move the list selection.
        Select Case keyData
            Case System.Windows.Forms.Keys.Down, Keys.Up
                If IntelliSenseList.Visible Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return MyBase.IsInputKey(keyData)
        End Select
    End Function
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' if they hit a color flipping key
        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                ' KeyDown runs before the deletion, so this hides the list when the character just
                ' left of the caret is a dot and is about to be removed by Backspace.
                If Text.LastIndexOf(".", SelectionStart) = SelectionStart - 1 Then
                    IntelliSenseList.Visible = False
                End If
            ' The insertion runs before the key takes effect and e.Handled is not set, so the
            ' typed character lands after the inserted word.
            Case Keys.Tab, Keys.Return, Keys.Space, Keys.D9, Keys.OemPeriod
                'Try to insert an IntelliSense 
                InsertIntelliSenseSelection()
            Case Keys.Escape, Keys.Left, Keys.Right
                IntelliSenseList.Visible = False
        End Select
    End Sub 'OnKeyDown

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)

        ' if they hit a color flipping key
        Select Case e.KeyCode
            ' Moves the list selection up and stops at the first item; with the list hidden, Up is
            ' treated as navigation and new lines are checked.
            Case Keys.Up
                If IntelliSenseList.Visible Then
                    Dim index As Integer = IntelliSenseList.SelectedIndex
                    index -= 1
                    If index < 0 Then index = 0
                    IntelliSenseList.SelectedIndex = index
                Else
                    CheckVisibleLines()
                End If
            Case Keys.Down
                If IntelliSenseList.Visible Then
                    Dim index As Integer = IntelliSenseList.SelectedIndex
                    index += 1
                    ' Clamps at the last item; on an empty list this gives -1, which clears the
                    ' selection.
                    If index > IntelliSenseList.Items.Count - 1 Then index = IntelliSenseList.Items.Count - 1
                    IntelliSenseList.SelectedIndex = index
                Else
                    CheckVisibleLines()
                End If
            ' A period typed on key up opens or refreshes the list for the word now ending in a
            ' dot.
            Case Keys.OemPeriod
                DisplayIntelliSense()
            Case Else
                ' Any other key refilters the list while it is open, so typing after the dot
                ' narrows the entries.
                If IntelliSenseList.Visible Then DisplayIntelliSense()
        End Select

        Select Case e.KeyCode

            ' Caret movement keys repaint the stored visible range, which also refreshes the
            ' parenthesis pair at the new caret position.
            Case Keys.End, Keys.Home, Keys.Left, Keys.Up, Keys.Right, Keys.Down

                ' the visible lines need to be updated by the user
                ColorVisibleLines(mVisibleTopLine, mVisibleBottomLine)

        End Select

    End Sub 'OnKeyUp

    Private Sub InsertIntelliSenseSelection()
        If IntelliSenseList.Visible Then
            ' Example: text "obj.Na" with the caret at 6 and "Name" selected in the list: the dot
            ' is at 3, the selection becomes (4, 2), "Na" is replaced by "Name", and the caret
            ' moves to 3+4+1 = 8.
            Dim DotPosition As Integer = Text.LastIndexOf(".", SelectionStart)
            Me.Select(DotPosition + 1, (SelectionStart + SelectionLength) - (DotPosition + 1))
            SelectedText = IntelliSenseList.Text
            SelectionStart = DotPosition + IntelliSenseList.Text.Length + 1
            IntelliSenseList.Visible = False
        End If
    End Sub

    Public Sub ScrollToLine(Line As Integer)
        ' The count is relative to the current position, so this scrolls by Line lines rather than
        ' to line Line.
        SendMessage(Handle, EM_LINESCROLL, 0, Line)
    End Sub

    Public Sub RepaintVisibleLines(Optional EndUpdate As Boolean = True)
        ' Passing False leaves painting off after recoloring, so the caller must call EndUpdate
        ' and Invalidate itself.
        ColorVisibleLines(mVisibleTopLine, mVisibleBottomLine, EndUpdate)
    End Sub

    Public Sub AddIntelliSenseObject(Name As String, Instance As Object)
        Dim ObjectProperties As PropertyInfo() = Instance.GetType().GetProperties()
        Dim ObjectMethods As MethodInfo() = Instance.GetType().GetMethods
        ' The name is placed in the regex unchanged, and the trailing "." is any character, so
        ' "obj" matches the word part "OBJ." that DisplayIntelliSense builds.
        Dim ObjectIntelliSense As New IntelliSense(Name, "(?i)^" & Name & ".$")
        For Each pi As PropertyInfo In ObjectProperties
            Dim ObjectIntelliSenseResult As New IntelliSense.Result
            ObjectIntelliSenseResult.Value = pi.Name
            ObjectIntelliSenseResult.Type = IntelliSense.Result.ResultType.Property
            ObjectIntelliSense.Results.Add(ObjectIntelliSenseResult)
        Next pi
        For Each mi As MethodInfo In ObjectMethods
            ' Skips property accessor methods so each property appears once as a Property result;
            ' overloaded methods still add one entry per overload.
            If Not mi.Name.StartsWith("get_") And Not mi.Name.StartsWith("set_") Then
                Dim ObjectIntelliSenseResult As New IntelliSense.Result
                ObjectIntelliSenseResult.Value = mi.Name
                ObjectIntelliSenseResult.Type = IntelliSense.Result.ResultType.Member
                ObjectIntelliSense.Results.Add(ObjectIntelliSenseResult)
            End If
        Next
        ObjectIntelliSensePatterns.Add(ObjectIntelliSense)
    End Sub

    Public Sub RemoveIntelliSenseObject(Name As String)
        ' Match by name ignoring case; only the first match is removed.
        Dim ObjectIntelliSense As IntelliSense = ObjectIntelliSensePatterns.Find(Function(value As IntelliSense) value.Name.ToUpper = Name.ToUpper)
        If ObjectIntelliSense IsNot Nothing Then ObjectIntelliSensePatterns.Remove(ObjectIntelliSense)
    End Sub
    Public Sub AddIntelliSensePattern(Pattern As String, Results As List(Of String))
        Dim TempIntelliSense As New IntelliSense
        ' Example: "Form*." becomes "(?i)^Form[A-Za-z0-9]*[.]$", so a literal dot is required and
        ' the star stands for any letters or digits.
        TempIntelliSense.Pattern = "(?i)^" & Pattern.Replace(".", "[.]").Replace("*", "[A-Za-z0-9]*") & "$"
        ' The raw pattern text is kept as the name so RemoveIntelliSensePattern can find the entry
        ' by the same string.
        TempIntelliSense.Name = Pattern
        For Each result In Results
            Dim TempResult As New IntelliSense.Result
            TempResult.Value = result
            TempIntelliSense.Results.Add(TempResult)
        Next
        IntelliSensePatterns.Add(TempIntelliSense)
    End Sub

    Public Sub RemoveIntelliSensePattern(Pattern As String)
        Dim TempIntelliSense As IntelliSense = IntelliSensePatterns.Find(Function(value As IntelliSense) value.Name.ToUpper = Pattern.ToUpper)
        If TempIntelliSense IsNot Nothing Then
            IntelliSensePatterns.Remove(TempIntelliSense)
        End If
    End Sub

    Private Sub DisplayIntelliSense()
        ' Example: for "OBJ.NA" before the caret, the part through the last dot is "OBJ." and is
        ' matched against patterns, while "NA" is used to filter the results.
        Dim PreviousWord As String = GetPreviousWord()
        If PreviousWord IsNot Nothing Then
            Dim Dog As String = PreviousWord.Substring(0, PreviousWord.LastIndexOf(".") + 1)
            Dim QueryWord As String = ""
            ' Patterns are tried in list order and the first match wins; object patterns are
            ' searched only if no user pattern matches.
            Dim FoundIntelliSense As IntelliSense = IntelliSensePatterns.Find(Function(value As IntelliSense) HasAMatch(value.Pattern, Dog))
            If FoundIntelliSense Is Nothing Then FoundIntelliSense = ObjectIntelliSensePatterns.Find(Function(value As IntelliSense) HasAMatch(value.Pattern, Dog))
            If PreviousWord.Contains(".") Then
                QueryWord = PreviousWord.Substring(PreviousWord.LastIndexOf(".") + 1)
            End If
            If FoundIntelliSense IsNot Nothing Then
                IntelliSenseList.Items.Clear()
                For Each result In FoundIntelliSense.Results
                    ' PreviousWord is already upper case, so comparing against each value in upper
                    ' case makes the prefix filter ignore case.
                    If QueryWord.Length > 0 Then
                        'See it contains what was already typed in
                        'This does a list box box filter on the intellisense values
                        If result.Value.ToUpper.StartsWith(QueryWord) Then _
                            IntelliSenseList.Items.Add(result)
                    Else
                        IntelliSenseList.Items.Add(result)
                    End If
                Next

                If IntelliSenseList.Items.Count > 0 Then
                    'This just sets the ItemList selectedindex to 0
                    'This helps out so you can press while you type and 
                    'that code 13 can trigger inserting 
                    IntelliSenseList.SelectedIndex = 0
                    ' The list is placed only when it first appears, so refiltering while typing
                    ' does not move it.
                    If IntelliSenseList.Visible = False Then
                        'This gets the location for the intellisense list to go
                        'And also checks the screens width and height according to the
                        'IntellliSenses height and width to make sure its in bounds of the 
                        'Screen object
                        Dim Point As Point = GetPositionFromCharIndex(SelectionStart)
                        Point += CType(IntelliSenseLocationOffset, Size)
                        ' Example: caret at Y=100 in a control 150 high, offset 17 and list height
                        ' 80: 117+80 exceeds 150, so Y becomes 117-97 = 20 and the list opens
                        ' above the caret.
                        If Point.Y + IntelliSenseList.Height > Height Then Point.Y -= IntelliSenseList.Height + IntelliSenseLocationOffset.Y
                        If Point.X + IntelliSenseList.Width > Width Then Point.X -= IntelliSenseList.Width
                        IntelliSenseList.Location = Point
                        IntelliSenseList.Visible = True
                    End If
                Else
                    IntelliSenseList.Visible = False
                End If
            End If
        End If
    End Sub

    Private Function HasAMatch(Pattern As String, PreviousWord As String) As Boolean
        ' Returns whether the regex finds a match anywhere in the word; the patterns built here
        ' are anchored with ^ and $.
        If Regex.IsMatch(PreviousWord, Pattern) Then Return True Else Return False
    End Function

    Private Function GetPreviousWord() As String
        ' Example: "obj.Na" with the caret at 6 finds the dot at 3; no space lies between it and
        ' the caret or before it, so the result is the whole "OBJ.NA". A space after the dot, or a
        ' dot at index 0, gives Nothing.
        Dim DotPosition As Integer = Text.LastIndexOf(".", SelectionStart + SelectionLength)
        If DotPosition > -1 And SelectionStart >= DotPosition Then
            'This gets a word left of the space
            Dim SpaceFromDotPosition As Integer = Text.LastIndexOf(" ", SelectionStart - 1, SelectionStart - DotPosition)
            ' With no space between the dot and the caret, the word start is searched left of the
            ' dot, first by a space and then by a line feed if one falls between that space and
            ' the dot.
            If SpaceFromDotPosition = -1 And DotPosition > 0 Then
                SpaceFromDotPosition = Text.LastIndexOf(" ", DotPosition, DotPosition + 1)
                If Text.Substring(SpaceFromDotPosition + 1, DotPosition - SpaceFromDotPosition - 1).Contains(vbLf) Then _
                    SpaceFromDotPosition = Text.LastIndexOf(vbLf, DotPosition, DotPosition + 1)
                Return Text.Substring(SpaceFromDotPosition + 1, SelectionStart - (SpaceFromDotPosition + 1)).ToUpper
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    Private Sub CheckVisibleLines()
        Dim topLeft As Integer = GetCharIndexFromPosition(New Point(1, 1))
        Dim bottomLeft As Integer = GetCharIndexFromPosition(New Point(1, Height - 1))
        Dim currentTopLine As Integer = GetLineFromCharIndex(topLeft)
        Dim currentBottomLine As Integer = GetLineFromCharIndex(bottomLeft)
        ' if the lines have changed then update
        If mVisibleTopLine <> currentTopLine Or mVisibleBottomLine <> currentBottomLine Then
            Dim start, finish As Integer
            ' Scrolling up colors from the new top line to just above the old top, clamped to the
            ' new bottom for jumps larger than the window.
            If mVisibleTopLine > currentTopLine Then
                ' scrolled up
                start = currentTopLine
                finish = (mVisibleTopLine - 1)
                ' if more than we can see then only do the visible
                If finish > currentBottomLine Then
                    finish = currentBottomLine
                End If
                ' The old bottom is saved before the range is updated so any lines added below by
                ' a taller window are colored as well.
                Dim oldBottomLine As Integer = mVisibleBottomLine
                mVisibleTopLine = currentTopLine
                mVisibleBottomLine = currentBottomLine
                ' only color the updated lines
                ColorVisibleLines(start, finish)
                ' lines that also came into view below
                If oldBottomLine < currentBottomLine Then
                    ColorVisibleLines(oldBottomLine + 1, currentBottomLine)
                End If
            ElseIf mVisibleBottomLine < currentBottomLine Then
                ' scrolled down
                start = (mVisibleBottomLine + 1)
                ' if last visible line was 0 then
                If start < currentTopLine Then
                    ' Example: range 0 to 30 jumping to 100 to 130 gives start 31, which is raised
                    ' to 100 so only visible lines are colored. A window that only shrank leaves
                    ' the stored range unchanged.
                    start = currentTopLine
                End If
                finish = currentBottomLine
                mVisibleTopLine = currentTopLine
                mVisibleBottomLine = currentBottomLine
                ' only color the updated lines
                ColorVisibleLines(start, finish)
            End If
        End If
    End Sub
    Private Sub ColorVisibleLines(From As Integer, [To] As Integer, Optional EndUpdate As Boolean = True)
        ' Coloring moves the selection and changes formatting, so the flag keeps OnTextChanged
        ' from reacting to this pass.
        mColorVisibleLines = True
        BeginUpdate()
        ' save our place
        Dim start As Integer = Me.SelectionStart
        Dim length As Integer = SelectionLength
        ' The caret, selection and horizontal scroll are saved because every coloring step moves
        ' the selection.
        mHScroll = HScrollPos

        For line As Integer = From To [To]
            ' Lines past the end of the text are skipped, so callers can pass a range larger than
            ' the document.
            If Lines.Count > line Then
                ' The order matters: strings override keywords, and comments override both, so a
                ' keyword inside a quoted or commented span takes the later color.
                ColorText(line)
                ColorString(line)
                ColorComment(line)

                If ShowParenthesesPair Then
                    ' The pair is checked against the saved caret position, not the line being
                    ' colored.
                    ColorPair(start)
                End If
            End If
        Next line

        ' reset our place
        SelectionStart = start
        SelectionLength = length
        ' Restoring the horizontal scroll also puts the vertical position at the top, which the
        ' following line-scroll by mVisibleTopLine undoes.
        HScrollPos = mHScroll
    
        ' VisibleTopLine doesn't go to zero so scroll that far
        SendMessage(Handle, EM_LINESCROLL, 0, mVisibleTopLine)
        ' With EndUpdate False, painting stays off until the caller turns it back on.
        If EndUpdate Then
            Me.EndUpdate()
            Invalidate()
        End If
        mColorVisibleLines = False
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        ' Recoloring only happens for user edits with text left of the caret, which also keeps the
        ' Substring below in range.
        If mColorVisibleLines = False And Text.Length > 0 And SelectionStart > 0 Then
            ' A Static local in an instance method is kept per control between calls.
            Static mFlagToRefresh As Boolean = False
            ' make sure any newly exposed lines are syntax colored
            CheckVisibleLines()
            ' color the current line
            Dim CurrentLine As Integer = GetLineFromCharIndex(SelectionStart)
            ' A typed ")" can pair with a "(" on an earlier line, so the whole visible range is
            ' repainted; the flag makes the next edit repaint it again so that pair highlight is
            ' redrawn.
            If Text.Substring(SelectionStart - 1, 1) = ")" Then
                ColorVisibleLines(mVisibleTopLine, mVisibleBottomLine)
                mFlagToRefresh = True
            Else
                If mFlagToRefresh Then
                    ColorVisibleLines(mVisibleTopLine, mVisibleBottomLine)
                Else
                    ' Ordinary edits recolor only the caret's line.
                    ColorVisibleLines(CurrentLine, CurrentLine)
                End If
                mFlagToRefresh = False
            End If
        End If

    End Sub 'OnTextChanged

    Private Sub ColorText(Optional LineNo As Integer = -1)
        ' color any keywords on this line

        Dim lineStart As Integer
        Dim lineIndex As Integer
        If Lines.Count > 0 Then
            ' The caret's line is used unless a line number is passed; the whole line is first
            ' reset to black on white before keywords are painted over it.
            lineIndex = GetLineFromCharIndex(SelectionStart)
            If lineIndex < Lines.Count Then

                If LineNo > -1 Then lineIndex = LineNo

                lineStart = Me.GetFirstCharIndexFromLine(lineIndex)

                Dim upperLine As String = Lines(lineIndex).ToUpper
                Dim lineLength As Integer = upperLine.Length

                Dim lineEnd As Integer = lineStart + lineLength
                Dim index As Integer

                If index <> lineEnd Then
                    SelectionStart = lineStart + index
                    SelectionLength = lineLength
                    SelectionColor = Color.Black
                    ' default colors
                    SelectionBackColor = Color.White

                    For Each clr As KeyWord In Keywords
                        index = upperLine.IndexOf(clr.Text.ToUpper, 0)
                        Do While index <> -1 And lineStart + index <= lineEnd
                            ' Matches whole words only: the characters on both sides must be
                            ' neither letters nor digits, or the line edge. Example: keyword "If"
                            ' colors "IF X" but not "ELSIF" or "IFX".
                            If (index = 0 OrElse upperLine.Substring(index - 1, 1) Like "*[!A-Za-z0-9]*") And (lineEnd <= lineStart + index + clr.Text.Length OrElse upperLine.Substring(index + clr.Text.Length, 1) Like "*[!A-Za-z0-9]*") Then
                                SelectionStart = lineStart + index
                                SelectionLength = clr.Text.Length
                                SelectionColor = clr.ForeGroundColor
                                SelectionBackColor = clr.BackGroundColor

                                SelectionStart = lineStart + index + clr.Text.Length
                                SelectionLength = 0
                                SelectionColor = Color.Black
                                ' default colors
                                SelectionBackColor = Color.White
                            End If

                            ' The search resumes one character after the last hit, so overlapping
                            ' occurrences are also tested.
                            index = upperLine.IndexOf(clr.Text.ToUpper, index + 1)
                        Loop
                    Next clr
                End If


            End If
        End If

    End Sub

    Private Sub ColorComment(Optional LineNo As Integer = -1)

        Dim lineStart As Integer
        Dim lineIndex As Integer
        'If they are not filtering by line
        If Lines.Count > 0 Then
            'This gets the line the cursor is at 
            lineIndex = GetLineFromCharIndex(SelectionStart)
            If lineIndex < Lines.Count Then
                'This checks if you came in here from the auto color
                If LineNo > -1 Then lineIndex = LineNo
                'This gets the first character of the current line
                lineStart = Me.GetFirstCharIndexOfCurrentLine
                'This gets where the start of the comment is at
                Dim currentLine As String = Lines(lineIndex)
                Dim lineLength As Integer = currentLine.Length
                Dim lineEnd As Integer = lineStart + lineLength
                Dim index As Integer

                If index <> lineEnd Then
                    'This checks if the line has a comment tag
                    index = currentLine.IndexOf(CommentTag, 0)
                    If index <> -1 Then
                        ' comment found
                        SelectionStart = lineStart + index
                        ' The comment span runs from the tag to the end of the line.
                        SelectionLength = lineEnd - lineStart - index
                        SelectionColor = CommentForeColor
                        SelectionBackColor = CommentBackColor
                        ' reset
                        SelectionStart = lineEnd
                        SelectionLength = 0
                        SelectionColor = Color.Black
                        ' default color
                    End If
                End If
            End If
        End If
    End Sub
    'This is nearly the same as the color comment but 
    Private Sub ColorString(Optional LineNo As Integer = -1)
        Dim lineStart As Integer
        Dim lineIndex As Integer
        Dim stringEnd As Integer

        Dim inQuote As Boolean = False

        If Lines.Count > 0 Then

            lineIndex = GetLineFromCharIndex(SelectionStart)
            If lineIndex < Lines.Count Then

                If LineNo > -1 Then lineIndex = LineNo

                lineStart = Me.GetFirstCharIndexOfCurrentLine()

                Dim currentLine As String = Lines(lineIndex)
                Dim lineLength As Integer = currentLine.Length

                Dim lineEnd As Integer = lineStart + lineLength
                Dim index As Integer

                Dim startIndex As Integer


                If index <> lineEnd Then
                    'This searches for a quote character
                    index = currentLine.IndexOf(""""c, 0)
                    Do While index <> -1 And lineStart + index <= lineEnd
                        ' Each quote toggles the state, pairing quotes in order. Example: in x =
                        ' "ab" & "c", quotes at 4, 7, 11 and 13 color 4 to 7 and 11 to 13; an
                        ' unclosed last quote stays uncolored.
                        inQuote = Not inQuote ' toggled by each '"'
                        If inQuote = True Then
                            startIndex = index
                        Else
                            ' quote end found
                            SelectionStart = lineStart + startIndex
                            ' The length includes both quote characters.
                            SelectionLength = (index - startIndex) + 1
                            SelectionColor = StringForeColor
                            SelectionBackColor = StringBackColor
                            ' reset
                            SelectionStart = lineStart + index
                            SelectionLength = 0
                            SelectionColor = Color.Black
                            ' default color
                        End If
                        index = currentLine.IndexOf(""""c, index + 1)
                    Loop
                End If
            End If
        End If
    End Sub 'ColorString 

    'This is the Color Parenthesis function
    Private Sub ColorPair(Start As Integer)
        ' Acts only when the character just left of Start is ")".
        If Text.Length > 0 And Start > 0 Then
            Dim LastChar As String = Text.Substring(Start - 1, 1)
            Dim NumOpen As Integer
            Dim NumClose As Integer
            Dim CharClose As String = Nothing
            Dim CharOpen As String = Nothing
            'This sets the character to close and open checks
            If LastChar = ")" Then
                CharOpen = "("
                CharClose = ")"
            End If
            'This does the math for open and closed parethesis
            If CharClose IsNot Nothing Then
                Dim TextToStart As String = Text.Substring(0, Start - 1)
                ' Counts parentheses before the ")"; the backward search runs only when openers
                ' outnumber closers, so a ")" with no possible partner is left alone.
                NumClose = Regex.Matches(TextToStart, "[" & CharClose & "]").Count
                NumOpen = Regex.Matches(TextToStart, "[" & CharOpen & "]").Count
            End If

            If NumOpen > NumClose Then
                'If there are more openers then closer then we need to find the
                'Pair. Actually the mathch pair should always be on the left
                Dim TextToStart As String = Text.Substring(0, Start - 1)
                Dim OpenLocation As Integer = -1
                Dim IndexToStart As Integer = TextToStart.Length
                Dim Depth As Integer = 0
                ' Scans left, counting nested pairs. Example: "f(a(b))" with Start at 7 scans
                ' "f(a(b)", depth rises at index 5, falls at the "(" at 3, and stops at the "(" at
                ' 1, so indexes 1 and 6 are highlighted.
                For i = IndexToStart - 1 To 0 Step -1
                    Dim c As String = TextToStart.Substring(i, 1)
                    If c = CharClose Then
                        Depth += 1
                    ElseIf c = CharOpen Then
                        If Depth = 0 Then
                            OpenLocation = i
                            Exit For
                        End If
                        Depth -= 1
                    End If
                Next i
                'This searchs for the opener going backwards until it can find the first match
                If OpenLocation <> -1 Then
                    'Color the opening and closing brace if one was found
                    'ColorOpen
                    SelectionStart = OpenLocation
                    SelectionLength = 1
                    SelectionBackColor = ParenthesesBackColor
                    SelectionStart = OpenLocation + 1
                    SelectionLength = 0
                    SelectionBackColor = Color.Black
                    'Color the close location
                    'ColorClose
                    SelectionStart = Start - 1
                    SelectionLength = 1
                    SelectionBackColor = ParenthesesBackColor
                    SelectionStart = Start
                    SelectionLength = 0
                    SelectionBackColor = Color.Black
                End If
            End If
        End If
    End Sub 'ColorPair

#End Region

#Region " Public Nested Types "

    ''' <summary>
    ''' A word to color and its colors; ColorText matches Text ignoring case and only as a whole
    ''' word.
    ''' </summary>
    Public Class KeyWord
        ''' <summary>
        ''' Keyword text
        ''' </summary>
        <Category("Appearance")>
        Property Text() As String
        ''' <summary>
        ''' Keyword BackGround Color to hightlight
        ''' </summary>
        <Category("Colors")>
        Property BackGroundColor() As Color

        ''' <summary>
        ''' Keyword ForeGround Color to
        ''' </summary>
        <Category("Colors")>
        Property ForeGroundColor() As Color
        ''' <summary>
        ''' New Keyword
        ''' </summary>
        Sub New()
            ' Defaults used when a keyword is created without colors, such as in the designer's
            ' collection editor.
            ForeGroundColor = Color.Blue
            BackGroundColor = Color.White
        End Sub
        Sub New(Text As String, ForeGroundColor As Color, BackGroundColor As Color)
            Me.Text = Text
            Me.ForeGroundColor = ForeGroundColor
            Me.BackGroundColor = BackGroundColor
        End Sub
        Public Overrides Function ToString() As String
            Return "[" & Text & "] " & ForeGroundColor.Name & " on " & BackGroundColor.Name
        End Function
    End Class 'Keyword

    ''' <summary>
    ''' A regex pattern paired with the completion entries shown when the word before the caret, up
    ''' to its last dot, matches it.
    ''' </summary>
    Public Class IntelliSense
        ''' <summary>
        ''' This is a display name for the intellisense
        ''' </summary>
        Property Name As String = ""

        ''' <summary>
        ''' This is a regex string to use
        ''' </summary>
        ''' <returns></returns>
        Property Pattern As String

        ''' <summary>
        ''' This contains the results for the pattern
        ''' </summary>
        ''' <returns></returns>
        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Property Results As New List(Of Result)

        ''' <summary>
        ''' This sets the pattern and default results
        ''' </summary>
        Sub New()

        End Sub

        Sub New(Pattern As String)
            Me.Pattern = Pattern
        End Sub

        ''' <summary>
        ''' This sets the pattern and client configurable results
        ''' </summary>
        Sub New(Name As String, Pattern As String)
            Me.Name = Name
            Me.Pattern = Pattern
        End Sub

        Public Overrides Function ToString() As String
            Return "Regex: " & Pattern
        End Function

        Public Class Result
            Public Sub New()

            End Sub
            ''' <summary>
            ''' This is the value of the Result
            ''' </summary>
            ''' <returns></returns>
            Property Value As String
            ''' <summary>
            ''' This is the type of result
            ''' </summary>
            ''' <returns></returns>
            Property Type As ResultType
            Public Overrides Function ToString() As String
                ' The ListBox displays this value, and IntelliSenseList.Text returns it when
                ' inserting the selection.
                Return Value
            End Function

            ''' <summary>
            ''' Property marks entries from reflected properties; Member marks entries from methods.
            ''' </summary>
            Enum ResultType
                [Property]
                Member
            End Enum
        End Class
    End Class
#End Region
End Class 'SyntaxTextBox

End Namespace
