Imports JalleLor.Dortatro.IO
Imports JalleLor.Dortatro.Databases.Database
Imports JalleLor.Dortatro.Fabrication.CNC.CNCData
Imports JalleLor.Dortatro.Databases.Database_INI

Namespace Fabrication
    ''' <summary>
    ''' Loads rows of a CNCParts table from two sources, an OLE DB database reached through
    ''' MDBConnectionString and a SqlClient database reached through FabConnectionString, and writes
    ''' rows or single commands back to them. The constructor resolves both connection strings once
    ''' and builds the connections from them, so later changes to the string properties or to the
    ''' INI files do not reach connections that already exist. Each GetMDBData or GetFabData call
    ''' replaces the matching dataset, and MDBParts, FabParts, SaveMDB and ApplyFabChanges all work
    ''' on the first table of the dataset last filled, so a Get call has to come before them. The
    ''' nested CommandString class builds the SQL text that the Get and Execute methods send. Three
    ''' shared INI files supply paths and fallback connection strings to every instance.
    ''' </summary>
    Public Class Data

#Region "File Paths"

        ''' <summary>
        ''' Only changed through UnitINIPath, which reopens UnitINIFile at the same time so the two
        ''' stay paired.
        ''' </summary>
        Private Shared mUnitINIPath As String
        Public Shared Property UnitINIPath() As String
            Get
                Return mUnitINIPath
            End Get
            Set(ByVal value As String)
                ' The INIFile is built before the path is stored, so if its constructor throws,
                ' both fields keep their previous values.
                mUnitINIFile = New Dortatro.IO.INIFile(value)
                mUnitINIPath = value
            End Set
        End Property

        ''' <summary>
        ''' Stays Nothing until UnitINIPath is first set.
        ''' </summary>
        Private Shared mUnitINIFile As Dortatro.IO.INIFile
        Public Shared ReadOnly Property UnitINIFile() As Dortatro.IO.INIFile
            Get
                Return mUnitINIFile
            End Get
        End Property
        ''' <summary>
        ''' Shared by all instances; the default MDB connection string reads its General/WorkPath
        ''' key, and the file name is joined to WinDir with no separator added.
        ''' </summary>
        Private Shared mPathINIFile As Dortatro.IO.INIFile = New Dortatro.IO.INIFile(WinDir & "CyreTra.ini")
        Public Shared ReadOnly Property PathINIFile() As Dortatro.IO.INIFile
            Get
                Return mPathINIFile
            End Get
        End Property

        ''' <summary>
        ''' FabConnectionString reads its General/CurrentSystem key to choose the section that holds
        ''' FabString.
        ''' </summary>
        Private Shared mConfigINI As Dortatro.IO.INIFile = New INIFile(AppPath & "Config.ini")

#End Region

