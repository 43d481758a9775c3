' Declares the enumerations shared by the printing code: text justification and vertical
' alignment, field kinds, image layout, sort direction, comparison conditions, data source kinds,
' and the modes for moving and sizing margins, sections, groups and fields. The IO namespace adds
' a database type. Members without explicit values count up from zero, so a new variable of such a
' type holds the first member.
Namespace Printing
    Namespace [Enum]
        Public Enum Justification
            Left
            Center
            Right
        End Enum
        Public Enum DesignMode
            None 'Means we are not capable of moving any objects
            Selection 'Right now an object is selected and we want to move it (If a label) or size it
            MoveTopMargin
            MoveBottomMargin
            MoveLeftMargin
            MoveRightMargin
            SizeReportHeader
            SizeHeader
            SizeBody
            SizeFooter
            SizeReportFooter
            GroupSizeMode 'We are sizing a group
            GroupMoveMode
        End Enum

        Public Enum GroupMode
            None
            Move
            SizeHeader
            SizeDetail
            SizeFooter
        End Enum
        Public Enum FieldType
            Unknown
            [String]
            StaticImage
            DynamicImage
            HLine
            Rectangle
        End Enum

        Public Enum VerticalAlignment
            Top
            Middle
            Bottom
        End Enum
        ''' <summary>
        ''' Starts at 1, so an unassigned SortOrder variable holds 0, which matches neither member.
        ''' </summary>
        Public Enum SortOrder
            Vertically = 1
            Horizontally = 2
        End Enum
        Public Enum FieldMode
            None
            Edit
            Move
            SizeBottom
            SizeRight
            SizeTop
            SizeLeft
            SizeBottomRight
            SizeBottomLeft
            SizeTopRight
            SizeTopLeft
        End Enum
        Public Enum DataSourceType
            Unknown
            MDB
            XML
            SQL
            INI
        End Enum

        ''' <summary>
        ''' Explicit values keep each member's number fixed even if members are reordered.
        ''' </summary>
        Public Enum ImageLayout
            Normal = 0
            Stretch = 1
            KeepAspectRatio = 2
        End Enum

        Public Enum Condition
            Equals
            NotEquals
            GreaterThan
            LessThan
            GreaterThanEquals
            LessThanEquals
        End Enum
    End Namespace

End Namespace
Namespace IO
    ''' <summary>
    ''' Also starts at 1, so the default value 0 names no member.
    ''' </summary>
    Public Enum DatabaseType
        SqlDatabase = 1
        OleDatabase = 2
    End Enum
End Namespace
