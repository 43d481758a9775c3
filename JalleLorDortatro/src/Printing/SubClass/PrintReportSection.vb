' Models the vertical sections of a printed page and their report groups. Each section holds a
' back-reference to its PrintPage, its own list of PrintField items, a Size and a CursorLocation.
' When a field's drawn height differs from its declared height, the owning section's FieldGrew
' adds the difference to its own Size. The page header, report footer and page footer also take
' that same amount from Page.PageBody.Size, so the body shrinks as those sections grow. A
' PrintGroup has no stored size: it sums its header, details and footer each time Size is read, so
' growth in any part shows up in the group at once.
Namespace Printing.SubClass
    ''' <summary>
    ''' Page-level section whose growth is taken out of the page body, so the body and this header
    ''' together keep the same combined height.
    ''' </summary>
    Public Class PrintPageHeader

#Region "Members"

        ''' <summary>
        ''' Back-reference used by FieldGrew to reach Page.PageBody; it must be set before FieldGrew
        ''' is called.
        ''' </summary>
        Private _Page As PrintPage
        Private _Fields As List(Of PrintField)
        Private _Size As Integer
        Private _CursorLocation As Integer

#End Region

#Region "Constructor(s)"

        Sub New()
            ' Starts with an empty list so Fields.Count in ToString works before any field is
            ' added.
            Me.Fields = New List(Of PrintField)
        End Sub
#End Region

#Region "Properties"

        Public Property Page() As PrintPage
            Get
                Return Me._Page
            End Get

            Set(ByVal Value As PrintPage)
                Me._Page = Value
            End Set
        End Property

        Public Property Fields() As List(Of PrintField)
            Get
                Return Me._Fields
            End Get

            Set(ByVal Value As List(Of PrintField))
                Me._Fields = Value
            End Set
        End Property

        Public Property Size() As Integer
            Get
                Return Me._Size
            End Get

            Set(ByVal Value As Integer)
                Me._Size = Value
            End Set
        End Property

        Public Property CursorLocation() As Integer
            Get
                Return Me._CursorLocation
            End Get

            Set(ByVal Value As Integer)
                Me._CursorLocation = Value
            End Set
        End Property

#End Region

#Region "Public Sub(s)"
        ''' <summary>
        ''' Delta is the absolute gap between the field's drawn height at origin (0, 0) and its
        ''' Height, so it is never negative and this header's Size can only increase. For example,
        ''' DrawArea height 30 and Height 20 give Delta 10: a body of 500 becomes 490 and a header
        ''' of 40 becomes 50.
        ''' </summary>
        Public Sub FieldGrew(ByVal Field As PrintField)
            Dim Delta As Integer = Math.Abs(Field.DrawArea(0, 0).Height - Field.Height)

            ' Shrinks the body by the same amount the header grows; if Page is Nothing this With
            ' block throws before Size is changed.
            With Me.Page.PageBody
                .Size -= Delta
            End With

            ' Runs after the body change, so an exception above leaves this header unchanged.
            Me.Size += Delta
        End Sub
#End Region

