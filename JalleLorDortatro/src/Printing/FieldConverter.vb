' Supplies a fixed drop-down list of choices for a string property in a property grid, built from
' a DataSet held in shared fields. The property's display name picks the list: "Table" gives every
' table name, and "Field" gives the column names of the table named by the shared Group. Both
' shared fields must be set before the grid asks for values.
Option Strict On
Option Explicit On
Imports System.ComponentModel

Namespace Printing

    Public Class FieldConverter

        Inherits StringConverter
        ''' <summary>
        ''' Shared by all instances, so one DataSet serves every property that uses this converter.
        ''' </summary>
        Public Shared DataSet As System.Data.DataSet
        Public Shared Group As JalleLor.Dortatro.Printing.SubClass.Group

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            ' Return true to indicate support of a standard set of values
            Return True
        End Function


        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            ' True to indicate only values from the standard set can be used
            Return True
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            ' Implement standard values

            If DataSet IsNot Nothing Then
                Select Case context.PropertyDescriptor.DisplayName
                    Case "Table"
                        Dim arr As New List(Of String)
                        For Each dt As Data.DataTable In DataSet.Tables
                            arr.Add(dt.TableName)
                        Next
                        Return New StandardValuesCollection(arr)
                    Case "Field"
                        If Group IsNot Nothing Then
                            ' A Group whose table is not in the DataSet gets no column list.
                            If DataSet.Tables.Contains(Group.Table) Then
                                Dim arr As New List(Of String)
                                For Each c As DataColumn In DataSet.Tables(Group.Table).Columns
                                    arr.Add(c.ColumnName)
                                Next
                                Return New StandardValuesCollection(arr)
                            End If
                        End If
                End Select

            End If

            ' Reached when DataSet or Group is Nothing, the table is missing, or the display name
            ' matches neither case.
            Return MyBase.GetStandardValues(context)
        End Function

    End Class


End Namespace
