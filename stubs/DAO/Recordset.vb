' Stands in for DAO.Recordset, DAO.Fields and DAO.Field (Access's DAO). A recordset reads its rows
' when it opens and writes each Update and Delete straight to the SQLite file. A table-type
' recordset holds the whole table in the order of its Index, and Seek looks up that index's
' columns; a query's recordset takes changes when it reads "SELECT * FROM" one table, as a dynaset.
Imports System.Text.RegularExpressions

Namespace DAO

    Public Class Recordset
        Private ReadOnly db As Database
        Private ReadOnly isTable As Boolean
        Private ReadOnly table As String ' where changes go; Nothing when read-only
        Private ReadOnly sql As String
        Private ReadOnly arguments As Object()
        Private names As String()
        Private kinds As TypeCode()
        Private sizes As Integer()
        Private rows As List(Of Row)
        Private position As Integer
        Private seen As Integer ' a query's RecordCount counts the rows reached so far, as in DAO
        Private buffer As Object() ' the row being edited or added
        Private adding As Boolean
        Private keyColumns As Integer()
        Private indexName As String
        Private matchFailed As Boolean

        Public ReadOnly Property Name As String
        Public ReadOnly Property Fields As Fields

        Friend Sub New(db As Database, name As String, table As String, sql As String, arguments As Object())
            Me.db = db
            Me.Name = name
            Me.arguments = arguments
            Fields = New Fields(Me)
            isTable = table IsNot Nothing
            If isTable Then
                Me.table = table
                Me.sql = "SELECT _rowid_, * FROM [" & table & "]"
                Load(" ORDER BY _rowid_")
                Return
            End If
            Dim whole As Match = Regex.Match(sql, "^\s*SELECT\s+\*\s+FROM\s+\[?(\w+)\]?", RegexOptions.IgnoreCase)
            If whole.Success Then
                Me.table = whole.Groups(1).Value
                Me.sql = "SELECT _rowid_, *" & sql.Substring(sql.IndexOf("*"c) + 1)
            Else
                Me.sql = sql
            End If
            Load("")
        End Sub

        Private Sub Load(orderBy As String)
            Dim result As Database.Result = db.Read(sql & orderBy, arguments)
            Dim first As Integer = If(table Is Nothing, 0, 1)
            Dim count As Integer = result.Names.Length - first
            ReDim names(count - 1), kinds(count - 1), sizes(count - 1)
            For i As Integer = 0 To count - 1
                names(i) = result.Names(i + first)
                Describe(result.Types(i + first), kinds(i), sizes(i))
            Next
            rows = New List(Of Row)
            For Each values As Object() In result.Rows
                rows.Add(New Row With {.RowId = If(first = 1, CLng(values(0)), 0), .Values = Stored(values, first)})
            Next
            position = 0
            seen = 0
            buffer = Nothing
        End Sub

        ' Jet's field type from the column's declared type: TEXT(n), LONGTEXT, LONG, DOUBLE, YESNO.
        Private Shared Sub Describe(declared As String, ByRef kind As TypeCode, ByRef size As Integer)
            Dim t As String = If(declared, "").ToUpperInvariant()
            If t.Contains("TEXT") OrElse t.Contains("CHAR") Then
                kind = TypeCode.String
                Dim length As Match = Regex.Match(t, "\((\d+)\)")
                size = If(length.Success, CInt(length.Groups(1).Value), If(t = "TEXT", 255, 0))
            ElseIf t.Contains("YESNO") OrElse t.Contains("BIT") Then
                kind = TypeCode.Boolean
                size = 1
            ElseIf t.Contains("INT") OrElse t.Contains("LONG") Then
                kind = TypeCode.Int32
                size = 4
            ElseIf t.Contains("DOUB") Then
                kind = TypeCode.Double
                size = 8
            Else
                kind = TypeCode.Object
            End If
        End Sub

        Private Function Stored(values As Object(), first As Integer) As Object()
            Dim result(names.Length - 1) As Object
            For i As Integer = 0 To names.Length - 1
                result(i) = Coerce(values(i + first), i)
            Next
            Return result
        End Function

        ' Converts a value to the field's type as DAO does when it is assigned.
        Private Function Coerce(value As Object, i As Integer) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            Try
                Select Case kinds(i)
                    Case TypeCode.String : Return CStr(value)
                    Case TypeCode.Int32 : Return CInt(value)
                    Case TypeCode.Double : Return CDbl(value)
                    Case TypeCode.Boolean : Return CBool(value)
                End Select
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                Throw db.Engine.Fail(3421, "Data type conversion error.", "DAO.Field")
            End Try
            Return value
        End Function

        Public ReadOnly Property EOF As Boolean
            Get
                Return position >= rows.Count OrElse rows.All(Function(r) r.Deleted)
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Dim count As Integer = 0
                For i As Integer = 0 To rows.Count - 1
                    If Not rows(i).Deleted AndAlso (isTable OrElse i <= seen OrElse rows(i).Added) Then count += 1
                Next
                Return count
            End Get
        End Property

        Public ReadOnly Property NoMatch As Boolean
            Get
                Return matchFailed
            End Get
        End Property

        ' Setting an index orders a table-type recordset by that index's columns and moves to its first row.
        Public Property Index As String
            Get
                Return indexName
            End Get
            Set(value As String)
                If Not isTable Then Throw db.Engine.Fail(3251, "Operation is not supported for this type of object.", "DAO.Recordset")
                Dim found As Database.Result = db.Read("SELECT name FROM pragma_index_list(@p0) WHERE name = @p1 COLLATE NOCASE", {table, table & "_" & value})
                If found.Rows.Count = 0 Then Throw db.Engine.Fail(3800, "'" & value & "' is not an index in this table.", "DAO.Recordset")
                Dim columns As String() = db.Read("SELECT name FROM pragma_index_info(@p0) ORDER BY seqno", {found.Rows(0)(0)}).Rows.Select(Function(r) CStr(r(0))).ToArray()
                Load(" ORDER BY [" & String.Join("], [", columns) & "]")
                keyColumns = columns.Select(Function(c) Ordinal(c)).ToArray()
                indexName = value
            End Set
        End Property

        ' Finds the first row, in index order, whose index columns equal the keys; text compares
        ' without case, as in Jet. Only "=" is used by NortaTec.
        Public Sub Seek(Comparison As String, ParamArray Keys() As Object)
            If Not isTable Then Throw db.Engine.Fail(3251, "Operation is not supported for this type of object.", "DAO.Recordset")
            If keyColumns Is Nothing Then Throw db.Engine.Fail(3019, "Operation invalid without a current index.", "DAO.Recordset")
            ' Any comparison other than "=" raises error 3001 here, while DAO's Seek also accepts
            ' "<", "<=", ">=" and ">".
            If Comparison <> "=" Then Throw db.Engine.Fail(3001, "Invalid argument.", "DAO.Recordset")
            buffer = Nothing
            matchFailed = True
            position = rows.Count
            For i As Integer = 0 To rows.Count - 1
                If Not rows(i).Deleted AndAlso KeysMatch(rows(i).Values, Keys) Then
                    position = i
                    matchFailed = False
                    Exit For
                End If
            Next
        End Sub

        Private Function KeysMatch(values As Object(), keys As Object()) As Boolean
            For k As Integer = 0 To keys.Length - 1
                Dim v As Object = values(keyColumns(k))
                Dim key As Object = Coerce(keys(k), keyColumns(k))
                If TypeOf v Is String AndAlso TypeOf key Is String Then
                    If Not String.Equals(CStr(v), CStr(key), StringComparison.OrdinalIgnoreCase) Then Return False
                ElseIf Not v.Equals(key) Then
                    Return False
                End If
            Next
            Return True
        End Function

        Public Sub MoveFirst()
            MoveTo(0, 1)
        End Sub

        ''' <summary>
        ''' Options is ignored and the move finishes before the call returns, whereas DAO accepts
        ''' dbRunAsync here to run MoveLast asynchronously.
        ''' </summary>
        Public Sub MoveLast(Optional Options As Integer = 0)
            MoveTo(rows.Count - 1, -1)
            seen = rows.Count - 1
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw NoCurrentRecord()
            buffer = Nothing
            Do
                position += 1
            Loop While position < rows.Count AndAlso rows(position).Deleted
            seen = Math.Max(seen, position)
        End Sub

        Private Sub MoveTo(start As Integer, direction As Integer)
            buffer = Nothing
            If rows.All(Function(r) r.Deleted) Then Throw NoCurrentRecord()
            position = start
            While rows(position).Deleted
                position += direction
            End While
            seen = Math.Max(seen, position)
        End Sub

        Public Sub Edit()
            Writable()
            buffer = CType(Current().Values.Clone(), Object())
            adding = False
        End Sub

        Public Sub AddNew()
            Writable()
            buffer = db.DefaultValues(table)
            For i As Integer = 0 To buffer.Length - 1
                buffer(i) = Coerce(buffer(i), i)
            Next
            adding = True
        End Sub

        ' Writes the row being edited or added; after AddNew the current row stays where it was.
        Public Sub Update(Optional UpdateType As Integer = UpdateTypeEnum.dbUpdateRegular, Optional Force As Boolean = False)
            If buffer Is Nothing Then Throw db.Engine.Fail(3020, "Update or CancelUpdate without AddNew or Edit.", "DAO.Recordset")
            If adding Then
                db.Run("INSERT INTO [" & table & "] ([" & String.Join("], [", names) & "]) VALUES (" &
                       String.Join(", ", Enumerable.Range(0, names.Length).Select(Function(i) "@p" & i)) & ")", buffer)
                Dim rowId As Long = CLng(db.Read("SELECT last_insert_rowid()").Rows(0)(0))
                Dim values As Object() = db.Read("SELECT * FROM [" & table & "] WHERE _rowid_ = @p0", {rowId}).Rows(0)
                Dim atEnd As Boolean = position >= rows.Count
                ' The new row always goes to the end of the list, even when a table-type recordset
                ' has an Index set, whereas DAO places a new record in index order.
                rows.Add(New Row With {.RowId = rowId, .Values = Stored(values, 0), .Added = True})
                If atEnd Then position = rows.Count
            Else
                Dim row As Row = Current()
                Dim changes As New List(Of String)
                Dim values As New List(Of Object)
                For i As Integer = 0 To names.Length - 1
                    If Not Object.Equals(row.Values(i), buffer(i)) Then
                        changes.Add("[" & names(i) & "] = @p" & values.Count)
                        values.Add(buffer(i))
                    End If
                Next
                If changes.Count > 0 Then
                    values.Add(row.RowId)
                    db.Run("UPDATE [" & table & "] SET " & String.Join(", ", changes) & " WHERE _rowid_ = @p" & (values.Count - 1), values.ToArray())
                End If
                row.Values = buffer
            End If
            buffer = Nothing
        End Sub

        Public Sub Delete()
            Writable()
            Dim row As Row = Current()
            db.Run("DELETE FROM [" & table & "] WHERE _rowid_ = @p0", {row.RowId})
            row.Deleted = True
            buffer = Nothing
        End Sub

        Public Sub Close()
            ' After Close the recordset still answers, with EOF True and the field names kept,
            ' whereas DAO raises error 3420 on any later use of a closed recordset.
            rows.Clear()
            buffer = Nothing
        End Sub

        Friend ReadOnly Property FieldCount As Integer
            Get
                Return names.Length
            End Get
        End Property

        Friend Function FieldName(i As Integer) As String
            Return names(i)
        End Function

        Friend Function FieldSize(i As Integer) As Integer
            Return sizes(i)
        End Function

        Friend Function Ordinal(index As Object) As Integer
            Dim i As Integer
            If TypeOf index Is String Then
                i = Array.FindIndex(names, Function(n) String.Equals(n, CStr(index), StringComparison.OrdinalIgnoreCase))
            Else
                i = CInt(index)
            End If
            If i < 0 OrElse i >= names.Length Then Throw db.Engine.Fail(3265, "Item not found in this collection.", "DAO.Fields")
            Return i
        End Function

        Friend Function GetValue(i As Integer) As Object
            If buffer IsNot Nothing Then Return buffer(i)
            Return Current().Values(i)
        End Function

        Friend Sub SetValue(i As Integer, value As Object)
            If buffer Is Nothing Then Throw db.Engine.Fail(3020, "Update or CancelUpdate without AddNew or Edit.", "DAO.Field")
            Dim v As Object = Coerce(value, i)
            If TypeOf v Is String AndAlso sizes(i) > 0 AndAlso CStr(v).Length > sizes(i) Then
                Throw db.Engine.Fail(3163, "The field is too small to accept the amount of data you attempted to add.", "DAO.Field")
            End If
            buffer(i) = v
        End Sub

        Private Function Current() As Row
            ' A current row that has been deleted raises 3021 here, whereas DAO raises 3167,
            ' "Record is deleted", when a deleted record is accessed.
            If position < 0 OrElse position >= rows.Count OrElse rows(position).Deleted Then Throw NoCurrentRecord()
            Return rows(position)
        End Function

        Private Function NoCurrentRecord() As Exception
            Return db.Engine.Fail(3021, "No current record.", "DAO.Recordset")
        End Function

        Private Sub Writable()
            If table Is Nothing Then Throw db.Engine.Fail(3027, "Cannot update. Database or object is read-only.", "DAO.Recordset")
        End Sub

        Private Class Row
            Public RowId As Long
            Public Values As Object()
            Public Deleted As Boolean
            Public Added As Boolean
        End Class
    End Class

    Public Class Fields
        Private ReadOnly rs As Recordset

        Friend Sub New(rs As Recordset)
            Me.rs = rs
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return New Field(rs, rs.Ordinal(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return rs.FieldCount
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly rs As Recordset
        Private ReadOnly ordinal As Integer

        Friend Sub New(rs As Recordset, ordinal As Integer)
            Me.rs = rs
            Me.ordinal = ordinal
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return rs.FieldName(ordinal)
            End Get
        End Property

        ' A text field's largest length; 4 for Long, 8 for Double, 1 for Yes/No, 0 for Memo.
        Public ReadOnly Property Size As Integer
            Get
                Return rs.FieldSize(ordinal)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return rs.GetValue(ordinal)
            End Get
            Set(value As Object)
                rs.SetValue(ordinal, value)
            End Set
        End Property
    End Class

End Namespace
