' Holds a tree of scripted components that is loaded from and saved to SynthEngine.xml through one
' shared XmlSerializer, and runs a single component output's scripts to fill that output's Synth
' list and its Insert and Text results. Run finds a component and an output by their Comment text
' and loads each data source from its script. It then executes the DXF, Insert and Text blocks in
' that order. Each block builds a stack of For loops and a chain of If lines from the output's
' Condition and then the block's own Condition, and repeats its body through ForLoopNext until the
' outermost loop runs past its end. Script values pass through GetText and GetString, which
' replace variable, data-source and nested Data references with text before numeric values go to
' Utility.ToRPN and SolveRPN. The loop stack, condition chain and variables live in instance
' fields shared by these methods, so every block resets the loop stack and condition chain before
' loading its own conditions.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization

Namespace IO

    ''' <summary>
    ''' Serialized as the document root; only the Components list reaches the file, since every
    ''' other field is private or marked XmlIgnore.
    ''' </summary>
    <XmlRoot()>
    Public Class SynthEngine

        ''' <summary>
        ''' XmlElement on a list writes each component as its own repeated Components element with
        ''' no wrapping element; Run finds components in this list by Comment.
        ''' </summary>
        <XmlElement("Components")>
        Public Components As New List(Of Component)
        ''' <summary>
        ''' Cached engine handed out by Instance; Reload swaps it for a freshly read one.
        ''' </summary>
        <XmlIgnore()>
        Private Shared mInstance As SynthEngine
        ''' <summary>
        ''' One serializer shared by Open and Save, built once for the SynthEngine type.
        ''' </summary>
        <XmlIgnore()>
        Private Shared mSerializer As New Xml.Serialization.XmlSerializer(GetType(SynthEngine))
        ''' <summary>
        ''' Active For loops, outermost first: loops from the output's Condition come before those
        ''' from the block's Condition, and each entry's Value is its current counter.
        ''' </summary>
        <XmlIgnore()>
        Private mForList As New List(Of ForLoop)
        ''' <summary>
        ''' Index into mForList of the loop that ForLoopNext steps next; it points at the innermost
        ''' loop after loading and moves outward when inner loops finish.
        ''' </summary>
        <XmlIgnore()>
        Private mForListIndex As Integer
        ''' <summary>
        ''' Condition lines of the current block joined by line feeds, with later If lines rewritten
        ''' to AndIf; it must be reset to an empty string before LoadForAndIfStatements appends to
        ''' it, because that method calls Trim on it.
        ''' </summary>
        <XmlIgnore()>
        Private mIfStatements As String
        ''' <summary>
        ''' VAR.* values set by scripts and read back by GetString; all DXF blocks of one Run share
        ''' them, while each Insert and Text block clears them before it starts.
        ''' </summary>
        <XmlIgnore()>
        Private mVariables As New List(Of Variable)
        ''' <summary>
        ''' Becomes True after the first pass over an output script in a Run; from then on,
        ''' output-script VAR lines only create missing variables and leave existing values alone.
        ''' </summary>
        <XmlIgnore()>
        Private mOutputVariablesLoaded As Boolean

        ''' <summary>
        ''' Loads the engine from disk on first use and falls back to an empty engine when loading
        ''' gives Nothing, so callers always receive an object.
        ''' </summary>
        Public Shared ReadOnly Property Instance() As SynthEngine
            Get
                If mInstance Is Nothing Then
                    mInstance = Open()
                End If
                If mInstance Is Nothing Then
                    mInstance = New SynthEngine
                End If
                Return mInstance
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing when the XML root does not match this type and also when reading throws,
        ''' leaving the fallback to Instance and Reload.
        ''' </summary>
        Private Shared Function Open() As SynthEngine
            Dim Reader As New XmlTextReader(Utility.AppPath & "SynthEngine.xml")
            Try
                If mSerializer.CanDeserialize(Reader) Then
                    Open = mSerializer.Deserialize(Reader)
                Else
                    Open = Nothing
                End If
            Catch ex As Exception
                Open = Nothing
            End Try
            ' The reader is closed in both outcomes because any exception is caught above.
            Reader.Close()
        End Function

        ''' <summary>
        ''' Replaces the shared instance rather than this object, so a caller holding the old
        ''' reference keeps the old components; read Instance again after calling it.
        ''' </summary>
        Public Overloads Sub Reload()
            mInstance = Open()
            If mInstance Is Nothing Then
                mInstance = New SynthEngine
            End If
        End Sub

        ''' <summary>
        ''' Overwrites SynthEngine.xml in the application folder with this object's Components;
        ''' runtime fields such as Synth lists, loop state and loaded data sources are excluded by
        ''' XmlIgnore.
        ''' </summary>
        Public Overloads Sub Save()
            Dim Writer As New XmlTextWriter(Utility.AppPath & "SynthEngine.xml", Nothing)
            mSerializer.Serialize(Writer, Me)
            Writer.Close()
        End Sub

        ''' <summary>
        ''' Runs one output of one component, addressed as 'ComponentComment.OutputComment', and
        ''' returns that output with its SynthList and block results filled. Type picks which block
        ''' kinds run; Unknown still loads data sources but runs no blocks. A missing component or
        ''' output returns Nothing.
        ''' </summary>
        Public Overloads Function Run(ByVal Name As String, Optional ByVal Type As ScriptType = ScriptType.All) As Component.Output
            ' Exactly one dot is required; a name such as 'A' or 'A.B.C' leaves mOutput as Nothing
            ' and returns straight away.
            Dim Names() As String = Name.Split(".")

            Dim mComponent As Component = Nothing
            Dim mOutput As Component.Output = Nothing
            If Names.Length = 2 Then

                'Find the Component
                Dim Comp As Component
                For Each Comp In Components
                    ' Compares the trimmed comment ignoring case; the first matching component
                    ' wins, so a later component with the same comment is unreachable here.
                    If Comp.Comment.Trim.ToUpper = Names(0).ToUpper Then
                        mComponent = Comp
                        Exit For
                    End If
                Next

                If Not mComponent Is Nothing Then

                    'Find the Output
                    Dim Out As Component.Output
                    For Each Out In mComponent.Outputs
                        ' Outputs are matched the same way, first match ignoring case.
                        If Out.Comment.Trim.ToUpper = Names(1).ToUpper Then
                            mOutput = Out
                            Exit For
                        End If
                    Next
                    ' Results from the previous run are dropped even when the output turns out to
                    ' be disabled, so a disabled output comes back with an empty SynthList.
                    If Not mOutput Is Nothing Then mOutput.SynthList.Clear()

                    If Not mOutput Is Nothing AndAlso mOutput.Enabled And mComponent.Enabled Then
                        'Load the DataSource DataSets
                        LoadDataSources(mComponent)

                        ' Variables and the output-variable flag start clean for each run; each
                        ' block kind's first output-script pass relies on the flag being False.
                        mVariables.Clear()
                        mOutputVariablesLoaded = False
                        ' Whatever kinds are selected run in the order DXF, Insert, Text, and each
                        ' kind covers all blocks of that kind.
                        Select Case Type
                            Case ScriptType.All
                                ExecuteDXFs(mComponent, mOutput)
                                ExecuteInserts(mComponent, mOutput)
                                ExecuteTexts(mComponent, mOutput)
                            Case ScriptType.DXF
                                ExecuteDXFs(mComponent, mOutput)
                            Case ScriptType.DXFAndInsert
                                ExecuteDXFs(mComponent, mOutput)
                                ExecuteInserts(mComponent, mOutput)
                            Case ScriptType.DXFAndText
                                ExecuteDXFs(mComponent, mOutput)
                                ExecuteTexts(mComponent, mOutput)
                            Case ScriptType.Insert
                                ExecuteInserts(mComponent, mOutput)
                            Case ScriptType.InsertAndText
                                ExecuteInserts(mComponent, mOutput)
                                ExecuteTexts(mComponent, mOutput)
                            Case ScriptType.Text
                                ExecuteTexts(mComponent, mOutput)
                        End Select


                        Return mOutput
                    Else
                        Return mOutput
                    End If
                Else
                    Return mOutput
                End If
            Else
                Return mOutput
            End If
        End Function

        ''' <summary>
        ''' Interprets each data source script as 'Key = value' lines and fills the runtime fields
        ''' of that source. Sources are processed in list order, so a value can refer through
        ''' GetText to a source loaded before it.
        ''' </summary>
        Private Sub LoadDataSources(ByVal Component As Component)
            Dim DataSource As Component.DataSource
            For Each DataSource In Component.DataSources

                ' Text after the first apostrophe is a comment; a line that is empty after
                ' removing it is skipped.
                Dim Lines() As String = DataSource.Script.Split(vbLf)
                For Each Line As String In Lines
                    Dim Code(2) As String
                    Dim CodeValue As String = Line.Split("'")(0)
                    If CodeValue.Length > 0 Then
                        Code(0) = CodeValue.Split("=")(0).Trim
                        ' The value starts two characters past the trimmed key, matching the 'Key
                        ' = value' layout: 'My.Name = Plan' gives the key 'My.Name' (7
                        ' characters), and Substring(9) gives ' Plan', which is trimmed to 'Plan'.
                        Code(1) = CodeValue.Substring(Code(0).Length + 2).Trim

                        ' Keys are matched ignoring case; any other key is ignored.
                        Select Case Code(0).ToUpper
                            Case "MY.NAME"
                                DataSource.Name = GetText(Code(1).Trim, Component)
                            Case "MY.PATH"
                                ' A My.Path line turns the source into an INI source and opens an
                                ' INIFile on the resolved path.
                                DataSource.Type = Component.DataSource.DataSourceType.INI
                                DataSource.INIFile = New INIFile(GetText(Code(1).Trim, Component))
                            Case "MY.CONNECTIONSTRING"
                                DataSource.ConnectionString = GetText(Code(1).Trim, Component)
                            Case "MY.QUERY"
                                ' The query runs at once with the ConnectionString and Name
                                ' already read, so My.Name and My.ConnectionString must come
                                ' before My.Query in the script; a My.Query line also switches the
                                ' source to MDB and stores the DataSet returned by OpenDataSet.
                                Dim ADODS As ADODataSource = New ADODataSource(DatabaseType.OleDatabase)
                                DataSource.Type = Component.DataSource.DataSourceType.MDB
                                DataSource.Query = GetText(Code(1).Trim, Component)
                                ADODS.ConnectionString = DataSource.ConnectionString
                                ADODS.Query = DataSource.Query
                                DataSource.DataSet = ADODS.OpenDataSet(New String() {DataSource.Name})
                        End Select

                    End If
                Next Line
            Next DataSource
        End Sub

        ''' <summary>
        ''' Sorts the lines of Conditions into For headers, which push new ForLoop entries, and all
        ''' other lines, which are appended to mIfStatements; Nothing adds nothing. It is called for
        ''' the output condition first and the block condition second, so the block's loops become
        ''' the inner ones.
        ''' </summary>
        Private Sub LoadForAndIfStatements(ByVal Component As Component, ByVal Conditions As String)
            If Not IsNothing(Conditions) Then
                ' Puts spaces inside parentheses so that '(x)' tokenizes as '( x )', then removes
                ' them again next to quote characters so quoted strings keep their parentheses
                ' attached.
                Dim Lines() As String = Conditions.Replace("(", "( ").Replace(")", " )").Replace("( """, "(""").Replace(""" )", """)").Split(vbLf)
                Dim B As Integer
                For B = 0 To Lines.Length - 1
                    ' Text after the first apostrophe is dropped as a comment.
                    Dim Line As String = Lines(B).Split("'")(0)
                    If Line.ToUpper.StartsWith("FOR") Then
                        'Replace all variables with their value
                        For Each VarForLoop As ForLoop In mForList
                            ' Substitutes each loop already on the stack so that an inner loop's
                            ' bounds can depend on outer counters; padding the line with spaces
                            ' lets matches at either end work. The '&' forms glue the value to the
                            ' neighbouring text: with i at 2, 'Row & i' becomes 'Row2'.
                            Line = (" " & Line & " ").Replace(" & " & VarForLoop.Variable & " ", VarForLoop.Value & " ").Trim
                            Line = (" " & Line & " ").Replace(" " & VarForLoop.Variable & " & ", " " & VarForLoop.Value).Trim
                            Line = (" " & Line & " ").Replace(" " & VarForLoop.Variable & " ", " " & VarForLoop.Value & " ").Trim
                            Line = (" " & Line & " ").Replace("." & VarForLoop.Variable & ".", "." & VarForLoop.Value & ".").Trim
                        Next
                        Dim FL As New ForLoop
                        'Set Variables
                        FL.Variable = Line.Substring(4, 1)

                        ' The From text runs from column 8 up to the space before 'TO', which
                        ' assumes single spaces in 'For <v> = <from> To ...': in 'For i = 1 To 10
                        ' Step 2' the uppercased line has 'TO' at 10, and Substring(8, 1) gives
                        ' '1'.
                        FL.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Line.Substring(8, Line.ToUpper.IndexOf("TO") - 9), Component)), Nothing)
                        ' The counter starts at From.
                        FL.From = FL.Value
                        If Line.ToUpper.IndexOf("STEP") > 0 Then
                            ' With Step, the To text runs from three past 'TO' to just before the
                            ' space ahead of 'STEP': STEP at 16 gives Substring(13, 16 - 1 - 13) =
                            ' '10', and the Step text starts at 16 + 5 = 21, giving '2'.
                            FL.To = Utility.SolveRPN(Utility.ToRPN(GetText(Line.Substring(Line.ToUpper.IndexOf("TO") + 3, Line.ToUpper.IndexOf("STEP") - 1 - (Line.ToUpper.IndexOf("TO") + 3)), Component)), Nothing)
                            FL.Step = Utility.SolveRPN(Utility.ToRPN(GetText(Line.Substring(Line.ToUpper.IndexOf("STEP") + 5), Component)), Nothing)
                        Else
                            ' Without Step, the rest of the line after 'TO ' is the bound, and the
                            ' step defaults to 1.
                            FL.To = Utility.SolveRPN(Utility.ToRPN(GetText(Line.Substring(Line.ToUpper.IndexOf("TO") + 3), Component)), Nothing)
                            FL.Step = 1
                        End If


                        mForList.Add(FL)
                        ' Points the step index at the innermost loop, which ForLoopNext advances
                        ' first.
                        mForListIndex = mForList.Count - 1
                    Else
                        ' From the second If onward, each If line gets the prefix 'And': 'If A =
                        ' 1' followed by 'If B = 2' is stored as 'If A = 1' and 'AndIf B = 2'.
                        ' Lines already written as AndIf are stored unchanged.
                        If mIfStatements.Trim.Length > 0 And Line.ToUpper.StartsWith("IF") Then
                            mIfStatements &= "And"
                        End If
                        ' Every non-For line is kept, blank or not; blank lines are skipped when
                        ' the chain is evaluated.
                        mIfStatements &= Line & vbLf
                    End If
                Next B
            End If
        End Sub

        ''' <summary>
        ''' Recomputes From, To and Step of the loops declared in Conditions after an outer loop has
        ''' advanced, so inner bounds that depend on outer counters follow them. Value is left alone
        ''' here; ForLoopNext sets inner counters back to From afterwards.
        ''' </summary>
        Private Sub ResetForLoops(ByVal Component As Component, ByVal Conditions As String)
            If Not IsNothing(Conditions) Then
                Dim Lines() As String = Conditions.Replace("(", "( ").Replace(")", " )").Replace("( """, "(""").Replace(""" )", """)").Split(vbLf)
                For Each RawLine As String In Lines
                    Dim Line As String = RawLine
                    Line = Line.Split("'")(0)
                    If Line.ToUpper.StartsWith("FOR") Then
                        ' Finds the existing loop by its one-letter variable; only loops declared
                        ' in this condition text are recomputed.
                        Dim FL As ForLoop = mForList.Find(Function(value As ForLoop) value.Variable = Line.Substring(4, 1))

                        'Replace all variables with their value
                        For Each VarForLoop As ForLoop In mForList
                            ' The loop's own variable is skipped so that its header is not
                            ' rewritten with its own counter.
                            If VarForLoop.Variable <> FL.Variable Then
                                Line = (" " & Line & " ").Replace(" & " & VarForLoop.Variable & " ", VarForLoop.Value & " ").Trim
                                Line = (" " & Line & " ").Replace(" " & VarForLoop.Variable & " & ", " " & VarForLoop.Value).Trim
                                Line = (" " & Line & " ").Replace(" " & VarForLoop.Variable & " ", " " & VarForLoop.Value & " ").Trim
                                Line = (" " & Line & " ").Replace("." & VarForLoop.Variable & ".", "." & VarForLoop.Value & ".").Trim
                            End If
                        Next


                        'Set Variables
                        FL.From = Utility.SolveRPN(Utility.ToRPN(GetText(Line.Substring(8, Line.ToUpper.IndexOf("TO") - 9), Component)), Nothing)
                        If Line.ToUpper.IndexOf("STEP") > 0 Then
                            FL.To = Utility.SolveRPN(Utility.ToRPN(GetText(Line.Substring(Line.ToUpper.IndexOf("TO") + 3, Line.ToUpper.IndexOf("STEP") - 1 - (Line.ToUpper.IndexOf("TO") + 3)), Component)), Nothing)
                            FL.Step = Utility.SolveRPN(Utility.ToRPN(GetText(Line.Substring(Line.ToUpper.IndexOf("STEP") + 5), Component)), Nothing)
                        Else
                            FL.To = Utility.SolveRPN(Utility.ToRPN(GetText(Line.Substring(Line.ToUpper.IndexOf("TO") + 3), Component)), Nothing)
                            FL.Step = 1
                        End If
                    End If
                Next RawLine
            End If
        End Sub

        ''' <summary>
        ''' Evaluates mIfStatements against the current loop counters and returns whether the chain
        ''' holds; an empty chain passes, so a block without If lines runs on every loop pass.
        ''' </summary>
        Private Function CheckIfStatements(ByVal Component As Component) As Boolean
            Dim Lines() As String = mIfStatements.Split(vbLf)
            Dim Result As Boolean = True
            Dim IfResult As Boolean = True
            For Each Line As String In Lines
                'Replace all variables with their value
                For Each VarForLoop As ForLoop In mForList
                    Line = (" " & Line & " ").Replace(" & " & VarForLoop.Variable & " ", VarForLoop.Value & " ").Trim
                    Line = (" " & Line & " ").Replace(" " & VarForLoop.Variable & " & ", " " & VarForLoop.Value).Trim
                    Line = (" " & Line & " ").Replace(" " & VarForLoop.Variable & " ", " " & VarForLoop.Value & " ").Trim
                    Line = (" " & Line & " ").Replace("." & VarForLoop.Variable & ".", "." & VarForLoop.Value & ".").Trim
                Next
                If Line.Trim.Length > 0 Then
                    ' Result threads through the lines: an If line starts a new value, an AndIf
                    ' line ands its test onto the previous value, and any other non-blank line
                    ' sets Result to False.
                    Result = ExecuteCondition(Line, Result, Component)
                    ' IfResult keeps the value of the most recent line starting with 'If', matched
                    ' case-sensitively; AndIf lines do not match this test.
                    If Line.StartsWith("If") Then
                        IfResult = Result
                    End If
                End If
            Next Line
            ' For example, with 'If A = 1' true and 'AndIf B = 2' false, Result ends False and the
            ' block body is skipped on this pass.
            IfResult = IfResult And Result
            Return IfResult
        End Function

        ''' <summary>
        ''' Evaluates one If or AndIf line. An If line returns its own test, and an AndIf line
        ''' returns CurrentValue And its test. The test compares a reference with one or more
        ''' ';'-separated alternatives, all resolved through GetText, and an optional leading Not
        ''' inverts it.
        ''' </summary>
        Private Function ExecuteCondition(ByVal Line As String, ByVal CurrentValue As Boolean, ByVal Component As Component) As Boolean
            Dim Variable As String
            Dim Negate As Boolean = False

            ' Undoes the padding added inside parentheses when the conditions were loaded.
            Line = Line.Replace("( ", "(").Replace(" )", ")")

            ' The keywords are matched case-sensitively and must be followed by a space; any other
            ' line reaches the final Else and returns False.
            If Line.StartsWith("If ") Or Line.StartsWith("AndIf ") Then
                Dim Str As String = Line.Replace("AndIf ", "").Trim.Replace("If ", "").Trim
                ' Negate starts True under Not, and a successful comparison flips it once, so the
                ' result means 'matched' or, with Not, 'not matched'.
                If Str.StartsWith("Not") Then
                    Str = Str.Replace("Not ", "")
                    Negate = True
                End If
                ' The operators are tested in this order because they overlap: '<>' comes before
                ' '>' and '<', and '.=' and '=.' come before '='.
                If Str.Contains("<>") Then
                    Variable = Str.Split("<")(0).Trim
                    ' Matches when the reference differs, ignoring case, from one of the listed
                    ' values; Substring(1) drops the '>' left after splitting on '<'.
                    For Each Value As String In Str.Split("<")(1).Substring(1).Trim.Split(";")
                        If GetText(Variable, Component).ToUpper <> GetText(Value, Component).ToUpper Then
                            Negate = Not Negate
                            Exit For
                        End If
                    Next
                ElseIf Str.Contains(".=") Then
                    ' '.=' is a starts-with test. It is rewritten to '/|' so that a split on '/'
                    ' separates the reference from the value list, and the leading '|' is then
                    ' dropped: 'If Var.Code .= AB' matches a Code of 'abx'.
                    Variable = Str.Replace(".=", "/|").Split("/")(0).Trim
                    For Each Value As String In Str.Replace(".=", "/|").Split("/")(1).Substring(1).Trim.Split(";")
                        If GetText(Variable, Component).ToUpper.StartsWith(GetText(Value, Component).ToUpper) Then
                            Negate = Not Negate
                            Exit For
                        End If
                    Next
                ElseIf Str.Contains("=.") Then
                    Variable = Str.Split("=")(0).Trim
                    ' '=.' is an ends-with test; Substring(1) drops the '.' left after splitting
                    ' on '='.
                    For Each Value As String In Str.Split("=")(1).Substring(1).Trim.Split(";")
                        If GetText(Variable, Component).ToUpper.EndsWith(GetText(Value, Component).ToUpper) Then
                            Negate = Not Negate
                            Exit For
                        End If
                    Next
                ElseIf Str.Contains("=") Then
                    Variable = Str.Split("=")(0).Trim
                    ' Equality ignoring case against each alternative: 'If Var.Side = L;R' holds
                    ' when Side resolves to 'l', 'L', 'r' or 'R'.
                    For Each Value As String In Str.Split("=")(1).Trim.Split(";")
                        If GetText(Variable, Component).ToUpper = GetText(Value, Component).ToUpper Then
                            Negate = Not Negate
                            Exit For
                        End If
                    Next
                ElseIf Str.Contains(">") Then
                    Variable = Str.Split(">")(0).Trim
                    For Each Value As String In Str.Split(">")(1).Trim.Split(";")
                        ' '>' and '<' compare numbers through Val, so text that does not start
                        ' with a number counts as 0.
                        If Val(GetText(Variable, Component).ToUpper) > Val(GetText(Value, Component).ToUpper) Then
                            Negate = Not Negate
                            Exit For
                        End If
                    Next
                ElseIf Str.Contains("<") Then
                    Variable = Str.Split("<")(0).Trim
                    For Each Value As String In Str.Split("<")(1).Trim.Split(";")
                        If Val(GetText(Variable, Component).ToUpper) < Val(GetText(Value, Component).ToUpper) Then
                            Negate = Not Negate
                            Exit For
                        End If
                    Next Value
                ElseIf Str.Contains("()") Then
                    Variable = Str.Split("(")(0).Trim
                    ' '()' is a contains test written as 'Ref() value'; Substring(1) skips the ')'
                    ' left after splitting on '('.
                    For Each Value As String In Str.Split("(")(1).Substring(1).Trim.Split(";")
                        If GetText(Variable, Component).ToUpper.Contains(GetText(Value, Component).ToUpper) Then
                            Negate = Not Negate
                            Exit For
                        End If
                    Next Value
                End If
            End If

            ' A line starting with neither If nor AndIf evaluates to False.
            If Line.StartsWith("If") Then
                Return Negate
            ElseIf Line.StartsWith("AndIf") Then
                Return CurrentValue And Negate
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Runs each enabled DXF block of the output. On every loop pass whose conditions hold, it
        ''' evaluates the output script's VAR and My.File lines, then the block's
        ''' My.&lt;drawing&gt;.&lt;property&gt; and VAR lines, and merges the resulting master
        ''' drawings into the Synth for the target file.
        ''' </summary>
        Private Sub ExecuteDXFs(ByVal Component As Component, ByVal Output As Component.Output)
            Dim DXF As Component.Output.DXF
            For Each DXF In Output.DXFs
                If DXF.Enabled Then
                    ' The loop stack and condition chain are rebuilt for each block; variables are
                    ' not cleared here, so values carry over between DXF blocks of one run.
                    mForList.Clear()
                    mIfStatements = ""
                    mForListIndex = 0
                    ' The output condition is loaded first, so its loops are the outer ones and
                    ' its If comes first in the chain.
                    LoadForAndIfStatements(Component, Output.Condition)
                    LoadForAndIfStatements(Component, DXF.Condition)


                    Do
                        ' Each pass collects only its own drawings; drawings from earlier passes
                        ' have already been merged into SynthList below.
                        DXF.MasterList.Clear()
                        If CheckIfStatements(Component) Then
                            Dim DXFFileName As String = ""
                            ' The output script is read again on every pass so that the current
                            ' loop counters can be substituted into each line.
                            Dim Lines() As String = Output.Script.Replace("(", "( ").Replace(")", " )").Replace("( """, "(""").Replace(""" )", """)").Split(vbLf)
                            For Each Line As String In Lines
                                ' Only lines with '=' before any comment are assignments; all
                                ' other lines are ignored.
                                If Line.Trim.Length > 0 AndAlso Line.Split("'")(0).Contains("=") Then
                                    Line = ApplyForLoopVariables(Line.Split("'")(0))

                                    Dim Code As String = Line.Split("=")(0).Trim
                                    Dim Command() As String = Code.Split(".")
                                    ' Value is the text after the first '=', up to any further
                                    ' '='.
                                    Dim Value As String = Line.Split("=")(1).Trim

                                    Select Case Command(0).ToUpper
                                        Case "VAR"
                                            Dim CurrentVariable As Variable = mVariables.Find(Function(varValue As Variable) varValue.Name.ToUpper = Command(1).ToUpper)
                                            ' On the run's first output-script pass every VAR line
                                            ' is evaluated; afterwards only missing variables are
                                            ' created, so values changed by block scripts survive
                                            ' later passes.
                                            If (Not mOutputVariablesLoaded) Or CurrentVariable Is Nothing Then
                                                If CurrentVariable Is Nothing Then
                                                    CurrentVariable = New Variable
                                                    CurrentVariable.Name = Command(1)
                                                    CurrentVariable.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                    mVariables.Add(CurrentVariable)
                                                Else
                                                    CurrentVariable.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                End If
                                            End If
                                        Case "MY"
                                            Select Case Command(1).ToUpper
                                                ' My.File names the target DXF; it is kept raw here
                                                ' and resolved with GetText only when drawings
                                                ' exist. A later My.File line overrides an earlier
                                                ' one.
                                                Case "FILE"
                                                    DXFFileName = Value
                                            End Select
                                    End Select
                                End If
                            Next Line

                            ' From here on, output-script VAR lines no longer overwrite existing
                            ' variables for the rest of this run.
                            mOutputVariablesLoaded = True
                            Lines = DXF.Script.Replace("(", "( ").Replace(")", " )").Replace("( """, "(""").Replace(""" )", """)").Split(vbLf)
                            For Each Line As String In Lines
                                ' Only lines starting with 'My.' or 'VAR.' (any case) count; the
                                ' comment is stripped after this test.
                                If (Line.Trim.Length > 0) AndAlso (Line.ToUpper.StartsWith("MY.") Or Line.ToUpper.StartsWith("VAR.")) Then
                                    Line = ApplyForLoopVariables(Line.Split("'")(0))

                                    Dim Code As String = Line.Split("=")(0).Trim
                                    Dim Command() As String = Code.Split(".")
                                    Dim Value As String = Line.Split("=")(1).Trim
                                    Dim CurrentMasterDrawing As MasterDrawing
                                    Dim CurrentVariable As Variable

                                    Select Case Command(0).ToUpper
                                        Case "MY"
                                            ' 'My.<name>.<property>' addresses a master drawing by
                                            ' name, ignoring case. The drawing is created on first
                                            ' mention, so later lines add properties to the same
                                            ' drawing.
                                            CurrentMasterDrawing = DXF.MasterList.Find(Function(target As MasterDrawing) target.Name.ToUpper = Command(1).ToUpper)
                                            If CurrentMasterDrawing Is Nothing Then
                                                CurrentMasterDrawing = New MasterDrawing
                                                CurrentMasterDrawing.Name = Command(1)
                                                DXF.MasterList.Add(CurrentMasterDrawing)
                                            End If
                                            ' X, Y, Scale and Rotation are evaluated as numbers;
                                            ' File and ExtendedData stay text.
                                            Select Case Command(2).ToUpper
                                                Case "FILE"
                                                    CurrentMasterDrawing.File = GetText(Value, Component)
                                                Case "X"
                                                    CurrentMasterDrawing.X = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                Case "Y"
                                                    CurrentMasterDrawing.Y = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                Case "SCALE"
                                                    CurrentMasterDrawing.Scale = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                Case "ROTATION"
                                                    CurrentMasterDrawing.Rotation = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                Case "EXTENDEDDATA"
                                                    CurrentMasterDrawing.ExtendedData = GetText(Value, Component)
                                                Case Else
                                                    ' Any other property becomes a named numeric
                                                    ' variable on the drawing, with brackets removed:
                                                    ' 'My.Door.[Width] = 900' adds a variable 'Width'
                                                    ' evaluated from '900'. Each such line appends a new
                                                    ' entry.
                                                    CurrentMasterDrawing.Variables.Add(New MasterDrawing.Variable(Command(2).Replace("[", "").Replace("]", ""), Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)))
                                            End Select
                                        Case "VAR"
                                            ' In DXF scripts a VAR assignment replaces the value,
                                            ' whereas Insert and Text scripts combine it with the
                                            ' existing one.
                                            CurrentVariable = mVariables.Find(Function(varValue As Variable) varValue.Name.ToUpper = Command(1).ToUpper)
                                            If CurrentVariable Is Nothing Then
                                                CurrentVariable = New Variable
                                                CurrentVariable.Name = Command(1)
                                                CurrentVariable.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                mVariables.Add(CurrentVariable)
                                            Else
                                                CurrentVariable.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                            End If
                                    End Select
                                End If
                            Next Line

                            ' A pass that defined no drawings contributes nothing, and its My.File
                            ' is not resolved.
                            If DXF.MasterList.Count > 0 Then
                                ' The extension is replaced however it was typed, and the name
                                ' keeps its case (file names are case-sensitive here):
                                ' /a/plan.dxf gives /a/plan.SPC next to /a/plan.dxf.
                                ' Matching on DXFFile merges every block and pass that targets the
                                ' same file into one Synth.
                                Dim DXFFile As String = GetText(DXFFileName, Component)
                                ' The lookup ignores case, so paths that differ only in case share
                                ' one Synth.
                                Dim CurrentDXF As Synth = Output.SynthList.Find(Function(target As Synth) target.DXFFile.ToUpper = DXFFile.ToUpper)
                                If CurrentDXF Is Nothing Then
                                    CurrentDXF = New Synth(System.IO.Path.ChangeExtension(DXFFile, ".SPC"), DXFFile)
                                End If
                                Dim MasterDrawing As MasterDrawing
                                For Each MasterDrawing In DXF.MasterList
                                    ' Each drawing becomes one master section, and each of its
                                    ' variables is passed with the same value for both value
                                    ' arguments.
                                    Dim CurrentMasterDrawing As Synth.MasterSection = CurrentDXF.AddMasterSection(MasterDrawing.File, MasterDrawing.X, MasterDrawing.Y, MasterDrawing.Scale, MasterDrawing.Rotation)
                                    Dim Variable As MasterDrawing.Variable
                                    For Each Variable In MasterDrawing.Variables
                                        CurrentMasterDrawing.AddVariableSection(Variable.Name, Variable.Value, Variable.Value)
                                    Next Variable
                                    CurrentMasterDrawing = Nothing
                                    ' Extended data from all drawings is concatenated onto the
                                    ' Synth in list order.
                                    CurrentDXF.ExtendedData &= MasterDrawing.ExtendedData
                                Next MasterDrawing

                                ' A Synth found in SynthList is already there; only a newly
                                ' created one is added.
                                If Not (Output.SynthList.Contains(CurrentDXF)) Then
                                    Output.SynthList.Add(CurrentDXF)
                                End If
                            End If
                        End If
                    Loop While ForLoopNext(Component, DXF.Condition)


                End If
            Next DXF
        End Sub

        ''' <summary>
        ''' Runs each enabled Insert block in the same pattern as the DXF blocks, but writes its
        ''' results onto the Insert object itself.
        ''' </summary>
        Private Sub ExecuteInserts(ByVal Component As Component, ByVal Output As Component.Output)
            Dim Insert As Component.Output.Insert
            For Each Insert In Output.Inserts
                If Insert.Enabled Then
                    mForList.Clear()
                    mIfStatements = ""
                    mForListIndex = 0
                    ' Unlike DXF blocks, each Insert starts with no variables, so the output
                    ' script's VAR lines are evaluated again on this block's first pass even
                    ' though the loaded flag is already set.
                    mVariables.Clear()
                    LoadForAndIfStatements(Component, Output.Condition)
                    LoadForAndIfStatements(Component, Insert.Condition)
                    Do
                        If CheckIfStatements(Component) Then
                            Insert.OK = True

                            Dim Lines() As String = Output.Script.Replace("(", "( ").Replace(")", " )").Replace("( """, "(""").Replace(""" )", """)").Split(vbLf)
                            For Each Line As String In Lines
                                If Line.Trim.Length > 0 AndAlso Line.Split("'")(0).Contains("=") Then
                                    Line = ApplyForLoopVariables(Line.Split("'")(0))

                                    Dim Code As String = Line.Split("=")(0).Trim
                                    Dim Command() As String = Code.Split(".")
                                    Dim Value As String = Line.Split("=")(1).Trim

                                    Select Case Command(0).ToUpper
                                        Case "VAR"
                                            Dim CurrentVariable As Variable = mVariables.Find(Function(target As Variable) target.Name.ToUpper = Command(1).ToUpper)
                                            ' Same rule as in the DXF output pass: existing
                                            ' variables are overwritten only before the run's
                                            ' first output-script pass.
                                            If (Not mOutputVariablesLoaded) Or CurrentVariable Is Nothing Then
                                                If CurrentVariable Is Nothing Then
                                                    CurrentVariable = New Variable
                                                    CurrentVariable.Name = Command(1)
                                                    CurrentVariable.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                    mVariables.Add(CurrentVariable)
                                                Else
                                                    CurrentVariable.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                End If
                                            End If
                                    End Select
                                End If
                            Next Line

                            mOutputVariablesLoaded = True
                            Lines = Insert.Script.Replace("(", "( ").Replace(")", " )").Replace("( """, "(""").Replace(""" )", """)").Split(vbLf)
                            For Each Line As String In Lines
                                If (Line.Trim.Length > 0) AndAlso (Line.ToUpper.StartsWith("MY.") Or Line.ToUpper.StartsWith("VAR.")) Then
                                    Line = ApplyForLoopVariables(Line.Split("'")(0))

                                    Dim Code As String = Line.Split("=")(0).Trim
                                    Dim Command() As String = Code.Split(".")
                                    Dim Value As String = Line.Split("=")(1).Trim
                                    Dim CurrentVariable As Variable

                                    Select Case Command(0).ToUpper
                                        Case "MY"
                                            ' Only X, Y and Z are read from My. lines; any other
                                            ' My. property is ignored.
                                            Select Case Command(1).ToUpper
                                                Case "X"
                                                    Insert.X = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                Case "Y"
                                                    Insert.Y = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                Case "Z"
                                                    Insert.Z = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                            End Select
                                        Case "VAR"
                                            CurrentVariable = mVariables.Find(Function(varValue As Variable) varValue.Name.ToUpper = Command(1).ToUpper)
                                            If CurrentVariable Is Nothing Then
                                                CurrentVariable = New Variable
                                                CurrentVariable.Name = Command(1)
                                                CurrentVariable.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                mVariables.Add(CurrentVariable)
                                            Else
                                                ' An existing variable is combined with the new
                                                ' value through += rather than replaced, so the
                                                ' result builds on the value left by earlier lines
                                                ' and passes.
                                                CurrentVariable.Value += Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                            End If
                                    End Select
                                End If
                            Next Line
                        Else
                            ' OK is written on every pass, so only the last pass decides it; X, Y
                            ' and Z keep the values from the last pass that met the conditions.
                            Insert.OK = False
                        End If
                    Loop While ForLoopNext(Component, Insert.Condition)
                End If
            Next Insert
        End Sub

        ''' <summary>
        ''' Runs each enabled Text block the same way as Inserts, filling the Text's position,
        ''' alignment, rotation, value, tooltip and tag from its My. lines.
        ''' </summary>
        Private Sub ExecuteTexts(ByVal Component As Component, ByVal Output As Component.Output)
            Dim Text As Component.Output.Text
            For Each Text In Output.Texts
                If Text.Enabled Then
                    mForList.Clear()
                    mIfStatements = ""
                    mForListIndex = 0
                    ' As with Inserts, variables start empty for each Text block.
                    mVariables.Clear()
                    LoadForAndIfStatements(Component, Output.Condition)
                    LoadForAndIfStatements(Component, Text.Condition)
                    Do
                        If CheckIfStatements(Component) Then
                            Text.OK = True

                            Dim Lines() As String = Output.Script.Replace("(", "( ").Replace(")", " )").Replace("( """, "(""").Replace(""" )", """)").Split(vbLf)
                            For Each Line As String In Lines
                                If Line.Trim.Length > 0 AndAlso Line.Split("'")(0).Contains("=") Then
                                    Line = ApplyForLoopVariables(Line.Split("'")(0))

                                    Dim Code As String = Line.Split("=")(0).Trim
                                    Dim Command() As String = Code.Split(".")
                                    Dim Value As String = Line.Split("=")(1).Trim

                                    Select Case Command(0).ToUpper
                                        Case "VAR"
                                            Dim CurrentVariable As Variable = mVariables.Find(Function(target As Variable) target.Name.ToUpper = Command(1).ToUpper)
                                            If (Not mOutputVariablesLoaded) Or CurrentVariable Is Nothing Then
                                                If CurrentVariable Is Nothing Then
                                                    CurrentVariable = New Variable
                                                    CurrentVariable.Name = Command(1)
                                                    CurrentVariable.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                    mVariables.Add(CurrentVariable)
                                                Else
                                                    CurrentVariable.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                End If
                                            End If
                                    End Select
                                End If
                            Next Line

                            mOutputVariablesLoaded = True
                            Lines = Text.Script.Replace("(", "( ").Replace(")", " )").Replace("( """, "(""").Replace(""" )", """)").Split(vbLf)
                            For Each Line As String In Lines
                                If (Line.Trim.Length > 0) AndAlso (Line.ToUpper.StartsWith("MY.") Or Line.ToUpper.StartsWith("VAR.")) Then
                                    Line = ApplyForLoopVariables(Line.Split("'")(0))

                                    Dim Code As String = Line.Split("=")(0).Trim
                                    Dim Command() As String = Code.Split(".")
                                    Dim Value As String = Line.Split("=")(1).Trim
                                    Dim CurrentVariable As Variable


                                    Select Case Command(0).ToUpper
                                        Case "MY"
                                            ' Property names are matched ignoring case; unknown
                                            ' names are ignored.
                                            Select Case Command(1).ToUpper
                                                Case "X"
                                                    Text.X = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                Case "Y"
                                                    Text.Y = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                Case "Z"
                                                    Text.Z = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                Case "ALIGNMENT"
                                                    ' Alignment names map to Justification members
                                                    ' ignoring case; an unrecognized name leaves
                                                    ' Alignment unchanged.
                                                    Select Case GetText(Value, Component).ToUpper
                                                        Case "BOTTOMCENTER"
                                                            Text.Alignment = Component.Output.Text.Justification.BottomCenter
                                                        Case "BOTTOMLEFT"
                                                            Text.Alignment = Component.Output.Text.Justification.BottomLeft
                                                        Case "BOTTOMRIGHT"
                                                            Text.Alignment = Component.Output.Text.Justification.BottomRight
                                                        Case "MIDDLECENTER"
                                                            Text.Alignment = Component.Output.Text.Justification.MiddleCenter
                                                        Case "MIDDLELEFT"
                                                            Text.Alignment = Component.Output.Text.Justification.MiddleLeft
                                                        Case "MIDDLERIGHT"
                                                            Text.Alignment = Component.Output.Text.Justification.MiddleRight
                                                        Case "TOPCENTER"
                                                            Text.Alignment = Component.Output.Text.Justification.TopCenter
                                                        Case "TOPLEFT"
                                                            Text.Alignment = Component.Output.Text.Justification.TopLeft
                                                        Case "TOPRIGHT"
                                                            Text.Alignment = Component.Output.Text.Justification.TopRight
                                                    End Select
                                                Case "ROTATION"
                                                    Text.Rotation = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                Case "VALUE"
                                                    Text.Value = GetText(Value, Component)
                                                Case "TOOLTIP"
                                                    ' Tooltip is appended to rather than replaced, so
                                                    ' each My.Tooltip line of each passing pass adds to
                                                    ' it; this method does not clear it.
                                                    Text.Tooltip &= GetText(Value, Component)
                                                Case "TAG"
                                                    ' Tag is a Double, so the resolved text is converted
                                                    ' to a number on assignment.
                                                    Text.Tag = GetText(Value, Component)
                                            End Select
                                        Case "VAR"
                                            CurrentVariable = mVariables.Find(Function(target As Variable) target.Name.ToUpper = Command(1).ToUpper)
                                            If CurrentVariable Is Nothing Then
                                                CurrentVariable = New Variable
                                                CurrentVariable.Name = Command(1)
                                                CurrentVariable.Value = Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                                mVariables.Add(CurrentVariable)
                                            Else
                                                ' As in Insert scripts, an existing variable is
                                                ' combined through += rather than replaced.
                                                CurrentVariable.Value += Utility.SolveRPN(Utility.ToRPN(GetText(Value, Component)), Nothing)
                                            End If
                                    End Select
                                End If
                            Next Line
                        Else
                            ' OK reflects only the last loop pass.
                            Text.OK = False
                        End If
                    Loop While ForLoopNext(Component, Text.Condition)
                End If
            Next Text
        End Sub

        ''' <summary>
        ''' Replaces one-letter loop variables in a script line with their current counters. It uses
        ''' the same padded replacements as the condition code, plus ' &amp; V.', which glues a
        ''' counter into a dotted name: with i at 2, 'My.Door &amp; i.X = 10' becomes 'My.Door2.X =
        ''' 10'.
        ''' </summary>
        Private Function ApplyForLoopVariables(ByVal Line As String) As String
            ' Replace is case-sensitive, so the variable letter must be written as it appears in
            ' the For header.
            For Each VarForLoop As ForLoop In mForList
                ' The '&' forms run before the bare ' V ' form, so the joining operator is
                ' consumed together with the variable instead of surviving as a separate token.
                Line = (" " & Line & " ").Replace(" & " & VarForLoop.Variable & " ", VarForLoop.Value & " ").Trim
                Line = (" " & Line & " ").Replace(" & " & VarForLoop.Variable & ".", VarForLoop.Value & ".").Trim
                Line = (" " & Line & " ").Replace(" " & VarForLoop.Variable & " & ", " " & VarForLoop.Value).Trim
                Line = (" " & Line & " ").Replace(" " & VarForLoop.Variable & " ", " " & VarForLoop.Value & " ").Trim
                ' '.V.' covers a counter used as a path segment: 'Src.i.Width' with i at 2 becomes
                ' 'Src.2.Width', selecting an MDB row.
                Line = (" " & Line & " ").Replace("." & VarForLoop.Variable & ".", "." & VarForLoop.Value & ".").Trim
            Next
            Return Line
        End Function

        ''' <summary>
        ''' Advances the loop stack by one pass, like nested For loops, and returns True while
        ''' another pass should run. With no loops it returns False, so the block body runs exactly
        ''' once.
        ''' </summary>
        Private Function ForLoopNext(ByVal Component As Component, ByVal Condition As String) As Boolean
            Dim ExecAgain As Boolean
            If mForList.Count = 0 Then Return False
            ' Moves outward past each inner loop that has reached its To or holds NaN, which the
            ' self-comparisons detect. The index stops at 0, and ExecAgain records that an outer
            ' loop is about to advance.
            Do While (mForList(mForListIndex).Value >= mForList(mForListIndex).To Or Not mForList(mForListIndex).Value = mForList(mForListIndex).Value Or Not mForList(mForListIndex).To = mForList(mForListIndex).To) And mForListIndex > 0
                mForListIndex -= 1
                ExecAgain = True
            Loop

            ' For loops a = 1 To 2 and b = 1 To 2, the passes run (1,1), (1,2), (2,1), (2,2).
            ' After (1,2), b is at its To, so the index moves to a, a becomes 2, the inner bounds
            ' are recomputed and b restarts at From.
            If mForList(mForListIndex).Value <= mForList(mForListIndex).To Then
                mForList(mForListIndex).Value += mForList(mForListIndex).Step
                If ExecAgain Then
                    ' Runs after the outer counter has changed, so recomputed inner bounds see the
                    ' new value; it only uses the condition text passed in, which is the block's
                    ' condition.
                    ResetForLoops(Component, Condition)
                End If
                ' Each loop inside the advanced one restarts at its From, and the index returns to
                ' the innermost loop.
                For i As Integer = mForListIndex + 1 To mForList.Count - 1
                    mForList(i).Value = mForList(i).From
                Next i
                mForListIndex = mForList.Count - 1
            End If

            ' The run ends when the outermost counter passes its To: a single loop with From 1, To
            ' 3 and Step 1 runs passes with 1, 2 and 3, and the step to 4 stops it.
            If mForList(0).Value > mForList(0).To Then
                Return False
            Else
                ' A NaN outermost counter also ends the run.
                If mForListIndex = 0 And Not mForList(mForListIndex).Value = mForList(mForListIndex).Value Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Function

        ''' <summary>
        ''' Turns an expression into text. Each space-separated token is resolved through GetString,
        ''' quoted runs are kept together, '&amp;' joins neighbours without a space, and the
        ''' .SubString, .Date and .Bool prefixes that GetString can produce are applied. All other
        ''' tokens stay separated by single spaces, so callers can pass the result on to the RPN
        ''' evaluation.
        ''' </summary>
        Private Function GetText(ByVal Line As String, ByVal Component As Component) As String
            Dim mTokens() As String = Line.Split(" ")
            Dim Quote As String = ""
            Dim InQuote As Boolean
            Dim Index As Integer
            Dim Str As String = ""

            For Each Token As String In mTokens
                ' A token starting with ').' carries a suffix written after a closing parenthesis.
                ' The suffix is inserted before the first '(' of the line, so '(x ).Bool' becomes
                ' '.Bool(x ).Bool', and GetString later turns the remaining ').Bool' token into
                ' ')'.
                If Token.StartsWith(").") Then
                    Index = Line.IndexOf("(", Token.IndexOf(")."))
                    Line = Line.Substring(0, Index) & Token.Substring(1) & Line.Substring(Index)
                End If
            Next

            ' The tokens are split again after that rewrite.
            For Each Token As String In Line.Split(" ")
                If InQuote Then
                    ' Inside a quote, tokens are collected with single spaces until one ends with
                    ' a quote; a lone '&' token there is removed together with the spaces around
                    ' it.
                    Quote &= Token & " "
                    If Quote.EndsWith(" & ") Then
                        Quote = Quote.Substring(0, Quote.Length - 3)
                    End If
                    If Token.EndsWith("""") Then
                        InQuote = False
                        Str &= GetString(Quote.Trim, Component) & " "
                        Quote = ""
                    End If
                Else
                    ' A token opens a quoted run when it starts but does not end with a quote, or
                    ' when it is a lone quote character; a token quoted at both ends is resolved
                    ' in one piece below.
                    If (Token.StartsWith("""") And Not Token.EndsWith("""")) Or Token = """" Then
                        InQuote = True
                        Quote = Token & " "
                    Else
                        ' The resolved token gets a trailing space, which keeps the
                        ' '.SubString[...]( value ) ' shape that the offsets below expect.
                        Token = GetString(Token, Component) & " "
                        If Token.StartsWith(".SubString") Then
                            Dim Start As Integer
                            Dim tStr As String
                            If Token.IndexOf(",") > -1 Then
                                Start = Val(Token.Replace(".SubString[", "").Replace("]", "").Split(",")(0))
                                Dim Length As Integer = Val(Token.Replace(".SubString[", "").Replace("]", "").Split(",")(1))
                                ' With '[start,length]' the value starts three characters past
                                ' ']', after the '( ' wrapper: '.SubString[1,3]( ABCDEF ) ' has
                                ' ']' at 14, Substring(17) is 'ABCDEF ) ', and Substring(1, 3)
                                ' gives 'BCD'.
                                tStr = Token.Substring(Token.IndexOf("]") + 3).Substring(Start, Length) & " "
                            Else
                                Start = Val(Token.Replace(".SubString[", "").Replace("]", ""))
                                ' With '[start]' only, the value is first cut out between the
                                ' wrapper's parentheses: '.SubString[2]( ABCDEF ) ' yields
                                ' 'ABCDEF' and then 'CDEF'.
                                tStr = Token.Substring(Token.IndexOf("]") + 3, Token.LastIndexOf(")") - Token.IndexOf("]") - 4).Substring(Start) & " "
                            End If
                            Token = tStr
                        ElseIf Token.StartsWith(".Date") Then
                            Token = Token.Replace(".Date", "").Replace("(", "").Replace(")", "")
                            ' The date is rewritten as month-day-year numbers without zero
                            ' padding.
                            Token = CDate(Token).Month & "-" & CDate(Token).Day & "-" & CDate(Token).Year & " "
                        ElseIf Token.StartsWith(".Bool") Then
                            Token = Token.Replace(".Bool", "").Replace("(", "").Replace(")", "")
                            ' Int turns a CBool result of True into -1, so Abs gives 1 for true
                            ' and 0 for false.
                            Token = Math.Abs(Int(CBool(Token)))
                        End If
                        Str &= Token
                        ' An '&' token resolves to '&', so Str then ends with ' & ', which is cut
                        ' off to join the next token directly: '"Door" & Var.N' with N = 3 becomes
                        ' 'Door3'.
                        If Str.EndsWith(" & ") Then
                            Str = Str.Substring(0, Str.Length - 3)
                        End If
                    End If
                End If
            Next Token
            ' A quote still open at the end is resolved as well.
            If Quote.Length > 0 Then Str &= GetString(Quote.Trim, Component)
            Return Str.Trim
        End Function

        ''' <summary>
        ''' Resolves a single token. A double-quoted literal loses its quotes. Dotted references are
        ''' tried as '&lt;source&gt;.Me.&lt;key&gt;', then '&lt;component&gt;.Data...' paths, then
        ''' variables and data source fields. Anything unmatched comes back as written, with the
        ''' text 'vbLf' turned into a line feed.
        ''' </summary>
        Private Function GetString(ByVal Token As String, ByVal Component As Component) As String
            ' Doubled quotes inside a literal become a single quote.
            If Token.Trim.StartsWith("""") And Token.Trim.EndsWith("""") And Token.Length > 2 Then
                'A string
                Return Token.Substring(1, Token.Length - 2).Replace("""""", """")
            Else
                'A command
                Dim Code() As String = Token.Split(".")
                Dim Data As String = ""
                'If the command has sub commands, store them in Data
                If Code.Length >= 3 Then
                    ' '<source>.Me.<key>' passes Code(2) to INIFile.Key, using as the first
                    ' argument the result of Key('Drawing_Info', 'CurrentModule'), with 'N/A' as
                    ' the last argument of both calls.
                    If Code(1).ToUpper = "ME" Then
                        Dim INIFile As INIFile = Component.DataSources.Find(Function(target As Component.DataSource) target.Name.ToUpper = Code(0).ToUpper).INIFile
                        Data = INIFile.Key(INIFile.Key("Drawing_Info", "CurrentModule", "N/A"), Code(2), "N/A")
                        ' Segments after the third wrap the value as '.<suffix>( value )' for
                        ' GetText: 'Cfg.Me.Name.SubString[0,2]' returns '.SubString[0,2]( value
                        ' )'. When there are several suffixes, later ones end up in front.
                        If Code.Length >= 4 Then
                            Dim Index As Integer = 3
                            Data = "( " & Data & " )"
                            While Not Index = Code.Length
                                Data = "." & Code(Index) & Data
                                Index += 1
                            End While
                        End If
                        Return Data
                    ElseIf Code(1).ToUpper = "DATA" Then
                        'Retrieve the Data value
                        Try
                            ' '<component>.Data.<selectors>.<name>' walks the nested DataValue
                            ' tree: 'My' means this component, and any other first segment is
                            ' matched against component comments ignoring case.
                            Dim Component2 As Component = Nothing
                            Dim Output As List(Of Component.DataValue) = Nothing
                            Select Case Code(0).ToUpper
                                Case "MY"
                                    Component2 = Component
                                Case Else
                                    Component2 = Components.Find(Function(target As Component) target.Comment.ToUpper = Code(0).ToUpper)
                            End Select
                            Dim PreData As String = ""
                            Dim FinData As String = ""
                            Dim Final As String = ""
                            ' Segments from index 2 are selectors, and the last segment is the
                            ' name whose Script is returned, so a lookup needs at least four
                            ' segments.
                            Dim Index As Integer = 2
                            While Not Index = Code.Length
                                ' 'Name[Value]' selects the child whose Comment is Name and whose
                                ' Script is Value, ignoring case; '|' in Value stands for a space
                                ' because tokens cannot contain spaces.
                                If Not Code(Index).ToUpper.Contains("SUBSTRING") AndAlso Code(Index).Contains("[") And Code(Index).Contains("]") Then
                                    PreData = Code(Index).Split("[")(0)
                                    FinData = Code(Index).Split("[")(1).Substring(0, Code(Index).Split("[")(1).Length - 1).Replace("|", " ")
                                ElseIf Not Code(Index).ToUpper.Contains("SUBSTRING") AndAlso Code(Index).Contains("[") And Final.Length = 0 Then
                                    PreData = Code(Index).Split("[")(0)
                                    Final = Code(Index).Split("[")(1)
                                ElseIf Code(Index).Contains("]") Then
                                    Dim Variable As Variable
                                    ' 'My.Data.Door[Var.Kind].Width' arrives as the segments
                                    ' 'Door[Var' and 'Kind]', so Final becomes 'Var.Kind' and the
                                    ' selector value is that variable's value.
                                    Final &= "." & Code(Index).Substring(0, Code(Index).Length - 1)
                                    Dim VariableSplit() As String = Final.Split(".")
                                    Select Case VariableSplit(0).ToUpper
                                        Case "VAR"
                                            Variable = mVariables.Find(Function(varValue As Variable) varValue.Name.ToUpper = VariableSplit(1).ToUpper)
                                            If Not Variable Is Nothing AndAlso VariableSplit.Count >= 3 Then
                                                Select Case VariableSplit(2).ToUpper
                                                    Case "INVERT"
                                                        FinData = Variable.Value * -1
                                                    Case "BOOL"
                                                        FinData = Math.Abs(Int(CBool(Variable.Value)))
                                                End Select
                                            ElseIf Not Variable Is Nothing AndAlso VariableSplit.Count = 2 Then
                                                FinData = Variable.Value
                                            Else
                                                ' A missing variable selects by '0'.
                                                FinData = 0
                                            End If
                                        Case Else
                                            ' Any other reference is read from the named data
                                            ' source: '.Me.' keys as above, an INI section and
                                            ' key, or an MDB row number and column. When no such
                                            ' source exists, the reference text itself becomes the
                                            ' selector.
                                            Dim DataSource As Component.DataSource = Component.DataSources.Find(Function(target As Component.DataSource) target.Name.ToUpper = Final.Split(".")(0).ToUpper)
                                            If Not DataSource Is Nothing AndAlso Final.Split(".")(1).ToUpper = "ME" Then
                                                FinData = DataSource.INIFile.Key(DataSource.INIFile.Key("Drawing_Info", "CurrentModule", "N/A"), Final.Split(".")(2), "N/A")
                                            Else
                                                If (Not DataSource Is Nothing) Then
                                                    Select Case DataSource.Type
                                                        Case Component.DataSource.DataSourceType.INI
                                                            FinData = DataSource.INIFile.Key(Final.Split(".")(1), Final.Split(".")(2), "N/A")
                                                        Case Component.DataSource.DataSourceType.MDB
                                                            ' For MDB sources, the second part is a row index
                                                            ' into the first table and the third part is the
                                                            ' column name.
                                                            FinData = DataSource.DataSet.Tables(0).Rows(CInt(Final.Split(".")(1)))(Final.Split(".")(2))
                                                    End Select
                                                Else
                                                    FinData = Final.Trim
                                                End If
                                            End If

                                            'Process SubString operator
                                            If Final.Split(".").Length > 3 Then
                                                ' A fourth part, 'SubString[start,length]' or
                                                ' 'SubString[start]', trims the looked-up value
                                                ' before it is used as the selector.
                                                If Final.Split(".")(3).ToUpper.StartsWith("SUBSTRING") Then
                                                    Dim WorkData As String = Final.Split(".")(3)
                                                    Dim Start As Integer
                                                    If Token.IndexOf(",") > -1 Then
                                                        Start = Val(WorkData.Replace("SubString[", "").Replace("]", "").Split(",")(0))
                                                        Dim Length As Integer = Val(WorkData.Replace("SubString[", "").Replace("]", "").Split(",")(1))
                                                        FinData = FinData.Substring(Start, Length)
                                                    Else
                                                        Start = Val(WorkData.Replace("SubString[", "").Replace("]", ""))
                                                        FinData = FinData.Substring(Start)
                                                    End If
                                                End If
                                            End If

                                    End Select
                                ElseIf Final.Length > 0 Then
                                    Final &= "." & Code(Index)
                                End If

                                ' The search starts at the component's top-level Data list.
                                If Output Is Nothing Then Output = Component2.Data

                                If PreData.Length > 0 And FinData.Length > 0 Then
                                    'Find Preliminary data
                                    For Each DataItem As Component.DataValue In Output
                                        ' Descends into the matching child; when none matches,
                                        ' Output stays at the current level and the next selector
                                        ' is tried there.
                                        If DataItem.Comment.ToUpper = PreData.ToUpper And DataItem.Script.ToUpper = FinData.ToUpper Then
                                            'Data found
                                            Output = DataItem.Data
                                            Exit For
                                        End If
                                    Next
                                    PreData = ""
                                    Final = ""
                                    FinData = ""
                                End If

                                Index += 1
                                ' Once the index reaches the last segment, that name is looked up
                                ' with a case-sensitive Comment comparison, and no match raises an
                                ' error.
                                If Index = Code.Length - 1 Then
                                    'Get the target Data
                                    For Each DataItem As Component.DataValue In Output
                                        If DataItem.Comment = Code(Index) Then
                                            Return DataItem.Script
                                        End If
                                    Next
                                    Throw New Exception("ERROR" & vbLf & Token)
                                End If
                            End While
                        Catch ex As Exception
                            ' Every failure in the walk, including an unknown component, surfaces
                            ' as one syntax error that names the token.
                            Throw New Exception("Syntax Error: Unable to find Data value" & vbLf & Token)
                        End Try
                    ElseIf Code(0).Length > 0 AndAlso Not Code(0).StartsWith(")") Then
                        'A custom command that doesn't need input from some other source such as: My.Name or X.Y["{Z}"]
                        Select Case Code(0).ToUpper
                            ' With three parts, 'Var.<name>.Invert' gives the negated value and
                            ' 'Var.<name>.Bool' gives 1 or 0; a missing variable gives 0.
                            Case "VAR"
                                Dim mVariable As Variable = mVariables.Find(Function(target As Variable) target.Name.ToUpper = Code(1).ToUpper)
                                If Not mVariable Is Nothing Then
                                    ' Any other third part falls through, and the token is
                                    ' returned as written.
                                    Select Case Code(2).ToUpper
                                        Case "INVERT"
                                            Return mVariable.Value * -1
                                        Case "BOOL"
                                            Return Math.Abs(Int(CBool(mVariable.Value)))
                                    End Select
                                Else
                                    Return 0
                                End If
                            Case Else
                                ' '<source>.<a>.<b>' passes a, with '|' turned into spaces, and b
                                ' to INIFile.Key for INI sources, or reads row a and column b of
                                ' the first table for MDB sources.
                                Dim DataSource As Component.DataSource = Component.DataSources.Find(Function(target As Component.DataSource) target.Name.ToUpper = Code(0).ToUpper)
                                If Not DataSource Is Nothing Then
                                    Select Case DataSource.Type
                                        Case Component.DataSource.DataSourceType.INI
                                            Data = DataSource.INIFile.Key(Code(1).Replace("|", " "), Code(2), "N/A")
                                            'Append on the remainder of the Code
                                            If Code.Length >= 4 Then
                                                Dim Index As Integer = 3
                                                Data = "( " & Data & " )"
                                                While Not Index = Code.Length
                                                    Data = "." & Code(Index) & Data
                                                    Index += 1
                                                End While
                                            End If
                                        Case Component.DataSource.DataSourceType.MDB
                                            If Not DataSource.DataSet Is Nothing AndAlso DataSource.DataSet.Tables(0).Rows.Count > 0 Then
                                                Try
                                                    Data = DataSource.DataSet.Tables(0).Rows(CInt(Code(1)))(Code(2))
                                                Catch ex As IndexOutOfRangeException
                                                    Data = "0"
                                                Catch ex As InvalidCastException
                                                    Data = "0"
                                                End Try

                                                'Append on the remainder of the Code
                                                If Code.Length >= 4 Then
                                                    Dim Index As Integer = 3
                                                    Data = "( " & Data & " )"
                                                    While Not Index = Code.Length
                                                        Data = "." & Code(Index) & Data
                                                        Index += 1
                                                    End While
                                                End If
                                            Else
                                                ' An MDB source with no DataSet or no rows gives an
                                                ' empty result.
                                                Return ""
                                            End If
                                    End Select

                                    'Append the remainder of the Code
                                    If Code.Length >= 4 AndAlso Not (DataSource.Type = Component.DataSource.DataSourceType.INI Or DataSource.Type = Component.DataSource.DataSourceType.MDB) Then
                                        Dim Index As Integer = 3
                                        Data = "( " & Data & " )"
                                        While Not Index = Code.Length
                                            Data = "." & Code(Index) & Data
                                            Index += 1
                                        End While
                                    End If
                                    Return Data
                                End If
                        End Select
                    End If
                ElseIf Code.Length = 2 Then
                    'Return command data
                    Select Case Code(0).ToUpper
                        ' Two-part references: 'Var.<name>' gives the value, or 0 when it is
                        ' missing, and '<source>.Records' gives the row count of the source's
                        ' first table.
                        Case "VAR"
                            Dim mVariable As Variable = mVariables.Find(Function(target As Variable) target.Name.ToUpper = Code(1).ToUpper)
                            If Not mVariable Is Nothing Then
                                Return mVariable.Value
                            Else
                                Return 0
                            End If
                        Case Else
                            Dim DataSource As Component.DataSource = Component.DataSources.Find(Function(target As Component.DataSource) target.Name.ToUpper = Code(0).ToUpper)
                            Select Case Code(1).ToUpper
                                Case "RECORDS"
                                    Return DataSource.DataSet.Tables(0).Rows.Count
                            End Select
                    End Select
                End If

                ' ')' tokens left over from GetText's suffix rewrite resolve to a bare ')'.
                If Token.StartsWith(").") Then
                    Return ")"
                Else
                    ' Plain words and numbers come back unchanged, except that 'vbLf' is replaced.
                    Return Token.Replace("vbLf", vbLf)
                End If
            End If
        End Function

#Region " Misc Objects "

        ''' <summary>
        ''' Master drawing collected from a DXF block's My.&lt;name&gt;.* lines before it is merged
        ''' into a Synth.
        ''' </summary>
        Public Class MasterDrawing
            Public Name As String
            Public File As String
            Public X As Double
            Public Y As Double
            ''' <summary>
            ''' Scale starts at 1 when the script gives no Scale line.
            ''' </summary>
            Public Scale As Double = 1
            Public Rotation As Double
            Public ExtendedData As String
            Public Variables As New List(Of Variable)

            ''' <summary>
            ''' Returns the value of the first variable whose Name matches exactly,
            ''' case-sensitively, or 0 when none does.
            ''' </summary>
            Default Public ReadOnly Property Var(ByVal Name As String) As Double
                Get
                    Dim mVariable As Variable
                    For Each mVariable In Variables
                        If Name = mVariable.Name Then
                            Return mVariable.Value
                        End If
                    Next
                    Return 0
                End Get
            End Property

            ''' <summary>
            ''' Named numeric value passed to AddVariableSection for its master section.
            ''' </summary>
            Public Class Variable
                Public Name As String
                Public Value As Double

                Public Sub New(ByVal Name As String, ByVal Value As Double)
                    Me.Name = Name
                    Me.Value = Value
                End Sub
            End Class

        End Class

        ''' <summary>
        ''' One For loop: Variable is the one-letter name, Value the current counter, and From, To
        ''' and Step the evaluated header, which ResetForLoops recomputes when an outer loop
        ''' advances.
        ''' </summary>
        Public Class ForLoop
            Public Variable As String
            Public [From] As Double
            Public [To] As Double
            Public [Step] As Double
            Public Value As Double
        End Class

        ''' <summary>
        ''' Script variable whose Value is text, so numbers are stored in string form and converted
        ''' where they are used.
        ''' </summary>
        Public Class Variable
            Public Name As String
            Public Value As String
        End Class

#End Region

        ''' <summary>
        ''' Selects which block kinds Run executes; Unknown executes none.
        ''' </summary>
        Public Enum ScriptType
            Unknown
            DXF
            Insert
            DXFAndInsert
            Text
            DXFAndText
            InsertAndText
            All
        End Enum

        ''' <summary>
        ''' Persisted script model of one component; Comment also serves as its lookup name in Run
        ''' and in '&lt;component&gt;.Data' references.
        ''' </summary>
        Public Class Component
            <XmlElement("Comment")>
            Public Comment As String
            <XmlElement("DataSources")>
            Public DataSources As New List(Of DataSource)
            <XmlElement("Outputs")>
            Public Outputs As New List(Of Output)
            <XmlElement("Enabled")>
            Public Enabled As Boolean = True
            ''' <summary>
            ''' Nested DataValue tree searched by '&lt;component&gt;.Data...' references.
            ''' </summary>
            <XmlElement("Data")>
            Public Data As New List(Of DataValue)

            <XmlIgnore()>
            Private mNode As TreeNode
            ''' <summary>
            ''' Builds the TreeNode on first read and caches it, with child nodes for data values,
            ''' data sources and outputs in that order; later changes to those lists do not add or
            ''' remove child nodes.
            ''' </summary>
            <XmlIgnore()>
            Public ReadOnly Property Node As TreeNode
                Get
                    If mNode Is Nothing Then
                        ' Shows only the first line of Comment, prefixed with 'Disabled: ' for a
                        ' disabled component.
                        mNode = New TreeNode((IIf(Enabled, "", "Disabled: ")) & Comment.Split(vbLf)(0).Trim)
                        If Not Enabled Then
                            mNode.ForeColor = Color.Gray
                        Else
                            mNode.ForeColor = Color.Black
                        End If
                        ' Tag points back to this component, so a selected node leads to its model
                        ' object.
                        mNode.Tag = Me

                        'Create the sub nodes
                        Dim mData As DataValue
                        For Each mData In Data
                            mNode.Nodes.Add(mData.Node())
                        Next mData
                        Dim mDataSource As DataSource
                        For Each mDataSource In DataSources
                            mNode.Nodes.Add(mDataSource.Node())
                        Next mDataSource
                        Dim mOutput As Output
                        For Each mOutput In Outputs
                            mNode.Nodes.Add(mOutput.Node())
                        Next mOutput
                    End If
                    Return mNode
                End Get
            End Property
            ''' <summary>
            ''' Refreshes only the text and colour; Node must have been read first, because mNode is
            ''' Nothing until then.
            ''' </summary>
            Public Sub Update()
                mNode.Text = (IIf(Enabled, "", "Disabled: ")) & Comment.Split(vbLf)(0).Trim
                If Not Enabled Then
                    mNode.ForeColor = Color.Gray
                Else
                    mNode.ForeColor = Color.Black
                End If
            End Sub

            ''' <summary>
            ''' Deep copy of the persisted content; the copy builds its own TreeNode when asked for
            ''' one.
            ''' </summary>
            Public Function Clone() As Component
                Dim NewComponent As New Component
                NewComponent.Comment = Comment
                NewComponent.Enabled = Enabled
                Dim tData As DataValue
                For Each tData In Data
                    NewComponent.Data.Add(tData.Clone)
                Next tData
                Dim tDataSource As DataSource
                For Each tDataSource In DataSources
                    NewComponent.DataSources.Add(tDataSource.Clone)
                Next tDataSource
                Dim tOutput As Output
                For Each tOutput In Outputs
                    NewComponent.Outputs.Add(tOutput.Clone)
                Next tOutput
                Return NewComponent
            End Function

            ''' <summary>
            ''' Node of the Data tree: Comment is the key, Script the value, and Data its children,
            ''' which are serialized as Values elements.
            ''' </summary>
            Public Class DataValue
                <XmlElement("Comment")>
                Public Comment As String
                <XmlElement("Script")>
                Public Script As String
                <XmlElement("Values")>
                Public Data As New List(Of DataValue)
                <XmlElement("Enabled")>
                Public Enabled As Boolean = True
                <XmlIgnore()>
                Private mNode As TreeNode
                <XmlIgnore()>
                Public ReadOnly Property Node() As TreeNode
                    Get
                        If mNode Is Nothing Then
                            ' Shows the first comment line followed by the script in parentheses.
                            mNode = New TreeNode((IIf(Enabled, "", "Disabled: ")) & Comment.Split(vbLf)(0).Trim & "(" & Script & ")")
                            If Not Enabled Then
                                mNode.ForeColor = Color.Gray
                            Else
                                mNode.ForeColor = Color.Black
                            End If
                            mNode.Tag = Me
                            Dim mData As DataValue
                            For Each mData In Data
                                mNode.Nodes.Add(mData.Node())
                            Next
                        End If
                        Return mNode
                    End Get
                End Property
                Public Sub Update()
                    mNode.Text = (IIf(Enabled, "", "Disabled: ")) & Comment.Split(vbLf)(0).Trim & "(" & Script & ")"
                    If Not Enabled Then
                        mNode.ForeColor = Color.Gray
                    Else
                        mNode.ForeColor = Color.Black
                    End If
                End Sub

                ''' <summary>
                ''' Copies children recursively, so edits to the clone leave the original tree
                ''' unchanged.
                ''' </summary>
                Public Function Clone() As DataValue
                    Dim NewValue As New DataValue
                    NewValue.Comment = Comment
                    NewValue.Script = Script
                    NewValue.Enabled = Enabled
                    Dim tData As DataValue
                    For Each tData In Data
                        NewValue.Data.Add(tData.Clone)
                    Next tData

                    Return NewValue
                End Function

            End Class

            ''' <summary>
            ''' Data source definition: the script is persisted, while the name, INI file,
            ''' connection, query and DataSet are filled in at run time by LoadDataSources.
            ''' </summary>
            Public Class DataSource
                Public Enum DataSourceType
                    Unknown
                    INI
                    MDB
                    SQL
                    XML
                    Embedded
                End Enum

                ''' <summary>
                ''' Starts as INI; LoadDataSources switches it to INI or MDB when a My.Path or
                ''' My.Query line appears.
                ''' </summary>
                <XmlElement("Type")>
                Public Type As DataSourceType = DataSourceType.INI
                <XmlElement("Comment")>
                Public Comment As String
                <XmlElement("Condition")>
                Public Condition As String
                <XmlElement("Script")>
                Public Script As String
                <XmlElement("Enabled")>
                Public Enabled As Boolean = True

                ''' <summary>
                ''' Runtime-only fields, rebuilt from Script on each run and excluded from the XML.
                ''' </summary>
                <XmlIgnore()>
                Public Name As String
                <XmlIgnore()>
                Public Path As String
                <XmlIgnore()>
                Public INIFile As INIFile
                <XmlIgnore()>
                Public ConnectionString As String
                <XmlIgnore()>
                Public Query As String
                <XmlIgnore()>
                Public DataSet As DataSet

                <XmlIgnore()>
                Private mNode As TreeNode
                <XmlIgnore()>
                Public ReadOnly Property Node() As TreeNode
                    Get
                        If mNode Is Nothing Then
                            ' Shows the source type name before the first comment line.
                            mNode = New TreeNode((IIf(Enabled, "", "Disabled: ")) & [Enum].GetName(GetType(DataSourceType), Type) & ": " & Comment.Split(vbLf)(0).Trim)
                            If Not Enabled Then
                                mNode.ForeColor = Color.Gray
                            Else
                                mNode.ForeColor = Color.Black
                            End If
                            mNode.Tag = Me
                        End If
                        Return mNode
                    End Get
                End Property
                ''' <summary>
                ''' Reads Name, and either Path or ConnectionString and Query, from the script
                ''' according to the current Type, resolving values through the shared engine's
                ''' GetString. Both sides are uppercased before resolution, so quoted values come
                ''' back in upper case.
                ''' </summary>
                Public Sub LoadVariables(ByVal Parent As Component)
                    Dim CodeLeft As String
                    Dim CodeRight As String
                    Select Case Type
                        Case DataSourceType.INI
                            For Each Line As String In Script.Split(vbLf)
                                CodeLeft = Line.Split("=")(0).Trim.ToUpper
                                CodeRight = Line.Substring(Line.IndexOf("=") + 1).Trim.ToUpper
                                Select Case CodeLeft
                                    Case "MY.NAME"
                                        ' GetString is private to SynthEngine but reachable from
                                        ' this nested class; it runs against the shared Instance,
                                        ' not necessarily the engine that owns Parent.
                                        Name = SynthEngine.Instance.GetString(CodeRight, Parent)
                                    Case "MY.PATH"
                                        Path = SynthEngine.Instance.GetString(CodeRight, Parent)
                                End Select
                            Next
                        Case DataSourceType.MDB
                            For Each Line As String In Script.Split(vbLf)
                                CodeLeft = Line.Split("=")(0).Trim.ToUpper
                                CodeRight = Line.Substring(Line.IndexOf("=") + 1).Trim.ToUpper
                                Select Case CodeLeft
                                    Case "MY.NAME"
                                        Name = SynthEngine.Instance.GetString(CodeRight, Parent)
                                    Case "MY.CONNECTIONSTRING"
                                        ConnectionString = SynthEngine.Instance.GetString(CodeRight, Parent)
                                    Case "MY.QUERY"
                                        Query = SynthEngine.Instance.GetString(CodeRight, Parent)
                                End Select
                            Next
                    End Select
                End Sub
                Public Sub Update()
                    mNode.Text = (IIf(Enabled, "", "Disabled: ")) & [Enum].GetName(GetType(DataSourceType), Type) & ": " & Comment.Split(vbLf)(0).Trim
                    If Not Enabled Then
                        mNode.ForeColor = Color.Gray
                    Else
                        mNode.ForeColor = Color.Black
                    End If
                End Sub

                ''' <summary>
                ''' Copies only the persisted fields; the runtime fields stay empty until the next
                ''' run fills them.
                ''' </summary>
                Public Function Clone() As DataSource
                    Return New DataSource With {.Type = Me.Type, .Comment = Me.Comment, .Condition = Me.Condition, .Script = Me.Script, .Enabled = Me.Enabled}
                End Function

            End Class

            ''' <summary>
            ''' Output definition: its Condition and Script apply to every block, and its DXF,
            ''' Insert and Text blocks add their own conditions and scripts.
            ''' </summary>
            Public Class Output
                <XmlElement("Comment")>
                Public Comment As String
                <XmlElement("Condition")>
                Public Condition As String
                <XmlElement("Script")>
                Public Script As String
                <XmlElement("DXFs")>
                Public DXFs As New List(Of DXF)
                <XmlElement("Inserts")>
                Public Inserts As New List(Of Insert)
                <XmlElement("Texts")>
                Public Texts As New List(Of Text)
                <XmlElement("Enabled")>
                Public Enabled As Boolean = True

                ''' <summary>
                ''' Run results: one Synth per target DXF file, cleared at the start of each Run for
                ''' this output.
                ''' </summary>
                <XmlIgnore()>
                Public SynthList As New List(Of Synth)

                <XmlIgnore()>
                Private mNode As TreeNode
                ''' <summary>
                ''' Child nodes list the DXF, Insert and Text blocks in that order, built once like
                ''' the component's node.
                ''' </summary>
                <XmlIgnore()>
                Public ReadOnly Property Node() As TreeNode
                    Get
                        If mNode Is Nothing Then
                            mNode = New TreeNode((IIf(Enabled, "", "Disabled: ")) & Comment.Split(vbLf)(0).Trim)
                            If Not Enabled Then
                                mNode.ForeColor = Color.Gray
                            Else
                                mNode.ForeColor = Color.Black
                            End If
                            mNode.Tag = Me
                            'Create the sub nodes
                            Dim mDXF As DXF
                            For Each mDXF In DXFs
                                mNode.Nodes.Add(mDXF.Node())
                            Next
                            Dim mInsert As Insert
                            For Each mInsert In Inserts
                                mNode.Nodes.Add(mInsert.Node())
                            Next
                            Dim mText As Text
                            For Each mText In Texts
                                mNode.Nodes.Add(mText.Node())
                            Next
                        End If
                        Return mNode
                    End Get
                End Property
                Public Sub Update()
                    mNode.Text = (IIf(Enabled, "", "Disabled: ")) & Comment.Split(vbLf)(0).Trim
                    If Not Enabled Then
                        mNode.ForeColor = Color.Gray
                    Else
                        mNode.ForeColor = Color.Black
                    End If
                End Sub

                ''' <summary>
                ''' Deep copy of the persisted content; SynthList starts empty in the copy.
                ''' </summary>
                Public Function Clone() As Output
                    Dim NewOutput As New Output
                    NewOutput.Comment = Comment
                    NewOutput.Condition = Condition
                    NewOutput.Script = Script
                    NewOutput.Enabled = Enabled
                    Dim tDXF As DXF
                    For Each tDXF In DXFs
                        NewOutput.DXFs.Add(tDXF.Clone)
                    Next tDXF
                    Dim tInsert As Insert
                    For Each tInsert In Inserts
                        NewOutput.Inserts.Add(tInsert.Clone)
                    Next tInsert
                    Dim tText As Text
                    For Each tText In Texts
                        NewOutput.Texts.Add(tText.Clone)
                    Next tText
                    Return NewOutput
                End Function

                ''' <summary>
                ''' DXF block whose script defines master drawings for the file named by the output
                ''' script's My.File line.
                ''' </summary>
                Public Class DXF
                    <XmlElement("Comment")>
                    Public Comment As String
                    <XmlElement("Condition")>
                    Public Condition As String
                    <XmlElement("Script")>
                    Public Script As String
                    <XmlElement("Enabled")>
                    Public Enabled As Boolean = True
                    ''' <summary>
                    ''' Drawings of the current loop pass only; cleared at the start of each pass.
                    ''' </summary>
                    <XmlIgnore()>
                    Public MasterList As New List(Of MasterDrawing)
                    <XmlIgnore()>
                    Private mNode As TreeNode
                    <XmlIgnore()>
                    Public ReadOnly Property Node() As TreeNode
                        Get
                            If mNode Is Nothing Then
                                mNode = New TreeNode((IIf(Enabled, "", "Disabled: ")) & "DXF: " & Comment.Split(vbLf)(0).Trim)
                                If Not Enabled Then
                                    mNode.ForeColor = Color.Gray
                                Else
                                    mNode.ForeColor = Color.Black
                                End If
                                mNode.Tag = Me
                            End If
                            Return mNode
                        End Get
                    End Property
                    Public Sub Update()
                        mNode.Text = (IIf(Enabled, "", "Disabled: ")) & "DXF: " & Comment.Split(vbLf)(0).Trim
                        If Not Enabled Then
                            mNode.ForeColor = Color.Gray
                        Else
                            mNode.ForeColor = Color.Black
                        End If
                    End Sub

                    ''' <summary>
                    ''' Copies only the persisted fields, so MasterList starts empty.
                    ''' </summary>
                    Public Function Clone() As Output.DXF
                        Return New DXF With {.Comment = Me.Comment, .Condition = Me.Condition, .Script = Me.Script, .Enabled = Me.Enabled}
                    End Function

                End Class

                ''' <summary>
                ''' Insert block; OK, X, Y and Z hold the results of the last Run.
                ''' </summary>
                Public Class Insert
                    <XmlElement("Comment")>
                    Public Comment As String
                    <XmlElement("Condition")>
                    Public Condition As String
                    <XmlElement("Script")>
                    Public Script As String
                    <XmlElement("Enabled")>
                    Public Enabled As Boolean = True

                    <XmlIgnore()>
                    Public OK As Boolean
                    <XmlIgnore()>
                    Public X As Double
                    <XmlIgnore()>
                    Public Y As Double
                    <XmlIgnore()>
                    Public Z As Double

                    <XmlIgnore()>
                    Private mNode As TreeNode
                    <XmlIgnore()>
                    Public ReadOnly Property Node() As TreeNode
                        Get
                            If mNode Is Nothing Then
                                mNode = New TreeNode((IIf(Enabled, "", "Disabled: ")) & "Insert: " & Comment.Split(vbLf)(0).Trim)
                                If Not Enabled Then
                                    mNode.ForeColor = Color.Gray
                                Else
                                    mNode.ForeColor = Color.Black
                                End If
                                mNode.Tag = Me
                            End If
                            Return mNode
                        End Get
                    End Property
                    Public Sub Update()
                        mNode.Text = (IIf(Enabled, "", "Disabled: ")) & "Insert: " & Comment.Split(vbLf)(0).Trim
                        If Not Enabled Then
                            mNode.ForeColor = Color.Gray
                        Else
                            mNode.ForeColor = Color.Black
                        End If
                    End Sub

                    ''' <summary>
                    ''' Runtime results are not copied.
                    ''' </summary>
                    Public Function Clone() As Output.Insert
                        Return New Insert With {.Comment = Me.Comment, .Condition = Me.Condition, .Script = Me.Script, .Enabled = Me.Enabled}
                    End Function

                End Class

                ''' <summary>
                ''' Text block; its runtime fields hold the results of the last Run.
                ''' </summary>
                Public Class Text
                    ''' <summary>
                    ''' Members start at 1, so an Alignment left unset by the scripts holds 0, which
                    ''' matches none of these names.
                    ''' </summary>
                    Public Enum Justification
                        TopLeft = 1
                        TopCenter
                        TopRight
                        MiddleLeft
                        MiddleCenter
                        MiddleRight
                        BottomLeft
                        BottomCenter
                        BottomRight
                    End Enum

                    <XmlElement("Comment")>
                    Public Comment As String
                    <XmlElement("Condition")>
                    Public Condition As String
                    <XmlElement("Script")>
                    Public Script As String
                    <XmlElement("Enabled")>
                    Public Enabled As Boolean = True

                    <XmlIgnore()>
                    Public OK As Boolean
                    <XmlIgnore()>
                    Public Value As String
                    ''' <summary>
                    ''' Appended to by each My.Tooltip line; ExecuteTexts does not clear it between
                    ''' runs.
                    ''' </summary>
                    <XmlIgnore()>
                    Public Tooltip As String
                    <XmlIgnore()>
                    Public X As Double
                    <XmlIgnore()>
                    Public Y As Double
                    <XmlIgnore()>
                    Public Z As Double
                    <XmlIgnore()>
                    Public Alignment As Justification
                    <XmlIgnore()>
                    Public Rotation As Double
                    ''' <summary>
                    ''' Defaults to 1 when no My.Tag line sets it.
                    ''' </summary>
                    <XmlIgnore()>
                    Public Tag As Double = 1
                    <XmlIgnore()>
                    Private mNode As TreeNode
                    <XmlIgnore()>
                    Public ReadOnly Property Node() As TreeNode
                        Get
                            If mNode Is Nothing Then
                                mNode = New TreeNode((IIf(Enabled, "", "Disabled: ")) & "Text: " & Comment.Split(vbLf)(0).Trim)
                                If Not Enabled Then
                                    mNode.ForeColor = Color.Gray
                                Else
                                    mNode.ForeColor = Color.Black
                                End If
                                mNode.Tag = Me
                            End If
                            Return mNode
                        End Get
                    End Property
                    Public Sub Update()
                        mNode.Text = (IIf(Enabled, "", "Disabled: ")) & "Text: " & Comment.Split(vbLf)(0).Trim
                        If Not Enabled Then
                            mNode.ForeColor = Color.Gray
                        Else
                            mNode.ForeColor = Color.Black
                        End If
                    End Sub

                    Public Function Clone() As Output.Text
                        Return New Text With {.Comment = Me.Comment, .Condition = Me.Condition, .Script = Me.Script, .Enabled = Me.Enabled}
                    End Function

                End Class

            End Class

        End Class

    End Class

End Namespace