#Region "MDB Support"
        ''' <summary>
        ''' Runs the statements sent by SaveMDB and MDBExecute; it is separate from MDBConnection,
        ''' which only serves the select methods. Its connection string is set once, in the
        ''' constructor.
        ''' </summary>
        Private mMDB As Dortatro.IO.ADODataSource = New ADODataSource(DatabaseType.OleDatabase)
        Private mMDBConnectionString As String = ""
        Public Property MDBConnectionString() As String
            Get
                ' An explicit string wins; an empty one falls back to the work path, e.g. WorkPath
                ' "D:\Work\" gives Data Source=D:\Work\JalneRia.mdb; since the name is appended
                ' directly, WorkPath needs its trailing separator.
                If mMDBConnectionString <> "" Then Return mMDBConnectionString
                Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PathINIFile.Key("General", "WorkPath", "N/A") & "JalneRia.mdb" & ";"
            End Get
            Set(ByVal value As String)
                mMDBConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Built once in the constructor from the resolved MDBConnectionString; setting the
        ''' property afterwards does not rebuild it.
        ''' </summary>
        Private MDBConnection As OleDb.OleDbConnection
        Private MDBAdapter As OleDb.OleDbDataAdapter
        Private MDBDataset As DataSet
        Public ReadOnly Property MDB() As Dortatro.IO.ADODataSource
            Get
                Return mMDB
            End Get
        End Property
        ''' <summary>
        ''' The constructor leaves MDBDataset with no tables, so this throws until a GetMDBData call
        ''' has filled it.
        ''' </summary>
        Public ReadOnly Property MDBParts() As DataTable
            Get
                Return MDBDataset.Tables(0)
            End Get
        End Property
        ''' <summary>
        ''' A new DataSet replaces the old one on every call, so tables returned earlier are no
        ''' longer what MDBParts or SaveMDB see. The connection is closed in Finally even when Fill
        ''' throws, and the table is named CNCParts whatever table the query reads.
        ''' </summary>
        Public Function GetMDBData(ByVal SelectQuery As String) As DataTable
            MDBDataset = New DataSet
            MDBConnection.Open()
            Try
                MDBAdapter = New OleDb.OleDbDataAdapter(SelectQuery, MDBConnection)
                MDBAdapter.Fill(MDBDataset, "CNCParts")
            Finally
                MDBConnection.Close()
            End Try
            Return MDBParts
        End Function
        ''' <summary>
        ''' Same as the string overload, with the text taken from CommandString.Value using its
        ''' default ConvertTypes=True.
        ''' </summary>
        Public Function GetMDBData(ByVal SelectCommand As CommandString) As DataTable
            MDBDataset = New DataSet
            MDBConnection.Open()
            Try
                MDBAdapter = New OleDb.OleDbDataAdapter(SelectCommand.Value, MDBConnection)
                MDBAdapter.Fill(MDBDataset, "CNCParts")
            Finally
                MDBConnection.Close()
            End Try
            Return MDBParts
        End Function
        ''' <summary>
        ''' Builds one INSERT per row of MDBParts and runs it through MDB, so every row is inserted
        ''' as new whatever its RowState. A column whose value prints as an empty string, DBNull
        ''' included, is left out of that row's statement so the database supplies its own default.
        ''' The first failing row stops the loop; rows inserted before it stay.
        ''' </summary>
        Public Sub SaveMDB()
            Try
                For Each Row As DataRow In MDBParts.Rows
                    Dim mdbQuery As String = "INSERT INTO CNCParts ("
                    For Each c As DataColumn In MDBParts.Columns
                        If Row(c).ToString.Length > 0 Then
                            mdbQuery &= "[" & c.ColumnName & "],"
                        End If
                    Next
                    ' Trim removes the trailing comma, e.g. columns A and B give "INSERT INTO
                    ' CNCParts ([A],[B])". The value loop below must skip exactly the same columns
                    ' so names and values line up.
                    mdbQuery = mdbQuery.Trim(",") & ")"
                    mdbQuery &= " VALUES ("
                    For Each c As DataColumn In MDBParts.Columns
                        If Row(c).ToString.Length > 0 Then
                            ' Strings are quoted with single quotes doubled; dates go between # in
                            ' invariant month/day/year order; other types use invariant culture so
                            ' 2.5 is written 2.5 and never 2,5.
                            If c.DataType Is GetType(String) Then
                                mdbQuery &= "'" & Replace(Row(c).ToString, "'", "''") & "',"
                            ElseIf c.DataType Is GetType(DateTime) Then
                                mdbQuery &= "#" & CDate(Row(c)).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#,"
                            Else
                                mdbQuery &= Convert.ToString(Row(c), System.Globalization.CultureInfo.InvariantCulture) & ","
                            End If
                        End If
                    Next
                    ' Same comma trim as the column list.
                    mdbQuery = mdbQuery.Trim(",") & ")"
                    MDB.Query = mdbQuery
                    MDB.Execute()
                Next
            Catch ex As Exception
                ' Errors are reported only through the message box; the sub returns normally
                ' either way.
                MsgBox("Error uploading parts to MDB." & vbCrLf & ex.Message.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Uses Value's default ConvertTypes=True, unlike FabExecute.
        ''' </summary>
        Public Sub MDBExecute(ByVal Command As CommandString)
            MDB.Query = Command.Value
            MDB.Execute()
        End Sub

#End Region

#Region "Fab Support"

        ''' <summary>
        ''' Runs the statements sent by FabExecute; the adapter methods use FabConnection instead.
        ''' </summary>
        Private FabDatabase As Dortatro.IO.ADODataSource = New Dortatro.IO.ADODataSource(DatabaseType.SqlDatabase)

        ''' <summary>
        ''' Replaced in the constructor by a connection built from the resolved FabConnectionString.
        ''' </summary>
        Dim FabConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection
        ''' <summary>
        ''' Generates insert, update and delete commands for FabAdapter from its select text;
        ''' rebuilt on every GetFabData call and still Nothing before the first one.
        ''' </summary>
        Private cmdBuilder As SqlClient.SqlCommandBuilder
        Private FabAdapter As SqlClient.SqlDataAdapter
        Private FabDataset As DataSet
        Private mFabConnectionString As String = ""
        Public Property FabConnectionString() As String
            Get
                If mFabConnectionString <> "" Then Return mFabConnectionString
                ' Two-level lookup: General/CurrentSystem names a section, and that section's
                ' FabString key holds the connection string, e.g. CurrentSystem "Line2" reads
                ' FabString from section Line2.
                Return mConfigINI.Key(mConfigINI.Key("General", "CurrentSystem", "N/A"), "FabString", "N/A")
            End Get
            Set(ByVal value As String)
                mFabConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Throws until a GetFabData call has filled FabDataset, for the same reason as MDBParts.
        ''' </summary>
        Public ReadOnly Property FabParts() As DataTable
            Get
                Return FabDataset.Tables(0)
            End Get
        End Property
        ''' <summary>
        ''' Binding a SqlCommandBuilder to the new adapter is what lets ApplyFabChanges write edits
        ''' back; the builder can only produce update and delete commands when the select returns
        ''' key column information.
        ''' </summary>
        Public Function GetFabData(ByVal SelectQuery As String) As DataTable
            FabDataset = New DataSet
            FabConnection.Open()
            Try
                FabAdapter = New SqlClient.SqlDataAdapter(SelectQuery, FabConnection)
                cmdBuilder = New SqlClient.SqlCommandBuilder(FabAdapter)
                FabAdapter.Fill(FabDataset, "CNCParts")
            Finally
                FabConnection.Close()
            End Try

            'Set default values (if necessary)
            For Each c As DataColumn In FabParts.Columns
                ' Defaults apply only to rows added to the table afterwards, e.g. a new row gets
                ' Painted "N" unless set; loaded rows keep their values. Names must match the enum
                ' member names exactly, case included.
                If c.ColumnName = CommandString.eColumn.Painted.ToString Then c.DefaultValue = "N"
                If c.ColumnName = CommandString.eColumn.Material.ToString Then c.DefaultValue = "NONE"
                If c.ColumnName = CommandString.eColumn.PartType.ToString Then c.DefaultValue = "Frame"
            Next

            Return FabParts
        End Function
        ''' <summary>
        ''' Same as the string overload, with the text from CommandString.Value using
        ''' ConvertTypes=True.
        ''' </summary>
        Public Function GetFabData(ByVal SelectCommand As CommandString) As DataTable
            FabDataset = New DataSet
            FabConnection.Open()
            Try
                FabAdapter = New SqlClient.SqlDataAdapter(SelectCommand.Value, FabConnection)
                cmdBuilder = New SqlClient.SqlCommandBuilder(FabAdapter)

                FabAdapter.Fill(FabDataset, "CNCParts")
            Finally
                FabConnection.Close()
            End Try

            'Set default values (if necessary)
            For Each c As DataColumn In FabParts.Columns
                ' Same defaults as the string overload; the two lists have to be kept in step.
                If c.ColumnName = CommandString.eColumn.Painted.ToString Then c.DefaultValue = "N"
                If c.ColumnName = CommandString.eColumn.Material.ToString Then c.DefaultValue = "NONE"
                If c.ColumnName = CommandString.eColumn.PartType.ToString Then c.DefaultValue = "Frame"
            Next

            Return FabParts
        End Function
        ''' <summary>
        ''' Sends added, changed and deleted rows of the last filled table back through FabAdapter;
        ''' before any GetFabData call cmdBuilder is Nothing, so the failure ends in the message box
        ''' below.
        ''' </summary>
        Public Sub ApplyFabChanges()
            Try
                ' Asking for the three commands here makes a builder failure, such as a select
                ' without key columns, surface inside the Try before the connection is opened.
                cmdBuilder.GetUpdateCommand()
                cmdBuilder.GetInsertCommand()
                cmdBuilder.GetDeleteCommand()

                FabConnection.Open()
                FabAdapter.Update(FabDataset, "CNCParts")
                ' Closing an already closed SqlConnection does nothing, so the second Close in
                ' Finally is harmless on success.
                FabConnection.Close()

            Catch ex As Exception
                MsgBox("Error uploading parts to SQL." & vbCrLf & ex.Message.ToString)
            Finally
                FabConnection.Close()
            End Try
        End Sub
        ''' <summary>
        ''' ConvertTypes=False makes delete conditions all quoted text, with no # date or bare
        ''' numeric forms.
        ''' </summary>
        Public Sub FabExecute(ByVal Command As CommandString)
            FabDatabase.Query = Command.Value(False)
            FabDatabase.Execute()
        End Sub

#End Region

        ''' <summary>
        ''' An empty argument means "use the INI fallback" for that string.
        ''' </summary>
        Public Sub New(Optional ByVal FabConnectionString As String = "", Optional ByVal MDBConnectionString As String = "")
            mMDBConnectionString = MDBConnectionString
            ' Me.MDBConnectionString reads the property, not the same-named parameter, so an empty
            ' argument resolves to the work path default here.
            MDBConnection = New OleDb.OleDbConnection(Me.MDBConnectionString)
            MDB.ConnectionString = Me.MDBConnectionString
            MDBDataset = New DataSet

            mFabConnectionString = FabConnectionString
            ' The property likewise resolves an empty argument to the config INI value before the
            ' connection is built.
            FabConnection = New SqlClient.SqlConnection(Me.FabConnectionString)
            FabDatabase.ConnectionString = Me.FabConnectionString
            FabDataset = New DataSet

        End Sub
        ''' <summary>
        ''' Builds SQL text for CNCParts from column and value lists; the command type chosen at
        ''' construction decides which lists Value reads, and the others are ignored.
        ''' </summary>
        Public Class CommandString
            Private CommandType As eCommandType
            ''' <summary>
            ''' No member has the value 1, and Value returns Nothing for any number outside these
            ''' four.
            ''' </summary>
            Public Enum eCommandType
                _Delete
                _Update = 2
                _Select = 3
                _Insert = 4
            End Enum
            ''' <summary>
            ''' Member names are turned into column names through ToString, so renaming a member
            ''' renames that column in every generated statement and in the default-value matching.
            ''' ALL (-1) has meaning only in selects, where it produces *.
            ''' </summary>
            Public Enum eColumn
                ALL = -1
                key
                id
                Indx
                SerialNumber
                UnitSection
                Model
                Description
                PartType
                Location
                Style
                Configuration
                Note
                PrintedLabel
                Material
                Painted
                Thickness1
                Thickness2
                Rotation
                Reverse
                Mirror
                Form
                Notch
                Length
                LengthAdjusted
                LengthFormed
                LengthFlat
                Width
                WidthAdjusted
                WidthFormed
                WidthFlat
                Height
                Process
                Status
                Automatic
                Manual
                UserDefined
                Changed
                BatchNumber
                DateStarted
                DateCompleted
                DateStatus
                DateProcessed
                TempData
                LocationX
                LocationY
                PositionStarting
                PositionEnding
                Interval1
                Interval2
                HolePattern1
                HolePattern2
                HolePattern3
                HolePattern4
                DistanceEnd1
                DistanceEnd2
                DistanceSide1
                DistanceSide2
                DistanceTop1
                DistanceTop2
                DistanceBottom1
                DistanceBottom2
                OffsetEnd1
                OffsetEnd2
                OffsetSide1
                OffsetSide2
                OffsetTop1
                OffsetTop2
                OffsetBottom1
                OffsetBottom2
                DxfFile
                LocationZ
                Supplemental1
                Supplemental2
                Supplemental3
                Supplemental4
                Supplemental5
                Supplemental6
                Supplemental7
                Supplemental8
                Supplemental9
                Supplemental10
                Supplemental11
                Supplemental12
                PartFamily
            End Enum

            Public Sub New(ByVal TypeOfCommand As eCommandType)
                CommandType = TypeOfCommand
            End Sub

            ''' <summary>
            ''' Kept in the order added; adding the same field twice lists it twice.
            ''' </summary>
            Private SelectLookupFields As New List(Of eColumn)
            Public Sub AddSelectLookupField(ByVal Field As eColumn)
                SelectLookupFields.Add(Field)
            End Sub

            ''' <summary>
            ''' Pairs a column with its value as text; the string constructor lets callers name a
            ''' column that eColumn lacks.
            ''' </summary>
            Private Class TargetField
                Public Value As String
                Public Column As eColumn
                Public Sub New(ByVal Column As eColumn, ByVal Value As String)
                    Me.Column = Column
                    Me.Value = Value
                End Sub
                ''' <summary>
                ''' Column is left at its default 0, which is key, so an empty name here makes
                ''' ColumnName return "key".
                ''' </summary>
                Public Sub New(ByVal Column As String, ByVal Value As String)
                    mColumnName = Column
                    Me.Value = Value
                End Sub
                Private mColumnName As String = ""
                Public ReadOnly Property ColumnName() As String
                    Get
                        If mColumnName <> "" Then Return mColumnName
                        Return Column.ToString
                    End Get
                End Property
            End Class

            Private SelectWhereFields As New List(Of TargetField)
            Public Sub AddSelectWhereField(ByVal Field As eColumn, ByVal Value As String)
                SelectWhereFields.Add(New TargetField(Field, Value))
            End Sub

            Private UpdateSetFields As New List(Of TargetField)
            Public Sub AddUpdateSetField(ByVal Field As eColumn, ByVal Value As String)
                UpdateSetFields.Add(New TargetField(Field, Value))
            End Sub

            Private UpdateWhereFields As New List(Of TargetField)
            Public Sub AddUpdateWhereField(ByVal Field As eColumn, ByVal Value As String)
                UpdateWhereFields.Add(New TargetField(Field, Value))
            End Sub

            Private InsertValueFields As New List(Of TargetField)
            Public Sub AddInsertValueField(ByVal Field As eColumn, ByVal Value As String)
                InsertValueFields.Add(New TargetField(Field, Value))
            End Sub
            ''' <summary>
            ''' Skips a name already present, comparing ColumnName case-sensitively, so the first
            ''' value wins. The enum overload above does no check, so a duplicate is only caught
            ''' when the string form comes second.
            ''' </summary>
            Public Sub AddInsertValueField(ByVal Field As String, ByVal Value As String)
                Dim Found As Boolean = False
                For Each tf As TargetField In InsertValueFields
                    If tf.ColumnName = Field Then Found = True
                Next
                If Not Found Then InsertValueFields.Add(New TargetField(Field, Value))
            End Sub

            Private DeleteWhereFields As New List(Of TargetField)
            Public Sub AddDeleteWhereField(ByVal Field As eColumn, ByVal Value As String)
                DeleteWhereFields.Add(New TargetField(Field, Value))
            End Sub
            ''' <summary>
            ''' No duplicate check, unlike the string insert overload; repeated names become
            ''' repeated conditions.
            ''' </summary>
            Public Sub AddDeleteWhereField(ByVal Field As String, ByVal Value As String)
                DeleteWhereFields.Add(New TargetField(Field, Value))
            End Sub

            ''' <summary>
            ''' ConvertTypes only changes the delete statement; the other three types ignore it.
            ''' </summary>
            Public Function Value(Optional ByVal ConvertTypes As Boolean = True) As String
                Dim Result As String = ""
                Select Case CommandType
                    Case eCommandType._Update
                        ' Every set value is quoted as text with single quotes doubled, e.g. it's
                        ' becomes 'it''s'. Where conditions are joined with " and ".
                        Result = "UPDATE CNCParts SET "
                        Dim b As Boolean = True
                        For Each tf As TargetField In UpdateSetFields
                            If b = False Then Result &= ", "
                            b = False
                            Result &= "[" & tf.ColumnName & "]='" & Replace(tf.Value, "'", "''") & "'"
                        Next
                        Result &= " WHERE "
                        b = True
                        For Each tf As TargetField In UpdateWhereFields
                            If b = False Then
                                Result &= " and "
                            End If
                            b = False
                            Result &= "[" & tf.ColumnName & "]='" & Replace(tf.Value, "'", "''") & "'"
                        Next
                        Return Result

                    Case eCommandType._Select
                        Result = "SELECT "
                        Dim AllFields As Boolean = False
                        Dim b As Boolean = True
                        ' E.g. Model and Description give "SELECT [Model], [Description] FROM
                        ' CNCParts".
                        For Each f As eColumn In SelectLookupFields
                            If f = eColumn.ALL Then
                                AllFields = True
                            End If
                            If b = False Then
                                Result &= ", "
                            End If
                            b = False
                            Result &= "[" & f.ToString & "]"
                        Next
                        Result &= " FROM CNCParts"
                        ' ALL anywhere in the list replaces the whole field list with *, and the
                        ' where clause is still appended after it.
                        If AllFields Then Result = "SELECT * FROM CNCPARTS"
                        If SelectWhereFields.Count > 0 Then Result &= " WHERE "
                        b = True
                        For Each tf As TargetField In SelectWhereFields
                            If b = False Then
                                ' No trailing space is needed because each condition starts with
                                ' one, e.g. "WHERE [Model]='A' and [Style]='B'".
                                Result &= " and"
                            End If
                            b = False
                            Result &= " [" & tf.ColumnName & "]='" & Replace(tf.Value, "'", "''") & "'"
                        Next
                        Return Result

                    Case eCommandType._Delete
                        ' Because an empty list throws, any delete statement produced carries at
                        ' least one condition.
                        If DeleteWhereFields.Count = 0 Then
                            Throw New Exception("Delete command contains no parameters.  Will not be executed on CNCParts.")
                        End If
                        Result = "DELETE FROM CNCParts WHERE "
                        Dim b As Boolean = True
                        For Each tf As TargetField In DeleteWhereFields
                            If b = False Then
                                Result &= " and "
                            End If
                            b = False
                            If ConvertTypes Then
                                ' ProductionWeek is written as a # date literal; a value
                                ' containing # is rejected because it would end the literal early.
                                If tf.ColumnName = "ProductionWeek" Then
                                    If tf.Value.Contains("#") Then
                                        Throw New ArgumentException("ProductionWeek value is not a valid date.  Will not be executed on CNCParts.")
                                    End If
                                    Result &= "[" & tf.ColumnName & "]=#" & tf.Value & "#"
                                ElseIf IsNumeric(tf.Value) Then
                                    Result &= "[" & tf.ColumnName & "]=" & tf.Value
                                Else
                                    Result &= "[" & tf.ColumnName & "]='" & Replace(tf.Value, "'", "''") & "'"
                                End If
                            Else
                                Result &= "[" & tf.ColumnName & "]='" & Replace(tf.Value, "'", "''") & "'"
                            End If
                        Next
                        Return Result

                    Case eCommandType._Insert
                        ' Names and values come from the same list in the same order, so each
                        ' value lines up with its column. Every value is quoted as text, leaving
                        ' conversion to the database, e.g. Model "A" and Width "3" give ([Model],
                        ' [Width]) VALUES ('A', '3').
                        Result = "INSERT INTO CNCParts ("
                        Dim b As Boolean = True
                        For Each tf As TargetField In InsertValueFields
                            If b = False Then Result &= ", "
                            b = False
                            Result &= "[" & tf.ColumnName & "]"
                        Next
                        Result &= ") VALUES ("
                        b = True
                        For Each tf As TargetField In InsertValueFields
                            If b = False Then Result &= ", "
                            b = False
                            Result &= "'" & Replace(tf.Value, "'", "''") & "'"
                        Next

                        Result &= ")"
                        Return Result
                End Select
                ' Reached only for an eCommandType value outside the four cases above.
                Return Nothing
            End Function
        End Class

    End Class
End Namespace
