' Stands in for DAO.Database and DAO.QueryDef (Access's DAO): the Jet SQL NortaTec sends
' ("DELETE * FROM", [name] parameters) is handed on to the SQLite file. Columns carry Jet's type
' names as their declared types (TEXT(n), LONGTEXT, LONG, DOUBLE, YESNO); the DAO index X of
' table T is the SQLite index T_X.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace DAO

    Public Class Database
        Friend ReadOnly Engine As DBEngine
        Private connection As SqliteConnection
        Private ReadOnly defaults As New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(engine As DBEngine, path As String)
            Me.Engine = engine
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = path
            connection = New SqliteConnection(builder.ToString())
            connection.Open()
            ' A file that is not a database fails here, when it is opened, as in DAO.
            Run("PRAGMA schema_version")
        End Sub

        ' A table's name opens a table-type recordset, as in DAO; any other text is a query.
        Public Function OpenRecordset(Name As String, Optional Type As Object = Nothing) As Recordset
            If IsTable(Name) Then Return New Recordset(Me, Name, Name, Nothing, Nothing)
            If Type IsNot Nothing AndAlso CInt(Type) = RecordsetTypeEnum.dbOpenTable Then
                Throw Engine.Fail(3011, "Could not find the object '" & Name & "'.", "DAO.Database")
            End If
            Return New Recordset(Me, Name, Nothing, ToSqlite(Name), Nothing)
        End Function

        Public Sub Execute(Query As String)
            Run(ToSqlite(Query))
        End Sub

        ' NortaTec makes only temporary query definitions (Name ""), so none is kept in the file.
        Public Function CreateQueryDef(Name As String, SQLText As String) As QueryDef
            Return New QueryDef(Me, SQLText)
        End Function

        Public Sub Close()
            If connection IsNot Nothing Then connection.Dispose()
            connection = Nothing
        End Sub

        Friend Shared Function ToSqlite(sql As String) As String
            Return Regex.Replace(sql, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
        End Function

        Friend Function IsTable(name As String) As Boolean
            Return CLng(Read("SELECT count(*) FROM sqlite_master WHERE type = 'table' AND name = @p0 COLLATE NOCASE", {name}).Rows(0)(0)) > 0
        End Function

        Friend Function IsColumn(name As String) As Boolean
            Return CLng(Read("SELECT count(*) FROM sqlite_master m, pragma_table_info(m.name) c WHERE m.type = 'table' AND c.name = @p0 COLLATE NOCASE", {name}).Rows(0)(0)) > 0
        End Function

        ' Each column's default value, in column order: what AddNew shows before anything is set.
        Friend Function DefaultValues(table As String) As Object()
            If Not defaults.ContainsKey(table) Then
                Dim expressions As New List(Of String)
                For Each row As Object() In Read("SELECT dflt_value FROM pragma_table_info(@p0)", {table}).Rows
                    expressions.Add(If(TypeOf row(0) Is String, CStr(row(0)), "NULL"))
                Next
                defaults(table) = Read("SELECT " & String.Join(", ", expressions)).Rows(0)
            End If
            Return CType(defaults(table).Clone(), Object())
        End Function

        Friend Function Run(sql As String, Optional values As Object() = Nothing) As Integer
            Using command As SqliteCommand = NewCommand(sql, values)
                Try
                    Return command.ExecuteNonQuery()
                Catch ex As SqliteException
                    ' Unlike DAO, which reports Jet's own error numbers, the Error recorded here,
                    ' as in Read, carries SQLite's error code, so code testing Err.Number against
                    ' a Jet number does not match.
                    Throw Engine.Fail(CInt(ex.ErrorCode), ex.Message, "DAO.Database")
                End Try
            End Using
        End Function

        ' Runs a query and reads all of it, with each column's name and declared type.
        Friend Function Read(sql As String, Optional values As Object() = Nothing) As Result
            Dim result As New Result
            Using command As SqliteCommand = NewCommand(sql, values)
                Try
                    Using reader As SqliteDataReader = command.ExecuteReader()
                        ReDim result.Names(reader.FieldCount - 1)
                        ReDim result.Types(reader.FieldCount - 1)
                        For i As Integer = 0 To reader.FieldCount - 1
                            result.Names(i) = reader.GetName(i)
                            result.Types(i) = reader.GetDataTypeName(i)
                        Next
                        While reader.Read()
                            Dim row(reader.FieldCount - 1) As Object
                            reader.GetValues(row)
                            result.Rows.Add(row)
                        End While
                    End Using
                Catch ex As SqliteException
                    Throw Engine.Fail(CInt(ex.ErrorCode), ex.Message, "DAO.Database")
                End Try
            End Using
            Return result
        End Function

        Private Function NewCommand(sql As String, values As Object()) As SqliteCommand
            If connection Is Nothing Then Throw Engine.Fail(3420, "Object invalid or no longer set.", "DAO.Database")
            Dim command As New SqliteCommand(sql, connection)
            If values IsNot Nothing Then
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@p" & i, values(i))
                Next
            End If
            Return command
        End Function

        Friend Class Result
            Public Names As String()
            Public Types As String()
            Public ReadOnly Rows As New List(Of Object())
        End Class
    End Class

    ' A query whose [name] terms that name no column are its parameters, as Jet reads them.
    Public Class QueryDef
        Private ReadOnly db As Database
        Private ReadOnly sql As String
        Private ReadOnly text As String
        Public ReadOnly Property Parameters As New Parameters

        Friend Sub New(db As Database, sqlText As String)
            Me.db = db
            sql = Regex.Replace(Database.ToSqlite(sqlText), "\[(\w+)\]",
                Function(m As Match)
                    ' A bracketed name that is a column of any table in the file stays a column in
                    ' this stub, while Jet checks names only against the query's own tables, so a
                    ' parameter that shares its name with a column of some other table is not made
                    ' a parameter.
                    If db.IsColumn(m.Groups(1).Value) Then Return m.Value
                    If Parameters.Find(m.Groups(1).Value) Is Nothing Then Parameters.List.Add(New Parameter(m.Groups(1).Value))
                    Return "@p" & Parameters.List.IndexOf(Parameters.Find(m.Groups(1).Value))
                End Function)
            text = sqlText
        End Sub

        Public Function OpenRecordset() As Recordset
            Dim values As New List(Of Object)
            For Each p As Parameter In Parameters.List
                values.Add(p.Value)
            Next
            Return New Recordset(db, text, Nothing, sql, values.ToArray())
        End Function
    End Class

    Public Class Parameters
        Friend ReadOnly List As New List(Of Parameter)

        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                ' A name with no matching parameter gives Nothing in this stub, where DAO raises
                ' an item-not-found error instead.
                If TypeOf Index Is String Then Return Find(CStr(Index))
                Return List(CInt(Index))
            End Get
        End Property

        Friend Function Find(name As String) As Parameter
            Return List.Find(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Public Class Parameter
        Public ReadOnly Property Name As String
        Public Property Value As Object = DBNull.Value

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

End Namespace
