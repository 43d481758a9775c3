Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Namespace Printing.SubClass
    Public Class GroupDetail

#Region "Settings"
        ' size - height of a detail
        Private _Size As Integer
        <XmlAttribute("Size")> _
        <Category("Settings")> _
        Public Property Size() As Integer
            Get
                Return _Size
            End Get
            Set(ByVal Value As Integer)
                _Size = Value
            End Set
        End Property
        ' condition - if this condition is true, the detail's fields will be suppressed
        Private _Condition As String
        <XmlAttribute("Condition")> _
        <Category("Settings")> _
        <Description("If this condition is true, the detail's fields will be suppressed")> _
        Public Property Condition() As String
            Get
                Return _Condition
            End Get
            Set(ByVal Value As String)
                _Condition = Value
            End Set
        End Property
#End Region


        ' fields - detail's fields
        Private _Fields As List(Of Field)
        ''' <summary>
        ''' Without a wrapper element, each Field is written as its own sibling "Fields" element.
        ''' </summary>
        <XmlElement("Fields")> _
        <Browsable(False)> _
        Public Property Fields() As List(Of Field)
            Get
                Return _Fields
            End Get
            Set(ByVal Value As List(Of Field))
                _Fields = Value
            End Set
        End Property

        ' constructor
        Public Sub New()
            ' by default, height of a detail is set to 30
            Me.Size = 30
            ' Use an empty string, not Nothing, because ToString reads Condition.Length and would
            ' throw on Nothing.
            Me.Condition = ""
            ' XmlSerializer needs this parameterless constructor, and the list starts empty so
            ' Fields is never Nothing for callers.
            Me.Fields = New List(Of Field)
        End Sub

        Public Sub New(ByVal Size As Integer)
            Me.Size = 30
            Me.Condition = ""
            Me.Fields = New List(Of Field)
            ' The argument replaces the default of 30. Condition and Fields get the same defaults
            ' as the parameterless constructor.
            Me.Size = Size
        End Sub
        Public Overrides Function ToString() As String
            ' An empty Condition means the detail is never suppressed.
            If Me.Condition.Length > 0 Then
                Return "Detail with Condition [" & Me.Size & "]"
            Else
                Return "Detail [" & Me.Size & "]"
            End If
        End Function
    End Class

    Public Class GroupFooter

        ' size - height of a group footer
        Private _Size As Single
        ''' <summary>
        ''' Unlike the detail's Integer height, this is a Single, so fractional heights round-trip
        ''' through XML.
        ''' </summary>
        <XmlAttribute("Size")> _
        Public Property Size() As Single
            Get
                Return _Size
            End Get
            Set(ByVal Value As Single)
                _Size = Value
            End Set
        End Property

        ' fields
        Private _Fields As List(Of Field)
        <XmlElement("Fields")> _
        Public Property Fields() As List(Of Field)
            Get
                Return _Fields
            End Get
            Set(ByVal Value As List(Of Field))
                _Fields = Value
            End Set
        End Property

        ' constructor
        Public Sub New()
            ' by default, height of a group footer is set to 30
            Me.Size = 30
            ' Starts empty, so a footer with no fields serializes with no "Fields" elements.
            Me.Fields = New List(Of Field)
        End Sub
    End Class

    Public Class ReportFooter
        ' a footer that appears at the end of a report

        ' size - height of a report footer
        Private _Size As Single
        <XmlAttribute("Size")> _
        Public Property Size() As Single
            Get
                Return _Size
            End Get
            Set(ByVal Value As Single)
                _Size = Value
            End Set
        End Property

        ' fields
        Private _Fields As List(Of Field)
        <XmlElement("Fields")> _
        Public Property Fields() As List(Of Field)
            Get
                Return _Fields
            End Get
            Set(ByVal Value As List(Of Field))
                _Fields = Value
            End Set
        End Property

        ' constructor
        Public Sub New()
            ' by default, height of a report footer is set to 100
            Me.Size = 100
            ' The report footer defaults to 100, unlike the 30 used for details and group footers.
            Me.Fields = New List(Of Field)
        End Sub
    End Class

    Public Class PageFooter
        ' a footer that appears at the bottom of a page

        ' size - height of a page footer
        Private _Size As Single
        <XmlAttribute("Size")> _
        Public Property Size() As Single
            Get
                Return _Size
            End Get
            Set(ByVal Value As Single)
                _Size = Value
            End Set
        End Property

        ' fields
        Private _Fields As List(Of Field)
        <XmlElement("Fields")> _
        Public Property Fields() As List(Of Field)
            Get
                Return _Fields
            End Get
            Set(ByVal Value As List(Of Field))
                _Fields = Value
            End Set
        End Property

        ' constructor
        Public Sub New()
            ' by default, height of a page footer is set to 100
            Me.Size = 100
            Me.Fields = New List(Of Field)
        End Sub
    End Class

    Public Class PrinterProperties
        'functional properties of the printer
        'page height and width
        Private _AdjustX As Integer
        Private _AdjustY As Integer
        Private _PageHeight As Integer
        Private _PageWidth As Integer
        Private _PageNumber As Integer
        ''' <summary>
        ''' The printer offsets are recalculated by Reset.
        ''' </summary>
        Public Property AdjustX() As Integer
            Get
                Return _AdjustX
            End Get
            Set(ByVal Value As Integer)
                _AdjustX = Value
            End Set
        End Property


        Public Property AdjustY() As Integer
            Get
                Return _AdjustY
            End Get
            Set(ByVal Value As Integer)
                _AdjustY = Value
            End Set
        End Property

        Public Property PageHeight() As Integer
            Get
                Return _PageHeight
            End Get
            Set(ByVal Value As Integer)
                _PageHeight = Value
            End Set
        End Property

        Public Property PageWidth() As Integer
            Get
                Return _PageWidth
            End Get
            Set(ByVal Value As Integer)
                _PageWidth = Value
            End Set
        End Property
        Public Property PageNumber() As Integer
            Get
                Return _PageNumber
            End Get
            Set(ByVal Value As Integer)
                _PageNumber = Value
            End Set
        End Property
        ''' <summary>
        ''' Mono's libgdiplus places printed text and images in points whatever the page unit, and
        ''' sizes fonts for the screen's 96 dpi (8 pt text 10.67 points high), while lines and boxes
        ''' follow the page unit (hundredths of an inch). Text areas, their fonts and image areas are
        ''' scaled by this, so text prints as it measures on the layout canvas (a pixel a hundredth).
        ''' </summary>
        Public Shared Property PointScale As Single = 1
        ''' <summary>
        ''' Page size follows the orientation, and the printer margin offsets depend on whether the
        ''' output is printed or previewed. PageNumber is left unchanged.
        ''' </summary>
        Public Sub Reset(ByVal PrintDocument As System.Drawing.Printing.PrintDocument, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

            Select Case e.PageSettings.Landscape
                Case True
                    ' PaperSize always reports portrait dimensions, so landscape swaps them. For
                    ' example, 850 x 1100 hundredths of an inch gives PageWidth 1100 and
                    ' PageHeight 850.
                    Me.PageHeight = e.PageSettings.PaperSize.Width
                    Me.PageWidth = e.PageSettings.PaperSize.Height
                Case Else
                    Me.PageHeight = e.PageSettings.PaperSize.Height
                    Me.PageWidth = e.PageSettings.PaperSize.Width
            End Select
            ' adjusting
            If PrintDocument.PrintController.IsPreview = False Then
                ' we're printing
                Me.AdjustX = CInt(Me.AdjustX - PrintDocument.DefaultPageSettings.HardMarginX)
                ' The hard margins come from DefaultPageSettings, not e.PageSettings. They are
                ' subtracted from the current adjustment. CInt rounds halves to even, so 0 - 12.5
                ' becomes -12.
                Me.AdjustY = CInt(Me.AdjustY - PrintDocument.DefaultPageSettings.HardMarginY)
                PointScale = If(Type.GetType("Mono.Runtime") Is Nothing, 1.0F, 0.72F)
            Else
                PointScale = 1
                ' we're previewing
                Me.AdjustX = 0
                ' Preview discards any earlier adjustment.
                Me.AdjustY = 0
            End If
        End Sub
    End Class

End Namespace
