Namespace Printing.SubClass
Public Class PrintReportHeader

#Region "Structure"

    ''' <summary>
    ''' Must be set before any field is measured, since FieldGrew reaches the body through it.
    ''' </summary>
    Private _Page As PrintPage
    Property Page As PrintPage
        Get
            Return _Page
        End Get
        Set(ByVal value As PrintPage)
            _Page = value
        End Set
    End Property

    Private _Fields As New List(Of PrintField)
    Property Fields As List(Of PrintField)
        Get
            Return _Fields
        End Get
        Set(ByVal value As List(Of PrintField))
            _Fields = value
        End Set
    End Property

    Private _Size As Integer
    ''' <summary>
    ''' Size of the Section
    ''' </summary>
    Property Size As Integer
        Get
            Return _Size
        End Get
        Set(ByVal value As Integer)
            _Size = value
        End Set
    End Property

    Private _CursorLocation As Integer
    Public Property CursorLocation As Integer
        Get
            Return _CursorLocation
        End Get
        Set(ByVal value As Integer)
            _CursorLocation = value
        End Set
    End Property

#End Region

#Region "Functions"
    ''' <summary>
    ''' Field grew so adjust the size of this header and shrink the container's size so that this section keeps its size
    ''' </summary>
    ''' <param name="Field">Field that grew</param>
    Public Sub FieldGrew(ByVal Field As JalleLor.Dortatro.Printing.SubClass.PrintField)
        ' Growth is the height of Field(0, 0) less Field.Height, e.g. 35 - 20 = 15. The body
        ' shrinks by 15 and the section grows by 15, so the page total is kept.
        Dim Diff As Integer = Field(0, 0).Height - Field.Height

        ''  Shink body so header can grow
        Me.Page.PageBody.Size -= Diff
        ''  Grow the section height so all fields fit
        Me.Size += Diff
    End Sub

#End Region

#Region "Overridables"

    Public Overrides Function ToString() As String
        Return Me.Size & " height with " & Me.Fields.Count & " fields, located @ " & Me.CursorLocation
    End Function

#End Region

End Class
End Namespace
