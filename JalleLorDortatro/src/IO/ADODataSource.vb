Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

Namespace IO

    ''' <summary>
    ''' Holds one query text and a set of named variables, substitutes the variables into the text,
    ''' and runs it against SQL Server or OLE DB according to the type given to the constructor. The
    ''' connection, adapter and builder fields are shared by all calls, so UpdateFromDataSet without
    ''' an AdapterQuery depends on an earlier OpenDataSet.
    ''' </summary>
    <Obsolete("Use custom DataSets or BrilaNix.dll instead.")>
    Public Class ADODataSource

        ''' <summary>
        ''' Keys are the upper-cased variable names, so lookups ignore case. Each Var keeps the name
        ''' as first given, and BuildQuery replaces that exact spelling.
        ''' </summary>
        Private mVariables As Collection
        Private mConnectionString As String
        Private mShowQuery As Boolean
        Private mQuery As String
        Private mType As DatabaseType

        ''' <summary>
        ''' These are typed as Object so one field can hold either provider's object. Members are
        ''' called on them late-bound and resolved at run time against whichever provider type was
        ''' stored.
        ''' </summary>
        Private mConnection As Object
        Private mAdapter As Object
        ''' <summary>
        ''' The command builder derives insert, update and delete commands for the adapter from its
        ''' select command. Adapter.Update needs those commands when the DataSet has changed rows.
        ''' </summary>
        Private mBuilder As Object

        Private Class Var
            Public Name As String
            Public Value As String
        End Class

        ''' <summary>
        ''' Starts with an empty variable set. ConnectionString and Query must still be set before
        ''' any open or execute call.
        ''' </summary>
        Public Sub New(ByVal Type As DatabaseType)

            mType = Type
            ClearVariables()

        End Sub

        Public Property ConnectionString() As String
            Get
                Return mConnectionString
            End Get
            Set(ByVal Value As String)
                mConnectionString = Value
            End Set
        End Property

        Public Property ShowQuery() As Boolean
            Get
                Return mShowQuery
            End Get
            Set(ByVal Value As Boolean)
                mShowQuery = Value
            End Set
        End Property

        Public Property Query() As String
            Get
                Return mQuery
            End Get
            Set(ByVal Value As String)
                ' Assigning a query discards every variable, so variables must be set after Query,
                ' never before it.
                ClearVariables()
                mQuery = Value
            End Set
        End Property

        ''' <summary>
        ''' Default property, so the call can be written as src("Id") = "5". Reading an unknown name
        ''' makes the Collection indexer throw, and the Catch turns that into Nothing.
        ''' </summary>
        Default Public Property Variable(ByVal Name As String) As String
            Get
                Dim VariableValue As String
                Try
                    VariableValue = CType(mVariables(Name.ToUpper()), Var).Value
                Catch
                    VariableValue = Nothing
                End Try
                Return VariableValue
            End Get
            Set(ByVal Value As String)
                Try
                    ' If the key is missing this line throws, and the Catch adds a new Var. For
                    ' example, setting "id" and then "ID" updates one entry whose Name stays "id",
                    ' so the query must spell the placeholder "@id".
                    CType(mVariables(Name.ToUpper()), Var).Value = Value
                Catch
                    mVariables.Add(New Var, Name.ToUpper())
                    CType(mVariables(Name.ToUpper()), Var).Name = Name
                    CType(mVariables(Name.ToUpper()), Var).Value = Value
                End Try
            End Set
        End Property

        Public Sub ClearVariables()

            ' A new Collection replaces the old one, and earlier values are not carried over.
            mVariables = New Collection

        End Sub

        ''' <summary>
        ''' This is the adapter from the most recent OpenDataSet or UpdateFromDataSet. The caller
        ''' must cast it to SqlDataAdapter or OleDbDataAdapter to use it.
        ''' </summary>
        Public ReadOnly Property Adapter() As Object
            Get
                Return mAdapter
            End Get
        End Property

        ''' <summary>
        ''' The adapter and builder are dropped as well, so a later UpdateFromDataSet must pass an
        ''' AdapterQuery.
        ''' </summary>
        Public Sub Close()

            mAdapter = Nothing
            mBuilder = Nothing
            If mConnection IsNot Nothing Then
                mConnection.Close()
                mConnection.Dispose()
            End If
            mConnection = Nothing

        End Sub

        ''' <summary>
        ''' When AdapterQuery is given, a new adapter and builder are built on the held connection,
        ''' which must already exist for the matching provider. Otherwise the adapter from the last
        ''' open is reused. Without Table, the adapter's default table mapping decides which
        ''' DataTable is written.
        ''' </summary>
        Public Sub UpdateFromDataSet(ByVal DataSet As DataSet, Optional ByVal Table As String = Nothing, Optional ByVal AdapterQuery As String = Nothing)

            If AdapterQuery IsNot Nothing Then
                Select Case mType
                    Case DatabaseType.SqlDatabase
                        mAdapter = New SqlDataAdapter(AdapterQuery, CType(mConnection, SqlConnection))
                        mBuilder = New SqlCommandBuilder(mAdapter)
                    Case DatabaseType.OleDatabase
                        mAdapter = New OleDbDataAdapter(AdapterQuery, CType(mConnection, OleDbConnection))
                        mBuilder = New OleDbCommandBuilder(mAdapter)
                End Select
            End If
            If mAdapter Is Nothing Then
                Throw New Exception("A DataSet must first be opened through the ADODataSource object before using this command.")
            Else
                Select Case mType
                    Case DatabaseType.SqlDatabase
                        If Table IsNot Nothing Then
                            CType(mAdapter, SqlDataAdapter).Update(DataSet, Table)
                        Else
                            CType(mAdapter, SqlDataAdapter).Update(DataSet)
                        End If
                    Case DatabaseType.OleDatabase
                        If Table IsNot Nothing Then
                            CType(mAdapter, OleDbDataAdapter).Update(DataSet, Table)
                        Else
                            CType(mAdapter, OleDbDataAdapter).Update(DataSet)
                        End If
                End Select
            End If

        End Sub

        ''' <summary>
        ''' The names in Tables are applied in order to the result tables. On the SQL path they name
        ''' the result sets of one batch; on the OLE DB path they name each ';'-separated statement.
        ''' </summary>
        Public Function OpenDataSet(ByVal ParamArray Tables() As String) As DataSet

            Select Case mType
                Case DatabaseType.SqlDatabase
                    Return SQLDataSet(mQuery, Tables)
                Case DatabaseType.OleDatabase
                    Return OleDataSet(mQuery, Tables)
                Case Else
                    Return Nothing
            End Select

        End Function

        ''' <summary>
        ''' The connection stays open so the returned reader can be read. Close releases it.
        ''' </summary>
        Public Function OpenReader() As Object

            Select Case mType
                Case DatabaseType.SqlDatabase
                    Return SqlReader(mQuery)
                Case DatabaseType.OleDatabase
                    Return OleReader(mQuery)
                Case Else
                    Return Nothing
            End Select

        End Function

        ''' <summary>
        ''' After running, the SQL path closes the connection. The OLE DB path leaves it open.
        ''' </summary>
        Public Sub Execute()

            Select Case mType
                Case DatabaseType.SqlDatabase
                    ExecuteSql(mQuery)
                Case DatabaseType.OleDatabase
                    ExecuteOle(mQuery)
            End Select

        End Sub

        ''' <summary>
        ''' Here ConnectionString holds the query text after variable substitution, not the
        ''' connection string. A new connection is always made through the provider factory and
        ''' replaces any held one.
        ''' </summary>
        Private Function OleDataSet(ByVal QueryString As String, ByVal Tables() As String) As DataSet

            Dim ConnectionString As String = BuildQuery(QueryString)

            If mShowQuery Then
                Show(ConnectionString)
            End If

            Dim iCount As Integer
            Try

                OleDataSet = New DataSet
                Dim Factory As System.Data.Common.DbProviderFactory = System.Data.Common.DbProviderFactories.GetFactory("System.Data.OleDB")

                mConnection = Factory.CreateConnection()
                mConnection.ConnectionString = mConnectionString
                mConnection.Open()

                ' Every ';' starts a new statement. Adapter and builder are overwritten on each
                ' pass, so only the last statement's adapter remains for UpdateFromDataSet.
                For Each listQuery As String In ConnectionString.Split(";"c)

                    ' A query past the last given name gets the DataSet's default table name.
                    Dim TableA As New DataTable(If(iCount < Tables.Length, Tables(iCount), ""))
                    mAdapter = New OleDbDataAdapter(listQuery, CType(mConnection, OleDbConnection))
                    mBuilder = New OleDbCommandBuilder(mAdapter)
                    mAdapter.Fill(TableA)
                    OleDataSet.Tables.Add(TableA)

                    iCount += 1

                Next

                ' The connection object is kept after closing. Later reader or execute calls
                ' reopen it.
                mConnection.Close()

            Catch ex As Exception

                ' Any failure is rethrown with only the inner message kept, and the original
                ' exception is not attached.
                Throw New Exception("Unable to create SQL DataSet." & vbLf & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' One adapter runs the whole batch on the held connection, creating a SqlConnection if
        ''' there is none. The connection is left open after filling.
        ''' </summary>
        Private Function SQLDataSet(ByVal QueryString As String, ByVal Tables() As String) As DataSet

            Dim ConnectionString As String = BuildQuery(QueryString)

            If mShowQuery Then
                Show(ConnectionString)
            End If

            Dim iCount As Integer
            Try
                If mConnection Is Nothing Then
                    mConnection = New SqlConnection
                End If

                mAdapter = New SqlDataAdapter(ConnectionString, CType(mConnection, SqlConnection))
                mBuilder = New SqlCommandBuilder(mAdapter)
                ' AddWithKey also loads primary key information, which SqlCommandBuilder needs to
                ' generate update and delete commands.
                mAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

                Dim DS As New DataSet

                ' The connection string is applied only while the connection is closed. Changing
                ' ConnectionString later has no effect until Close is called.
                If mConnection.State <> ConnectionState.Open Then
                    mConnection.ConnectionString = mConnectionString
                    mConnection.Open()
                End If

                If Tables.Count > 0 Then
                    ' Fill names later result sets Tables(0)&"1", Tables(0)&"2", and so on. With
                    ' Tables = {"Orders","Lines"}, Fill creates "Orders" and "Orders1", and the
                    ' loop renames "Orders1" to "Lines".
                    mAdapter.Fill(DS, Tables(0))
                    DS.Tables(0).TableName = Tables(0)
                    For iCount = 1 To Tables.Count - 1
                        ' The mapping from "Orders1" to "Lines" lets the adapter connect the
                        ' batch's second result set with the renamed DataTable.
                        mAdapter.TableMappings.Add(Tables(0) & iCount, Tables(iCount))
                        DS.Tables(iCount).TableName = Tables(iCount)
                    Next iCount
                Else
                    ' Without names, Fill uses its default table names "Table", "Table1", and so
                    ' on.
                    mAdapter.Fill(DS)
                End If

                SQLDataSet = DS

            Catch ex As Exception

                Throw New Exception("Unable to create SQL DataSet." & vbLf & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' The held connection is opened only when it is not already open. It stays open for the
        ''' returned reader.
        ''' </summary>
        Private Function OleReader(ByVal QueryString As String) As OleDbDataReader

            Dim ConnectionString As String = BuildQuery(QueryString)

            If mShowQuery Then
                Show(ConnectionString)
            End If

            Try

                Dim Command As New OleDbCommand(ConnectionString)

                If mConnection Is Nothing Then
                    mConnection = New OleDbConnection
                End If

                If mConnection.State <> ConnectionState.Open Then
                    Command.Connection = mConnection
                    Command.Connection.ConnectionString = mConnectionString
                    Command.Connection.Open()
                Else
                    Command.Connection = mConnection
                End If
                Return Command.ExecuteReader

            Catch ex As Exception

                Throw New Exception("Unable to create SQL Reader." & vbLf & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' Unlike ExecuteSql, this leaves the connection open after the statement runs. The error
        ''' message includes the substituted statement text.
        ''' </summary>
        Private Sub ExecuteOle(ByVal QueryString As String)

            Dim ConnectionString As String = BuildQuery(QueryString)

            If mShowQuery Then
                Show(ConnectionString)
            End If

            Try

                Dim Command As New OleDbCommand

                If mConnection Is Nothing Then
                    mConnection = New OleDbConnection
                End If

                If mConnection.State <> ConnectionState.Open Then
                    Command.Connection = mConnection
                    Command.Connection.ConnectionString = mConnectionString
                    Command.Connection.Open()
                Else
                    Command.Connection = mConnection
                End If
                Command.CommandText = ConnectionString
                Command.ExecuteNonQuery()

            Catch ex As Exception

                Throw New Exception("Unable to Execute SQL statement." & vbLf & ex.Message & vbLf & ConnectionString)

            End Try

        End Sub

        ''' <summary>
        ''' Same flow as OleReader, but with a SqlCommand. The connection is left open for the
        ''' returned reader.
        ''' </summary>
        Private Function SqlReader(ByVal QueryString As String) As SqlDataReader

            Dim ConnectionString As String = BuildQuery(QueryString)

            If mShowQuery Then
                Show(ConnectionString)
            End If

            Try

                Dim Command As New SqlCommand(ConnectionString)

                If mConnection Is Nothing Then
                    mConnection = New SqlConnection
                End If

                If mConnection.State <> ConnectionState.Open Then
                    Command.Connection = mConnection
                    Command.Connection.ConnectionString = mConnectionString
                    Command.Connection.Open()
                Else
                    Command.Connection = mConnection
                End If
                Return Command.ExecuteReader

            Catch ex As Exception

                Throw New Exception("Unable to create SQL Reader." & vbLf & ex.Message)

            End Try

        End Function

        ''' <summary>
        ''' The connection is closed only after a successful run. If the statement throws, the
        ''' connection stays open.
        ''' </summary>
        Private Sub ExecuteSql(ByVal QueryString As String)

            Dim ConnectionString As String = BuildQuery(QueryString)

            If mShowQuery Then
                Show(ConnectionString)
            End If

            Try

                Dim Command As New SqlCommand

                If mConnection Is Nothing Then
                    mConnection = New SqlConnection
                End If

                If mConnection.State <> ConnectionState.Open Then
                    Command.Connection = mConnection
                    Command.Connection.ConnectionString = mConnectionString
                    Command.Connection.Open()
                Else
                    Command.Connection = mConnection
                End If
                Command.CommandText = ConnectionString
                Command.ExecuteNonQuery()
                Command.Connection.Close()

            Catch ex As Exception

                Throw New Exception("Unable to Execute SQL statement." & vbLf & ex.Message & vbLf & ConnectionString)

            End Try

        End Sub

        Private Function BuildQuery(ByVal QueryString As String) As String

            BuildQuery = QueryString

            Dim V As Var
            For Each V In mVariables
                ' Because replacement follows insertion order, a variable "Id" added before "IdX"
                ' also rewrites "@IdX" into "5X".
                BuildQuery = BuildQuery.Replace("@" & V.Name, V.Value)
            Next

        End Function

        ''' <summary>
        ''' The text is written to query.log in the executing assembly's folder, which is the path
        ''' cut at its last backslash, and overwrites that file each time. Notepad is then started
        ''' without focus, and the call does not wait for it.
        ''' </summary>
        Private Sub Show(ByVal QueryString As String)

            Dim SW As New StreamWriter(Left(System.Reflection.Assembly.GetExecutingAssembly.Location, InStrRev(System.Reflection.Assembly.GetExecutingAssembly.Location, "\") - 1) & "\query.log")

            SW.Write(QueryString)
            SW.Close()

            Shell("notepad.exe query.log", AppWinStyle.NormalNoFocus)

        End Sub

    End Class

    ''' <summary>
    ''' Keeps a list of table-name and select-text pairs. Refresh opens one connection and fills
    ''' each pair into its own DataTable through its own adapter, while Update writes each table
    ''' back through the adapter made for it.
    ''' </summary>
    <Obsolete("Use custom DataSets or BrilaNix.dll instead.")>
    Public Class DataSetProvider

        ''' <summary>
        ''' Member names are joined to "System.Data." to form the provider factory name, so renaming
        ''' a member changes which factory is requested.
        ''' </summary>
        Enum DatabaseType
            OleDB
            SqlClient
            Odbc
        End Enum

        Private mDataSet As System.Data.DataSet
        Public Property Type As DatabaseType
        Public Property ConnectionString As String
        ''' <summary>
        ''' The list order sets the order of the tables in the DataSet built by Refresh.
        ''' </summary>
        Public Property Queries As New List(Of SubClass.Query)
        Public Property Connection As System.Data.Common.DbConnection

        Public Sub New(ByVal Type As DatabaseType)

            Me.Type = Type

        End Sub

        ''' <summary>
        ''' The Query is returned so the caller can set custom commands on it before the next
        ''' Refresh. Duplicate table names are not checked here.
        ''' </summary>
        Public Function AddQuery(ByVal Table As String, ByVal Text As String) As SubClass.Query

            Dim Q As New SubClass.Query(Table, Text)
            Queries.Add(Q)
            Return Q

        End Function

        ''' <summary>
        ''' Matches the table name ignoring case and returns the first match, or Nothing when none
        ''' matches.
        ''' </summary>
        Default Public ReadOnly Property Query(ByVal Table As String) As SubClass.Query
            Get
                Return Queries.Find(Function(value As SubClass.Query) value.TableName.ToUpper = Table.ToUpper)
            End Get
        End Property

        ''' <summary>
        ''' The connection string is checked first, then the query count. Each run builds a new
        ''' DataSet and discards any unsaved edits in the previous one.
        ''' </summary>
        Public Sub Refresh()

            If ConnectionString IsNot Nothing AndAlso ConnectionString.Length > 0 Then

                If Queries.Count > 0 Then

                    mDataSet = New System.Data.DataSet

                    Dim Factory As System.Data.Common.DbProviderFactory =
                        System.Data.Common.DbProviderFactories.GetFactory _
                        ("System.Data." & System.Enum.GetName(GetType(DatabaseType), Type))

                    Connection = Factory.CreateConnection
                    Connection.ConnectionString = ConnectionString
                    Connection.Open()

                    For Each Q As SubClass.Query In Queries

                        ' A fresh DataTable is made each time because a table already belonging to
                        ' the old DataSet cannot be added to the new one.
                        Q.Table = New System.Data.DataTable(Q.TableName)

                        Select Case Type
                            Case DatabaseType.OleDB
                                Q.Adapter = New System.Data.OleDb.OleDbDataAdapter(Q.Text, Connection)
                                ' The builder attaches itself to the adapter and supplies only the
                                ' commands the adapter lacks. Custom commands assigned below
                                ' therefore take precedence.
                                Dim builder As New System.Data.OleDb.OleDbCommandBuilder(Q.Adapter)
                                If Q.UpdateCommand IsNot Nothing Then
                                    Q.Adapter.UpdateCommand = Q.UpdateCommand
                                End If
                                If Q.InsertCommand IsNot Nothing Then
                                    Q.Adapter.InsertCommand = Q.InsertCommand
                                End If
                                If Q.DeleteCommand IsNot Nothing Then
                                    Q.Adapter.DeleteCommand = Q.DeleteCommand
                                End If
                            Case DatabaseType.Odbc
                                Q.Adapter = New System.Data.Odbc.OdbcDataAdapter(Q.Text, Connection)
                                Dim builder As New System.Data.Odbc.OdbcCommandBuilder(Q.Adapter)
                                If Q.UpdateCommand IsNot Nothing Then
                                    Q.Adapter.UpdateCommand = Q.UpdateCommand
                                End If
                                If Q.InsertCommand IsNot Nothing Then
                                    Q.Adapter.InsertCommand = Q.InsertCommand
                                End If
                                If Q.DeleteCommand IsNot Nothing Then
                                    Q.Adapter.DeleteCommand = Q.DeleteCommand
                                End If
                            Case DatabaseType.SqlClient
                                Q.Adapter = New System.Data.SqlClient.SqlDataAdapter(Q.Text, Connection)
                                Dim builder As New System.Data.SqlClient.SqlCommandBuilder(Q.Adapter)
                                If Q.UpdateCommand IsNot Nothing Then
                                    Q.Adapter.UpdateCommand = Q.UpdateCommand
                                End If
                                If Q.InsertCommand IsNot Nothing Then
                                    Q.Adapter.InsertCommand = Q.InsertCommand
                                End If
                                If Q.DeleteCommand IsNot Nothing Then
                                    Q.Adapter.DeleteCommand = Q.DeleteCommand
                                End If
                        End Select

                        ' Fill runs while the shared connection is open, so each query reuses it
                        ' instead of opening its own.
                        Q.Adapter.Fill(Q.Table)
                        mDataSet.Tables.Add(Q.Table)

                    Next

                    ' Later Update calls open and close the connection themselves through the
                    ' adapters.
                    Connection.Close()

                Else

                    Throw New Exception("At least one query must be provided to the DataSetProvider.")

                End If

            Else

                Throw New Exception("A connection string must be provided to the DataSetProvider.")

            End If

        End Sub

        ''' <summary>
        ''' Each query is written back under its TableName, and only queries that have an adapter
        ''' from Refresh take part. AcceptChanges runs only when every update succeeded.
        ''' </summary>
        Public Sub Update()

            If mDataSet IsNot Nothing Then

                For Each Q As SubClass.Query In Queries
                    If Q.Adapter IsNot Nothing Then
                        Try
                            Q.Adapter.Update(DataSet, Q.TableName)
                        Catch ex As Exception
                            ' The first failing query stops the loop, so the remaining tables are
                            ' not written and AcceptChanges is skipped.
                            Throw New Exception("There was an exception while attempting to update." & vbLf &
                                "You may want to use custom commands on this query." & vbLf & ex.Message)
                        End Try
                    End If
                Next

                DataSet.AcceptChanges()

            Else

                Throw New Exception("Can not update the data source with an empty DataSet.")

            End If

        End Sub

        ''' <summary>
        ''' Calls Refresh on first access or when Refresh is True. Passing True therefore discards
        ''' unsaved edits.
        ''' </summary>
        ReadOnly Property DataSet(Optional ByVal Refresh As Boolean = False) As System.Data.DataSet
            Get
                If Refresh Or mDataSet Is Nothing Then
                    Me.Refresh()
                End If
                Return mDataSet
            End Get
        End Property

    End Class

End Namespace

Namespace IO.SubClass

    ''' <summary>
    ''' Pairs a table name with its select text. Refresh fills Table and Adapter, and replaces them
    ''' on every run.
    ''' </summary>
    Public Class Query

        Public Property Table As System.Data.DataTable
        Public Property TableName As String
        Public Property Text As String
        Public Property Adapter As System.Data.Common.DbDataAdapter

        ''' <summary>
        ''' When set before Refresh, these commands replace the commands the builder would generate
        ''' for this query's adapter.
        ''' </summary>
        Public UpdateCommand, InsertCommand, DeleteCommand As System.Data.Common.DbCommand

        Public Sub New(ByVal Table As String, ByVal Text As String)

            Me.TableName = Table
            Me.Text = Text

        End Sub

        Public Overrides Function ToString() As String

            ' For example, this returns "Orders [SELECT * FROM Orders]".
            Return TableName & " [" & Text & "]"

        End Function

    End Class

End Namespace
