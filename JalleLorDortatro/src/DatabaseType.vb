' Names the two database kinds a settings environment may use.
Imports System

Partial Public Class Settings
    Public Enum DatabaseType
        SQL = 0
        MDB = 1
    End Enum
End Class