#Region "Public Function(s)"

        ''' <summary>
        ''' Produces text such as "50 height with 3 fields, located @ 120"; Fields must not have
        ''' been set to Nothing.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Size & " height with " & Me.Fields.Count & " fields, located @ " & Me.CursorLocation
        End Function

#End Region

    End Class

    ''' <summary>
    ''' The flexible part of the page; the header, report footer and page footer each subtract their
    ''' growth from its Size.
    ''' </summary>
    Public Class PrintPageBody

#Region "Members"

        Private _Page As PrintPage
        ''' <summary>
        ''' Groups placed in the body; their sizes are not added into this class's Size by any code
        ''' here.
        ''' </summary>
        Private _Groups As List(Of PrintGroup)
        Private _Fields As List(Of PrintField)
        Private _Size As Integer
        Private _CursorLocation As Integer
        ''' <summary>
        ''' Holds -1 as a "not set" marker, so GroupCursorLocation follows CursorLocation until it
        ''' is first read or assigned.
        ''' </summary>
        Private mGroupCursorLocation As Integer = -1


#End Region

#Region "Constructor(s)"

        Sub New()
            ' Both lists start empty so callers can add to them right away and ToString can count
            ' fields.
            Me.Groups = New List(Of PrintGroup)
            Me.Fields = New List(Of PrintField)
        End Sub

#End Region

#Region "Properties"

        Public Property Page() As PrintPage
            Get
                Return Me._Page
            End Get

            Set(ByVal Value As PrintPage)
                Me._Page = Value
            End Set
        End Property

        Public Property Groups() As List(Of PrintGroup)
            Get
                Return Me._Groups
            End Get

            Set(ByVal Value As List(Of PrintGroup))
                Me._Groups = Value
            End Set
        End Property

        Public Property Fields() As List(Of PrintField)
            Get
                Return Me._Fields
            End Get

            Set(ByVal Value As List(Of PrintField))
                Me._Fields = Value
            End Set
        End Property

        Public Property Size() As Integer
            Get
                Return Me._Size
            End Get

            Set(ByVal Value As Integer)
                Me._Size = Value
            End Set
        End Property

        Public Property CursorLocation() As Integer
            Get
                Return Me._CursorLocation
            End Get

            Set(ByVal Value As Integer)
                Me._CursorLocation = Value
            End Set
        End Property

        ''' <summary>
        ''' On first read while the marker is negative, this copies the current CursorLocation and
        ''' keeps that value. Later changes to CursorLocation no longer affect it. Assigning a
        ''' negative value restores the follow-on-next-read behaviour.
        ''' </summary>
        Public Property GroupCursorLocation() As Integer
            Get
                If Me.mGroupCursorLocation < 0 Then
                    Me.mGroupCursorLocation = Me.CursorLocation
                End If
                Return Me.mGroupCursorLocation
            End Get

            Set(ByVal Value As Integer)
                Me.mGroupCursorLocation = Value
            End Set
        End Property

#End Region

#Region "Public Sub(s)"
        ''' <summary>
        ''' Takes no action: field growth inside the body does not change the body's Size or any
        ''' other section.
        ''' </summary>
        Public Sub FieldGrew(ByVal Field As PrintField)
        End Sub
#End Region

#Region "Public Function(s)"

        Public Overrides Function ToString() As String
            Return Me.Size & " height with " & Me.Fields.Count & " fields, located @ " & Me.CursorLocation
        End Function

#End Region

    End Class

    ''' <summary>
    ''' A header, a list of details and a footer treated as one block, with its total height
    ''' computed from those parts.
    ''' </summary>
    Public Class PrintGroup

#Region "Members"

        Private _Page As PrintPage
        Private _Header As PrintGroupHeader
        Private _Details As List(Of PrintGroupDetail)
        Private _Footer As PrintGroupFooter
        ''' <summary>
        ''' Stored on the group alone; the header, details and footer each keep their own
        ''' CursorLocation.
        ''' </summary>
        Private _CursorLocation As Integer

#End Region

#Region "Constructor(s)"

        Sub New()
            ' Creates the header, details list and footer together so Size and DetailSize can read
            ' them without null checks.
            Me.Header = New PrintGroupHeader
            Me.Details = New List(Of PrintGroupDetail)
            Me.Footer = New PrintGroupFooter
        End Sub

#End Region

