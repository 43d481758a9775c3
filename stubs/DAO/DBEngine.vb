' Stands in for Access's DAO engine (DAO.DBEngine, its Errors collection and the enums NortaTec
' uses), and for the default engine that VB6-upgraded code reaches as DAODBEngine_definst.
' Databases are SQLite files, opened through Mono.Data.Sqlite; file names may use "\".
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports Mono.Data.Sqlite

Public Module DAODatabase
    Public DAODBEngine_definst As New DAO.DBEngine
End Module

Namespace DAO

    Public Enum RecordsetTypeEnum
        dbOpenTable = 1
    End Enum

    Public Enum UpdateTypeEnum
        dbUpdateRegular = 1
    End Enum

    Public NotInheritable Class LanguageConstants
        Public Const dbLangGeneral As String = ";LANGID=0x0409;CP=1252;COUNTRY=0"
    End Class

    Public Class [Error]
        Public ReadOnly Property Number As Integer
        Public ReadOnly Property Description As String
        Public ReadOnly Property Source As String
        Public ReadOnly Property HelpFile As String = ""
        Public ReadOnly Property HelpContext As Integer

        Friend Sub New(number As Integer, description As String, source As String)
            Me.Number = number
            Me.Description = description
            Me.Source = source
        End Sub
    End Class

    Public Class Errors
        Inherits Collection(Of [Error])
    End Class

    Public Class DBEngine
        Public ReadOnly Property Errors As New Errors

        Public Function OpenDatabase(Name As String) As Database
            If Not File.Exists(LocalPath(Name)) Then Throw Fail(3024, "Could not find file '" & Name & "'.", "DAO.Workspace")
            Return New Database(Me, LocalPath(Name))
        End Function

        ' Makes an empty database file; Locale and Options have no meaning for SQLite.
        Public Function CreateDatabase(Name As String, Locale As String, Optional Options As Object = Nothing) As Database
            If File.Exists(LocalPath(Name)) Then Throw Fail(3204, "Database already exists.", "DAO.Workspace")
            SqliteConnection.CreateFile(LocalPath(Name))
            Return New Database(Me, LocalPath(Name))
        End Function

        ' Writes a compacted copy of a closed database; like DAO it refuses an existing destination.
        Public Sub CompactDatabase(SrcName As String, DstName As String, Optional DstLocale As Object = Nothing, Optional Options As Object = Nothing, Optional SrcLocale As Object = Nothing)
            If File.Exists(LocalPath(DstName)) Then Throw Fail(3204, "Database already exists.", "DAO.DBEngine")
            Dim source As Database = OpenDatabase(SrcName)
            Try
                source.Run("VACUUM INTO @p0", {LocalPath(DstName)})
            Finally
                source.Close()
            End Try
        End Sub

        ' Records a failure in Errors, as DAO does for the operation that failed, and returns the
        ' exception to throw.
        Friend Function Fail(number As Integer, description As String, source As String) As Exception
            Errors.Clear()
            Errors.Add(New [Error](number, description, source))
            Return New ExternalException(description, number)
        End Function

        Private Shared Function LocalPath(name As String) As String
            Return name.Replace("\"c, Path.DirectorySeparatorChar)
        End Function
    End Class

End Namespace
