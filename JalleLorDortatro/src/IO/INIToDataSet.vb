Option Strict On

Imports System.Text.RegularExpressions

Namespace IO
Public Class INIToDataSet
    ''' <summary>
    ''' Builds one table per component name, with one row per section and one column per key found
    ''' in any section of that table.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal File As String) As DataSet
        Return ConvertINIFileToDataSet(New INIFile(File))
    End Function
    Public Shared Function GetDataSet(ByVal INIFile As INIFile) As DataSet
        Return ConvertINIFileToDataSet(INIFile)
    End Function

    Private Shared Function ConvertINIFileToDataSet(ByVal INIFile As INIFile) As DataSet

        Dim dataSet As New DataSet
        ' The first pass creates every table and column before any row is added, because sections
        ' that share a table can carry different keys.
        For Each section As String In INIFile.SectionNames

            ' The table name comes from the section's ComponentName key and falls back to the
            ' section name. Every section starting with "TOFF" goes into one "TIEOFF" table.
            Dim TableName As String = INIFile.Key(section, "ComponentName", section).Trim
            If section.StartsWith("TOFF") Then TableName = "TIEOFF"

            ' A section whose ComponentName is blank gets no table and no row.
            If TableName.Length > 0 Then
                ' First lets loop through and find all the columns
                If Not dataSet.Tables.Contains(TableName) Then
                    dataSet.Tables.Add(TableName)
                End If

                If Not dataSet.Tables(TableName).Columns.Contains("SectionName") Then
                    dataSet.Tables(TableName).Columns.Add("SectionName")
                End If

                ' The entries are separated by null characters.
                For Each sectionData As String In INIFile.Section(section).Split(New Char() {ControlChars.NullChar})
                    ' The match is greedy, so the key is everything before the last "=" in the
                    ' piece and the value is everything after it.
                    For Each m As Match In Regex.Matches(sectionData, "(.*)=(.*)")
                        'Note - Matches matches[0] is always the full raw string.  Additional Matches are caputured with (.*) and in []
                        ' Add these as columns in the table
                        If Not dataSet.Tables(TableName).Columns.Contains(m.Groups(1).Value) Then
                            dataSet.Tables(TableName).Columns.Add(m.Groups(1).Value)
                        End If
                    Next
                Next
            End If
        Next

        For Each section As String In INIFile.SectionNames
            ' Create a row
            Dim TableName As String = INIFile.Key(section, "ComponentName", section).Trim
            If section.StartsWith("TOFF") Then TableName = "TIEOFF"

            If TableName.Length > 0 Then
                ' Columns for keys this section lacks stay DBNull in its row.
                Dim sectionRow As DataRow = dataSet.Tables(TableName).NewRow
                sectionRow("SectionName") = section
                For Each sectionData As String In INIFile.Section(section).Split(New Char() {ControlChars.NullChar})
                    For Each m As Match In Regex.Matches(sectionData, "(.*)=(.*)")
                        'Note - Matches matches[0] is always the full raw string.  Additional Matches are caputured with (.*) and in []
                        sectionRow(m.Groups(1).Value) = m.Groups(2).Value
                    Next
                Next
                dataSet.Tables(TableName).Rows.Add(sectionRow)
            End If
        Next


        Return dataSet

    End Function

End Class

End Namespace