#Region "Properties"

        Public Property Page() As PrintPage
            Get
                Return Me._Page
            End Get

            Set(ByVal Value As PrintPage)
                Me._Page = Value
            End Set
        End Property

        Public Property Header() As PrintGroupHeader
            Get
                Return Me._Header
            End Get

            Set(ByVal Value As PrintGroupHeader)
                Me._Header = Value
            End Set
        End Property

        Public Property Details() As List(Of PrintGroupDetail)
            Get
                Return Me._Details
            End Get

            Set(ByVal Value As List(Of PrintGroupDetail))
                Me._Details = Value
            End Set
        End Property

        Public Property Footer() As PrintGroupFooter
            Get
                Return Me._Footer
            End Get

            Set(ByVal Value As PrintGroupFooter)
                Me._Footer = Value
            End Set
        End Property

        Public Property CursorLocation() As Integer
            Get
                Return Me._CursorLocation
            End Get

            Set(ByVal Value As Integer)
                Me._CursorLocation = Value
            End Set
        End Property

#End Region

#Region "Public ReadOnly Properties(s)"

        ''' <summary>
        ''' Recomputed on each read: header 20, details 15 and 15, and footer 10 give 60. A
        ''' FieldGrew on any part is reflected without further bookkeeping.
        ''' </summary>
        Public ReadOnly Property Size() As Integer
            Get
                Return Me.Header.Size + Me.DetailSize + Me.Footer.Size
            End Get
        End Property

        ''' <summary>
        ''' Sums detail sizes in list order; an empty Details list gives 0.
        ''' </summary>
        Public ReadOnly Property DetailSize() As Integer
            Get
                ' Assigning Nothing to an Integer gives 0, which is the start value of the sum.
                Dim _Size As Integer = Nothing

                For Each Detail As PrintGroupDetail In Me.Details
                    _Size += Detail.Size
                Next

                Return _Size
            End Get
        End Property

#End Region

#Region "Object Methods"

        Public Overrides Function ToString() As String
            ' Reports the number of details rather than fields, since the group keeps no field
            ' list of its own.
            Return Me.Size & " height with " & Me.Details.Count & " details, located @ " & Me.CursorLocation
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Leading part of a PrintGroup; unlike the page header, its growth is not taken from the page
    ''' body.
    ''' </summary>
    Public Class PrintGroupHeader

#Region "Members"

        Private _Page As PrintPage
        Private _Fields As List(Of PrintField)
        Private _Size As Integer
        Private _CursorLocation As Integer

#End Region

#Region "Constructor(s)"

        Sub New()
            Me.Fields = New List(Of PrintField)
        End Sub

#End Region

#Region "Properties"

        Public Property Page() As PrintPage
            Get
                Return Me._Page
            End Get

            Set(ByVal Value As PrintPage)
                Me._Page = Value
            End Set
        End Property

        Public Property Fields() As List(Of PrintField)
            Get
                Return Me._Fields
            End Get

            Set(ByVal Value As List(Of PrintField))
                Me._Fields = Value
            End Set
        End Property

        Public Property Size() As Integer
            Get
                Return Me._Size
            End Get

            Set(ByVal Value As Integer)
                Me._Size = Value
            End Set
        End Property

        Public Property CursorLocation() As Integer
            Get
                Return Me._CursorLocation
            End Get

            Set(ByVal Value As Integer)
                Me._CursorLocation = Value
            End Set
        End Property

#End Region

#Region "Public Sub(s)"
        ''' <summary>
        ''' Adds the absolute height difference to this header only. The enclosing group's Size
        ''' rises by the same amount because PrintGroup.Size reads this value, and Page is not
        ''' touched here.
        ''' </summary>
        Public Sub FieldGrew(ByVal Field As PrintField)
            Dim Delta As Integer = Math.Abs(Field.DrawArea(0, 0).Height - Field.Height)
            Me.Size += Delta
        End Sub
#End Region

#Region "Public Function(s)"

        Public Overrides Function ToString() As String
            Return Me.Size & " height with " & Me.Fields.Count & " fields, located @ " & Me.CursorLocation
        End Function

#End Region

    End Class

    ''' <summary>
    ''' One repeated row block of a group; PrintGroup.DetailSize adds up the Size of every instance
    ''' in the list.
    ''' </summary>
    Public Class PrintGroupDetail

