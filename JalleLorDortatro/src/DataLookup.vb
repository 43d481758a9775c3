' Looks up production date, job number, quote number and active submittal and release codes for an
' order through one shared ADODataSource. Each lookup comes in two forms: one uses the current
' environment's connection string from Settings, and the other takes a connection string and falls
' back to that setting when it is empty. Each method sets the connection string and query, opens a
' reader and keeps the value from the last row read. It closes the reader and source in a Finally
' block. With no rows the starting value, an empty string or DateTime.MinValue, is returned.
Imports JalleLor.Dortatro.IO
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Public Class DataLookup
    ''' <summary>
    ''' Shared by every lookup. Its connection string and query are overwritten at the start of each
    ''' call.
    ''' </summary>
    Private Shared mSQLServer As New ADODataSource(DatabaseType.SqlDatabase)
    Private Shared mConfigINI As IO.INIFile
    Private Shared mConnectionString As String

    ''' <summary>
    ''' Doubles each single quote so the value stays inside the quoted SQL literal it is joined
    ''' into. Nothing becomes an empty string. For example O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal Value As String) As String
        If Value Is Nothing Then
            Return ""
        End If
        Return Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Runs the production date procedure for the number. If several rows come back, each
    ''' overwrites tDate, so the last row's start_date is returned.
    ''' </summary>
    Public Shared Function ProductionDate(ByVal Number As String) As DateTime
        Dim tDate As DateTime = DateTime.MinValue
        Dim dr As SqlDataReader

        mSQLServer.ConnectionString = JalleLor.Dortatro.Settings.Instance.GetCurrentEnvironment.ERPConnectionString
        mSQLServer.Query = "EXEC Brarotia_FindProductionDateSp @Number = '" & SqlText(Number) & "'"
        dr = mSQLServer.OpenReader

        Try
            While dr.Read
                tDate = dr.Item("start_date")
            End While
        Finally
            dr.Close()
            mSQLServer.Close()
        End Try

        Return tDate
    End Function

    Public Shared Function ProductionDate(ByVal Number As String, ByVal Connectionstring As String) As DateTime
        Dim tDate As DateTime = DateTime.MinValue
        Dim dr As SqlDataReader

        ' An empty argument selects the environment's ERP connection string, the same one the
        ' one-argument overload uses.
        If Not Connectionstring = "" Then
            mSQLServer.ConnectionString = Connectionstring
        Else
            mSQLServer.ConnectionString = JalleLor.Dortatro.Settings.Instance.GetCurrentEnvironment.ERPConnectionString
        End If

        mSQLServer.Query = "EXEC Brarotia_FindProductionDateSp @Number = '" & SqlText(Number) & "'"
        dr = mSQLServer.OpenReader

        Try
            While dr.Read
                tDate = dr.Item("start_date")
            End While
        Finally
            dr.Close()
            mSQLServer.Close()
        End Try

        Return tDate
    End Function

    Public Shared Function JobNumber(ByVal Number As String) As String
        Dim lsJobNumber As String = ""
        Dim dr As SqlDataReader
        Dim m As Match

        mSQLServer.ConnectionString = JalleLor.Dortatro.Settings.Instance.GetCurrentEnvironment.ERPConnectionString
        ' The greedy first group splits at the last hyphen: "1234-5-6" gives order "1234-5" and
        ' line "6". Text without a hyphen does not match, so Groups(0) is empty, no query runs and
        ' an empty string is returned.
        m = Regex.Match(Number, "^(.*)-(.*)$")
        If m.Groups.Item(0).Value.Length > 0 Then
            ' Both filters use LIKE with a leading wildcard, so a row matches when its OrderNumber
            ' and Line end with the given parts.
            mSQLServer.Query = "Select v.JobNumber From Brarotia_Unit_View v Where OrderNumber like '%" & SqlText(m.Groups(1).Value) & "' And Line Like '%" & SqlText(m.Groups(2).Value) & "'"
            dr = mSQLServer.OpenReader
            Try
                While dr.Read
                    lsJobNumber = dr.Item("JobNumber")
                End While
            Finally
                dr.Close()
                mSQLServer.Close()
            End Try
        End If

        Return lsJobNumber
    End Function

    ''' <summary>
    ''' Works like JobNumber(Number) but uses the caller's connection string, falling back to the
    ''' ERP setting when it is empty.
    ''' </summary>
    Public Shared Function JobNumber(ByVal Number As String, ByVal Connectionstring As String) As String
        Dim lsJobNumber As String = ""
        Dim dr As SqlDataReader
        Dim m As Match

        If Not Connectionstring = "" Then
            mSQLServer.ConnectionString = Connectionstring
        Else
            mSQLServer.ConnectionString = JalleLor.Dortatro.Settings.Instance.GetCurrentEnvironment.ERPConnectionString
        End If

        m = Regex.Match(Number, "^(.*)-(.*)$")
        ' Same split as the one-argument overload. With no hyphen the query is skipped.
        If m.Groups.Item(0).Value.Length > 0 Then
            mSQLServer.Query = "Select v.JobNumber From Brarotia_Unit_View v Where OrderNumber like '%" & SqlText(m.Groups(1).Value) & "' And Line Like '%" & SqlText(m.Groups(2).Value) & "'"
            dr = mSQLServer.OpenReader
            Try
                While dr.Read
                    lsJobNumber = dr.Item("JobNumber")
                End While
            Finally
                dr.Close()
                mSQLServer.Close()
            End Try
        End If

        Return lsJobNumber
    End Function

    Public Shared Function DAQuoteNumber(ByVal OrderNumber As String) As String
        Dim lsQuoteNumber As String = ""
        Dim dr As SqlDataReader

        ' Quotes are read from the DADB connection, not the ERP one the other lookups use.
        mSQLServer.ConnectionString = JalleLor.Dortatro.Settings.Instance.GetCurrentEnvironment.DADBConnectionString

        'If the passed order number includes the line number, remove it
        If OrderNumber.Contains("-") Then
            ' Keeps the text before the first hyphen: "5678-2" becomes "5678".
            OrderNumber = OrderNumber.Split("-")(0)
        End If

        mSQLServer.Query = "Select QuoteNumber From Quote Where SONumber = '" & SqlText(OrderNumber) & "'"
        dr = mSQLServer.OpenReader

        Try
            ' When several quotes share the sales order number, the last row read wins.
            While dr.Read
                lsQuoteNumber = dr.Item("QuoteNumber")
            End While
        Finally
            dr.Close()
            mSQLServer.Close()
        End Try

        Return lsQuoteNumber
    End Function

    Public Shared Function DAQuoteNumber(ByVal OrderNumber As String, ByVal Connectionstring As String) As String
        Dim lsQuoteNumber As String = ""
        Dim dr As SqlDataReader

        If Not Connectionstring = "" Then
            mSQLServer.ConnectionString = Connectionstring
        Else
            mSQLServer.ConnectionString = JalleLor.Dortatro.Settings.Instance.GetCurrentEnvironment.DADBConnectionString
        End If

        'If the passed order number includes the line number, remove it
        If OrderNumber.Contains("-") Then
            OrderNumber = OrderNumber.Split("-")(0)
        End If

        mSQLServer.Query = "Select QuoteNumber From Quote Where SONumber = '" & SqlText(OrderNumber) & "'"
        dr = mSQLServer.OpenReader

        Try
            While dr.Read
                lsQuoteNumber = dr.Item("QuoteNumber")
            End While
        Finally
            dr.Close()
            mSQLServer.Close()
        End Try

        Return lsQuoteNumber
    End Function

    Public Shared Function ActiveSubmittal(ByVal OrderNumber As String) As String
        Dim lsSubmittal As String = ""
        Dim dr As SqlDataReader

        mSQLServer.ConnectionString = JalleLor.Dortatro.Settings.Instance.GetCurrentEnvironment.ERPConnectionString
        ' The order number must contain a hyphen, otherwise index 1 of Split throws
        ' IndexOutOfRangeException. Only the first two pieces are used, so "5678-2-1" looks up
        ' JobNum "5678" and SerialNum "2".
        mSQLServer.Query = "SELECT * FROM [xUnitPath] where JobNum = '" & SqlText(OrderNumber.Split("-")(0)) & "' and SerialNum = '" & SqlText(OrderNumber.Split("-")(1)) & "'"
        dr = mSQLServer.OpenReader
        Try
            While dr.Read
                lsSubmittal = dr.Item("SubRevActive")
                ' Pads a single-character revision to two places: "3" becomes "S03", while "12"
                ' becomes "S12".
                If lsSubmittal.Length = 1 Then
                    lsSubmittal = "S0" & lsSubmittal
                Else
                    lsSubmittal = "S" & lsSubmittal
                End If
            End While
        Finally
            dr.Close()
            mSQLServer.Close()
        End Try

        Return lsSubmittal
    End Function

    ''' <summary>
    ''' Returns the same S-code as the one-argument form, read through the chosen connection.
    ''' </summary>
    Public Shared Function ActiveSubmittal(ByVal OrderNumber As String, ByVal Connectionstring As String) As String
        Dim lsSubmittal As String = ""
        Dim dr As SqlDataReader

        If Not Connectionstring = "" Then
            mSQLServer.ConnectionString = Connectionstring
        Else
            mSQLServer.ConnectionString = JalleLor.Dortatro.Settings.Instance.GetCurrentEnvironment.ERPConnectionString
        End If

        ' Same hyphen requirement and split as the one-argument overload.
        mSQLServer.Query = "SELECT * FROM [xUnitPath] where JobNum = '" & SqlText(OrderNumber.Split("-")(0)) & "' and SerialNum = '" & SqlText(OrderNumber.Split("-")(1)) & "'"
        dr = mSQLServer.OpenReader
        Try
            While dr.Read
                lsSubmittal = dr.Item("SubRevActive")
                If lsSubmittal.Length = 1 Then
                    lsSubmittal = "S0" & lsSubmittal
                Else
                    lsSubmittal = "S" & lsSubmittal
                End If
            End While
        Finally
            dr.Close()
            mSQLServer.Close()
        End Try

        Return lsSubmittal
    End Function

    Public Shared Function ActiveRelease(ByVal OrderNumber As String) As String
        Dim lsRelease As String = ""
        Dim dr As SqlDataReader

        mSQLServer.ConnectionString = JalleLor.Dortatro.Settings.Instance.GetCurrentEnvironment.ERPConnectionString
        mSQLServer.Query = "SELECT * FROM [xUnitPath] where JobNum = '" & SqlText(OrderNumber.Split("-")(0)) & "' and SerialNum = '" & SqlText(OrderNumber.Split("-")(1)) & "'"
        dr = mSQLServer.OpenReader
        Try
            While dr.Read
                ' Trimmed before the length test so trailing spaces don't count: "4 " becomes
                ' "R04" rather than "R4 ".
                lsRelease = dr.Item("RelRevActive").trim
                If lsRelease.Length = 1 Then
                    lsRelease = "R0" & lsRelease
                Else
                    lsRelease = "R" & lsRelease
                End If
            End While
        Finally
            dr.Close()
            mSQLServer.Close()
        End Try

        Return lsRelease.Trim
    End Function

    ''' <summary>
    ''' Unlike the other two-argument lookups, the connection string here is optional and defaults
    ''' to empty, which selects the environment's ERP connection.
    ''' </summary>
    Public Shared Function ActiveRelease(ByVal OrderNumber As String, Optional ByVal Connectionstring As String = "") As String
        Dim lsRelease As String = ""
        Dim dr As SqlDataReader

        If Not Connectionstring = "" Then
            mSQLServer.ConnectionString = Connectionstring
        Else
            mSQLServer.ConnectionString = JalleLor.Dortatro.Settings.Instance.GetCurrentEnvironment.ERPConnectionString
        End If

        mSQLServer.Query = "SELECT * FROM [xUnitPath] where JobNum = '" & SqlText(OrderNumber.Split("-")(0)) & "' and SerialNum = '" & SqlText(OrderNumber.Split("-")(1)) & "'"
        dr = mSQLServer.OpenReader
        Try
            While dr.Read
                ' Same trimming and R prefix as the one-argument form. With no matching row the
                ' empty string is returned unchanged.
                lsRelease = dr.Item("RelRevActive").trim
                If lsRelease.Length = 1 Then
                    lsRelease = "R0" & lsRelease
                Else
                    lsRelease = "R" & lsRelease
                End If
            End While
        Finally
            dr.Close()
            mSQLServer.Close()
        End Try

        Return lsRelease.Trim
    End Function
End Class