#Region "Members"

        Private _Page As PrintPage
        Private _Fields As List(Of PrintField)
        Private _Size As Integer
        Private _CursorLocation As Integer

#End Region

#Region "Constructor(s)"

        ''' <summary>
        ''' The caller supplies the starting height, unlike the other sections, which start at 0.
        ''' </summary>
        Sub New(ByVal Size As Integer)
            Me.Fields = New List(Of PrintField)
            Me.Size = Size
        End Sub

#End Region

#Region "Properties"

        Public Property Page() As PrintPage
            Get
                Return Me._Page
            End Get

            Set(ByVal Value As PrintPage)
                Me._Page = Value
            End Set
        End Property

        Public Property Fields() As List(Of PrintField)
            Get
                Return Me._Fields
            End Get

            Set(ByVal Value As List(Of PrintField))
                Me._Fields = Value
            End Set
        End Property

        Public Property Size() As Integer
            Get
                Return Me._Size
            End Get

            Set(ByVal Value As Integer)
                Me._Size = Value
            End Set
        End Property

        Public Property CursorLocation() As Integer
            Get
                Return Me._CursorLocation
            End Get

            Set(ByVal Value As Integer)
                Me._CursorLocation = Value
            End Set
        End Property

#End Region

#Region "Public Sub(s)"
        ''' <summary>
        ''' Same growth rule as the group header: with DrawArea height 18 and Height 12, Size rises
        ''' by 6 and the page body is left unchanged.
        ''' </summary>
        Public Sub FieldGrew(ByVal Field As PrintField)
            Dim Delta As Integer = Math.Abs(Field.DrawArea(0, 0).Height - Field.Height)
            Me.Size += Delta
        End Sub
#End Region

#Region "Public Function(s)"

        Public Overrides Function ToString() As String
            Return Me.Size & " height with " & Me.Fields.Count & " fields, located @ " & Me.CursorLocation
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Closing part of a PrintGroup; it grows on its own and is counted in the group's Size.
    ''' </summary>
    Public Class PrintGroupFooter

#Region "Members"

        Private _Page As PrintPage
        Private _Fields As List(Of PrintField)
        Private _Size As Integer
        Private _CursorLocation As Integer

#End Region

#Region "Constructor(s)"

        Sub New()
            Me.Fields = New List(Of PrintField)
        End Sub

#End Region

#Region "Properties"

        Public Property Page() As PrintPage
            Get
                Return Me._Page
            End Get

            Set(ByVal Value As PrintPage)
                Me._Page = Value
            End Set
        End Property

        Public Property Fields() As List(Of PrintField)
            Get
                Return Me._Fields
            End Get

            Set(ByVal Value As List(Of PrintField))
                Me._Fields = Value
            End Set
        End Property

        Public Property Size() As Integer
            Get
                Return Me._Size
            End Get

            Set(ByVal Value As Integer)
                Me._Size = Value
            End Set
        End Property

        Public Property CursorLocation() As Integer
            Get
                Return Me._CursorLocation
            End Get

            Set(ByVal Value As Integer)
                Me._CursorLocation = Value
            End Set
        End Property

#End Region

#Region "Public Sub(s)"
        ''' <summary>
        ''' Increases only this footer's Size; Page does not have to be set for this call.
        ''' </summary>
        Public Sub FieldGrew(ByVal Field As PrintField)
            Dim Delta As Integer = Math.Abs(Field.DrawArea(0, 0).Height - Field.Height)
            Me.Size += Delta
        End Sub
#End Region

#Region "Public Function(s)"

        Public Overrides Function ToString() As String
            Return Me.Size & " height with " & Me.Fields.Count & " fields, located @ " & Me.CursorLocation
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Section whose growth, like the page header's, is paid for by the page body.
    ''' </summary>
    Public Class PrintReportFooter

#Region "Members"

        Private _Page As PrintPage
        Private _Fields As List(Of PrintField)
        Private _Size As Integer
        Private _CursorLocation As Integer

#End Region

#Region "Constructor(s)"

        Sub New()
            Me.Fields = New List(Of PrintField)
        End Sub

#End Region

#Region "Properties"

        Public Property Page() As PrintPage
            Get
                Return Me._Page
            End Get

            Set(ByVal Value As PrintPage)
                Me._Page = Value
            End Set
        End Property

        Public Property Fields() As List(Of PrintField)
            Get
                Return Me._Fields
            End Get

            Set(ByVal Value As List(Of PrintField))
                Me._Fields = Value
            End Set
        End Property

        Public Property Size() As Integer
            Get
                Return Me._Size
            End Get

            Set(ByVal Value As Integer)
                Me._Size = Value
            End Set
        End Property

        Public Property CursorLocation() As Integer
            Get
                Return Me._CursorLocation
            End Get

            Set(ByVal Value As Integer)
                Me._CursorLocation = Value
            End Set
        End Property

#End Region

#Region "Public Sub(s)"
        ''' <summary>
        ''' Uses the same absolute delta as the other sections, so a field drawn shorter than its
        ''' Height still grows this footer and shrinks the body.
        ''' </summary>
        Public Sub FieldGrew(ByVal Field As PrintField)
            Dim Delta As Integer = Math.Abs(Field.DrawArea(0, 0).Height - Field.Height)

            ' Needs Page and Page.PageBody to be set; the body's Size may go below zero because no
            ' bound is checked.
            With Me.Page.PageBody
                .Size -= Delta
            End With

            ' Changes the footer after the body, keeping the two adjustments equal and opposite.
            Me.Size += Delta
        End Sub
#End Region

#Region "Public Function(s)"

        Public Overrides Function ToString() As String
            Return Me.Size & " height with " & Me.Fields.Count & " fields, located @ " & Me.CursorLocation
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Bottom page section that trades height with the page body in the same way as the page header
    ''' and report footer.
    ''' </summary>
    Public Class PrintPageFooter

#Region "Members"

        Private _Page As PrintPage
        Private _Fields As List(Of PrintField)
        Private _Size As Integer
        Private _CursorLocation As Integer

#End Region

#Region "Constructor(s)"

        Sub New()
            Me.Fields = New List(Of PrintField)
        End Sub
#End Region

#Region "Properties"

        Public Property Page() As PrintPage
            Get
                Return Me._Page
            End Get

            Set(ByVal Value As PrintPage)
                Me._Page = Value
            End Set
        End Property

        Public Property Fields() As List(Of PrintField)
            Get
                Return Me._Fields
            End Get

            Set(ByVal Value As List(Of PrintField))
                Me._Fields = Value
            End Set
        End Property

        Public Property Size() As Integer
            Get
                Return Me._Size
            End Get

            Set(ByVal Value As Integer)
                Me._Size = Value
            End Set
        End Property

        Public Property CursorLocation() As Integer
            Get
                Return Me._CursorLocation
            End Get

            Set(ByVal Value As Integer)
                Me._CursorLocation = Value
            End Set
        End Property

#End Region

#Region "Public Sub(s)"
        ''' <summary>
        ''' Moves Delta from the body to this footer: with DrawArea height 25 and Height 25, Delta
        ''' is 0 and neither Size changes.
        ''' </summary>
        Public Sub FieldGrew(ByVal Field As PrintField)
            Dim Delta As Integer = Math.Abs(Field.DrawArea(0, 0).Height - Field.Height)

            With Me.Page.PageBody
                .Size -= Delta
            End With

            Me.Size += Delta
        End Sub
#End Region

#Region "Public Function(s)"

        Public Overrides Function ToString() As String
            ' Same format as the other sections; CursorLocation is shown as stored, because
            ' nothing in this class sets it.
            Return Me.Size & " height with " & Me.Fields.Count & " fields, located @ " & Me.CursorLocation
        End Function

#End Region

    End Class

End Namespace
