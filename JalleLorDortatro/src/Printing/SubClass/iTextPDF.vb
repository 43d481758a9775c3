' Defines the report layout model that XmlSerializer reads and writes: connection settings,
' report, page and group sections, and the fields placed inside them. A group is made of a header,
' a list of detail sections and a footer, and each section holds a list of Field objects. Field
' keeps its colours, font and image in serializable forms (component integers, family/size/style,
' base64 PNG) and exposes System.Drawing equivalents that convert on each access. Properties
' marked XmlIgnore (GroupIndex, DetailIndex, Mode, YGrip) are working state that is never saved,
' so they come back from a load at their type defaults.
Imports System.IO

Namespace Printing.SubClass
    ''' <summary>
    ''' Saved as a set of XML attributes, so the attribute names given below are the keys in
    ''' existing layout files and must not change.
    ''' </summary>
    Public Class ConnectionSettings
        Private _DataSourceType As [Enum].DataSourceType
        <Xml.Serialization.XmlAttribute("DataSourceType")> _
        Public Property DataSourceType() As [Enum].DataSourceType
            Get
                Return Me._DataSourceType
            End Get
            Set(ByVal value As [Enum].DataSourceType)
                Me._DataSourceType = value
            End Set
        End Property
        Private _ConnectionString As String = ""
        <Xml.Serialization.XmlAttribute("ConnectionString")> _
        Public Property ConnectionString() As String
            Get
                Return Me._ConnectionString
            End Get
            Set(ByVal value As String)
                Me._ConnectionString = value
            End Set
        End Property
        Private _Table As String = "New Connection"
        <Xml.Serialization.XmlAttribute("Table")> _
        Public Property Table() As String
            Get
                Return Me._Table
            End Get
            Set(ByVal value As String)
                Me._Table = value
            End Set
        End Property
        Private _Query As String = ""
        <Xml.Serialization.XmlAttribute("Query")> _
        Public Property Query() As String
            Get
                Return Me._Query
            End Get
            Set(ByVal value As String)
                Me._Query = value
            End Set
        End Property
        ''' <summary>
        ''' IIf evaluates both branches before choosing, and reading Table.Length throws if Table
        ''' has been set to Nothing. A Table of "Orders" displays as "Orders"; an empty Table falls
        ''' back to the connection string.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return IIf(Me.Table.Length > 0, Me.Table, Me.ConnectionString)
        End Function
    End Class
    ''' <summary>
    ''' Report-level band; Size defaults to 100 and Fields holds the items drawn in it.
    ''' </summary>
    Public Class ReportHeader
        Private _Size As Single = 100
        <Xml.Serialization.XmlAttribute("Size")> _
        Public Property Size() As Single
            Get
                Return Me._Size
            End Get
            Set(ByVal value As Single)
                Me._Size = value
            End Set
        End Property
        Private _Fields As List(Of Field) = New List(Of Field)
        ''' <summary>
        ''' XmlElement on a list makes XmlSerializer write each Field as its own &lt;Fields&gt;
        ''' element directly under the parent, with no wrapper element, and read them back the same
        ''' way.
        ''' </summary>
        <Xml.Serialization.XmlElement("Fields")> _
        Public Property Fields() As List(Of Field)
            Get
                Return Me._Fields
            End Get
            Set(ByVal value As List(Of Field))
                Me._Fields = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Same shape and defaults as ReportHeader, kept as a separate type so the two bands serialize
    ''' and are handled independently.
    ''' </summary>
    Public Class PageHeader
        Private _Size As Single = 100
        <Xml.Serialization.XmlAttribute("Size")> _
        Public Property Size() As Single
            Get
                Return Me._Size
            End Get
            Set(ByVal value As Single)
                Me._Size = value
            End Set
        End Property
        Private _Fields As List(Of Field) = New List(Of Field)
        <Xml.Serialization.XmlElement("Fields")> _
        Public Property Fields() As List(Of Field)
            Get
                Return Me._Fields
            End Get
            Set(ByVal value As List(Of Field))
                Me._Fields = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Main body band with a default Size of 300, holding its own loose fields plus the groups laid
    ''' out inside it.
    ''' </summary>
    Public Class PageBody
        Private _Size As Single = 300
        <Xml.Serialization.XmlAttribute("Size")> _
        Public Property Size() As Single
            Get
                Return Me._Size
            End Get
            Set(ByVal value As Single)
                Me._Size = value
            End Set
        End Property
        Private _Groups As List(Of Group) = New List(Of Group)
        <Xml.Serialization.XmlElement("Groups")> _
        Public Property Groups() As List(Of Group)
            Get
                Return Me._Groups
            End Get
            Set(ByVal value As List(Of Group))
                Me._Groups = value
            End Set
        End Property
        Private _Fields As List(Of Field) = New List(Of Field)
        <Xml.Serialization.XmlElement("Fields")> _
        Public Property Fields() As List(Of Field)
            Get
                Return Me._Fields
            End Get
            Set(ByVal value As List(Of Field))
                Me._Fields = value
            End Set
        End Property
        ''' <summary>
        ''' Runtime cursor into Groups; XmlIgnore keeps it out of saved files, so it is 0 after
        ''' every load.
        ''' </summary>
        Private _GroupIndex As Integer
        <Xml.Serialization.XmlIgnore()> _
        Public Property GroupIndex() As Integer
            Get
                Return Me._GroupIndex
            End Get
            Set(ByVal value As Integer)
                Me._GroupIndex = value
            End Set
        End Property
    End Class
    Public Class Font
        Private _Family As String = "Microsoft Sans Serif"
        <Xml.Serialization.XmlAttribute("Family")> _
        Public Property Family() As String
            Get
                Return Me._Family
            End Get
            Set(ByVal value As String)
                Me._Family = value
            End Set
        End Property
        Private _Size As Single = 8.25
        <Xml.Serialization.XmlAttribute("Size")> _
        Public Property Size() As Single
            Get
                Return Me._Size
            End Get
            Set(ByVal value As Single)
                Me._Size = value
            End Set
        End Property
        ''' <summary>
        ''' FontStyle is a flags enum, so combined styles such as Bold and Italic serialize as a
        ''' space-separated list of names in this attribute.
        ''' </summary>
        Private _Style As FontStyle = FontStyle.Regular
        <Xml.Serialization.XmlAttribute("Style")> _
        Public Property Style() As FontStyle
            Get
                Return Me._Style
            End Get
            Set(ByVal value As FontStyle)
                Me._Style = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Serializable colour stored as four integer components, since System.Drawing.Color has no
    ''' public settable properties for XmlSerializer to use.
    ''' </summary>
    Public Class Color
        Private _A As Integer
        <Xml.Serialization.XmlAttribute("A")> _
        Public Property A() As Integer
            Get
                Return Me._A
            End Get
            Set(ByVal value As Integer)
                Me._A = value
            End Set
        End Property
        Private _R As Integer
        <Xml.Serialization.XmlAttribute("R")> _
        Public Property R() As Integer
            Get
                Return Me._R
            End Get
            Set(ByVal value As Integer)
                Me._R = value
            End Set
        End Property
        Private _G As Integer
        <Xml.Serialization.XmlAttribute("G")> _
        Public Property G() As Integer
            Get
                Return Me._G
            End Get
            Set(ByVal value As Integer)
                Me._G = value
            End Set
        End Property
        Private _B As Integer
        <Xml.Serialization.XmlAttribute("B")> _
        Public Property B() As Integer
            Get
                Return Me._B
            End Get
            Set(ByVal value As Integer)
                Me._B = value
            End Set
        End Property

        ''' <summary>
        ''' The parameterless constructor, also the one XmlSerializer calls, yields opaque black (A
        ''' 255, R G B 0); attributes present in the XML then overwrite these values.
        ''' </summary>
        Public Sub New()
            Me.A = 255
            Me.R = 0
            Me.G = 0
            Me.B = 0
        End Sub
        ''' <summary>
        ''' Parameters are in r, g, b, a order, unlike Color.FromArgb which takes alpha first; New
        ''' Color(255, 255, 255, 255) is opaque white.
        ''' </summary>
        Public Sub New(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal a As Integer)
            Me.A = 255
            Me.R = 0
            Me.G = 0
            Me.B = 0
            Me.R = r
            Me.G = g
            Me.B = b
            Me.A = a
        End Sub
    End Class
    ''' <summary>
    ''' A single printable item in a section, with its placement, layout flags, value conversions
    ''' and appearance. Appearance is stored through the Encoded* properties, which are the ones
    ''' serialized, while ForeColor, BackColor, Font and Image read and write those encoded forms.
    ''' </summary>
    Public Class Field
        Private _Border As Integer = 0
        <Xml.Serialization.XmlAttribute("Border")> _
        Public Property Border() As Integer
            Get
                Return Me._Border
            End Get
            Set(ByVal value As Integer)
                Me._Border = value
            End Set
        End Property
        Private _HideIfEmpty As Boolean
        <Xml.Serialization.XmlAttribute("HideIfEmpty")> _
        Public Property HideIfEmpty() As Boolean
            Get
                Return Me._HideIfEmpty
            End Get
            Set(ByVal value As Boolean)
                Me._HideIfEmpty = value
            End Set
        End Property
        Private _CanGrow As Boolean
        <Xml.Serialization.XmlAttribute("CanGrow")> _
        Public Property CanGrow() As Boolean
            Get
                Return Me._CanGrow
            End Get
            Set(ByVal value As Boolean)
                Me._CanGrow = value
            End Set
        End Property
        Private _Opacity As String = 1
        <Xml.Serialization.XmlAttribute("Opacity")> _
        Public Property Opacity() As String
            Get
                Return Me._Opacity
            End Get
            Set(ByVal value As String)
                Me._Opacity = value
            End Set
        End Property
        Private _Rotation As Double = 0
        <Xml.Serialization.XmlAttribute("Rotation")> _
        Public Property Rotation() As Double
            Get
                Return Me._Rotation
            End Get
            Set(ByVal value As Double)
                Me._Rotation = value
            End Set
        End Property
        Private _Type As [Enum].FieldType = [Enum].FieldType.String
        <Xml.Serialization.XmlAttribute("Type")> _
        Public Property Type() As [Enum].FieldType
            Get
                Return Me._Type
            End Get
            Set(ByVal value As [Enum].FieldType)
                Me._Type = value
            End Set
        End Property
        Private _Justification As [Enum].Justification
        <Xml.Serialization.XmlAttribute("Justification")> _
        Public Property Justification() As [Enum].Justification
            Get
                Return Me._Justification
            End Get
            Set(ByVal value As [Enum].Justification)
                Me._Justification = value
            End Set
        End Property
        Private _VerticalAlignment As [Enum].VerticalAlignment
        <Xml.Serialization.XmlAttribute("VerticalAlignment")> _
        Public Property VerticalAlignment() As [Enum].VerticalAlignment
            Get
                Return Me._VerticalAlignment
            End Get
            Set(ByVal value As [Enum].VerticalAlignment)
                Me._VerticalAlignment = value
            End Set
        End Property
        Private _WordWrap As Boolean
        <Xml.Serialization.XmlAttribute("WordWrap")> _
        Public Property WordWrap() As Boolean
            Get
                Return Me._WordWrap
            End Get
            Set(ByVal value As Boolean)
                Me._WordWrap = value
            End Set
        End Property
        Private _ImageLayout As [Enum].ImageLayout
        <Xml.Serialization.XmlAttribute("ImageLayout")> _
        Public Property ImageLayout() As [Enum].ImageLayout
            Get
                Return Me._ImageLayout
            End Get
            Set(ByVal value As [Enum].ImageLayout)
                Me._ImageLayout = value
            End Set
        End Property
        Private _Width As Integer
        <Xml.Serialization.XmlAttribute("Width")> _
        Public Property Width() As Integer
            Get
                Return Me._Width
            End Get
            Set(ByVal value As Integer)
                Me._Width = value
            End Set
        End Property
        Private _Height As Integer
        <Xml.Serialization.XmlAttribute("Height")> _
        Public Property Height() As Integer
            Get
                Return Me._Height
            End Get
            Set(ByVal value As Integer)
                Me._Height = value
            End Set
        End Property
        Private _X As Integer
        <Xml.Serialization.XmlAttribute("X")> _
        Public Property X() As Integer
            Get
                Return Me._X
            End Get
            Set(ByVal value As Integer)
                Me._X = value
            End Set
        End Property
        Private _Y As Integer
        <Xml.Serialization.XmlAttribute("Y")> _
        Public Property Y() As Integer
            Get
                Return Me._Y
            End Get
            Set(ByVal value As Integer)
                Me._Y = value
            End Set
        End Property

        Private _Text As String
        <Xml.Serialization.XmlAttribute("Text")> _
        Public Property Text() As String
            Get
                Return Me._Text
            End Get
            Set(ByVal value As String)
                Me._Text = value
            End Set
        End Property
        Private _TabDistance As Integer = 75
        ''' <summary>
        ''' The XML attribute name differs from the property name, so saved files use TabStop;
        ''' renaming either side breaks loading of existing layouts.
        ''' </summary>
        <Xml.Serialization.XmlAttribute("TabStop")> _
        Public Property TabDistance() As Integer
            Get
                Return Me._TabDistance
            End Get
            Set(ByVal value As Integer)
                Me._TabDistance = value
            End Set
        End Property
        ''' <summary>
        ''' One value-mapping pair for the field; the serialized form keeps both strings as
        ''' attributes.
        ''' </summary>
        Public Class Conversion
            Private _OriginalValue As String
            <Xml.Serialization.XmlAttribute("OriginalValue")> _
            Public Property OriginalValue() As String
                Get
                    Return Me._OriginalValue
                End Get
                Set(ByVal value As String)
                    Me._OriginalValue = value
                End Set
            End Property
            Private _ConvertedValue As String
            <Xml.Serialization.XmlAttribute("ConvertedValue")> _
            Public Property ConvertedValue() As String
                Get
                    Return Me._ConvertedValue
                End Get
                Set(ByVal value As String)
                    Me._ConvertedValue = value
                End Set
            End Property

            ''' <summary>
            ''' Used for display; OriginalValue "Y" with ConvertedValue "Yes" shows as
            ''' "Y&gt;&gt;Yes".
            ''' </summary>
            Public Overrides Function ToString() As String
                Return Me.OriginalValue & ">>" & Me.ConvertedValue
            End Function
        End Class
        ''' <summary>
        ''' Serialized flat as repeated &lt;Conversions&gt; elements, each carrying the
        ''' OriginalValue and ConvertedValue attributes.
        ''' </summary>
        Private _Conversions As List(Of Conversion) = New List(Of Field.Conversion)
        <Xml.Serialization.XmlElement("Conversions")> _
        Public Property Conversions() As List(Of Conversion)
            Get
                Return Me._Conversions
            End Get
            Set(ByVal value As List(Of Conversion))
                Me._Conversions = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to opaque black text through the parameterless Color constructor.
        ''' </summary>
        Private _EncodedForeColor As Color = New Color
        <Xml.Serialization.XmlElement("ForeColor")> _
        Public Property EncodedForeColor() As Color
            Get
                Return Me._EncodedForeColor
            End Get
            Set(ByVal value As Color)
                Me._EncodedForeColor = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to opaque white, passed in r, g, b, a order.
        ''' </summary>
        Private _EncodedBackColor As Color = New Color(255, 255, 255, 255)
        <Xml.Serialization.XmlElement("BackColor")> _
        Public Property EncodedBackColor() As Color
            Get
                Return Me._EncodedBackColor
            End Get
            Set(ByVal value As Color)
                Me._EncodedBackColor = value
            End Set
        End Property
        Private _EncodedFont As Font = New Font
        <Xml.Serialization.XmlElement("Font")> _
        Public Property EncodedFont() As Font
            Get
                Return Me._EncodedFont
            End Get
            Set(ByVal value As Font)
                Me._EncodedFont = value
            End Set
        End Property
        ''' <summary>
        ''' Base64 text of PNG bytes, written by the Image setter; this is the only image data that
        ''' reaches the XML.
        ''' </summary>
        Private _EncodedImage As String
        <Xml.Serialization.XmlElement("Image")> _
        Public Property EncodedImage() As String
            Get
                Return Me._EncodedImage
            End Get
            Set(ByVal value As String)
                Me._EncodedImage = value
            End Set
        End Property
        ''' <summary>
        ''' Cache of the decoded or assigned image; private and XmlIgnore, so it lives only for this
        ''' object's lifetime and is rebuilt from EncodedImage on demand.
        ''' </summary>
        Private _ImageObject As Image
        <Xml.Serialization.XmlIgnore()> _
        Private Property ImageObject() As Image
            Get
                Return Me._ImageObject
            End Get
            Set(ByVal value As Image)
                Me._ImageObject = value
            End Set
        End Property
        ''' <summary>
        ''' Rebuilds a System.Drawing.Color from the encoded components on every read; FromArgb
        ''' throws ArgumentException if any stored component lies outside 0 to 255.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Property ForeColor() As System.Drawing.Color
            Get
                Return System.Drawing.Color.FromArgb(Me.EncodedForeColor.A, Me.EncodedForeColor.R, Me.EncodedForeColor.G, Me.EncodedForeColor.B)
            End Get
            Set(ByVal value As System.Drawing.Color)
                ' Writes into the existing EncodedForeColor instance instead of replacing it, so
                ' anything else holding that same Color object sees the change too.
                Me.EncodedForeColor.A = value.A
                Me.EncodedForeColor.R = value.R
                Me.EncodedForeColor.G = value.G
                Me.EncodedForeColor.B = value.B
            End Set
        End Property
        <Xml.Serialization.XmlIgnore()> _
        Public Property BackColor() As System.Drawing.Color
            Get
                Return System.Drawing.Color.FromArgb(Me.EncodedBackColor.A, Me.EncodedBackColor.R, Me.EncodedBackColor.G, Me.EncodedBackColor.B)
            End Get
            Set(ByVal value As System.Drawing.Color)
                ' Same in-place update as ForeColor, applied to the background colour object.
                Me.EncodedBackColor.A = value.A
                Me.EncodedBackColor.R = value.R
                Me.EncodedBackColor.G = value.G
                Me.EncodedBackColor.B = value.B
            End Set
        End Property
        ''' <summary>
        ''' Each read creates a new System.Drawing.Font, which is disposable, so the caller owns the
        ''' returned object and repeated reads allocate repeatedly.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Property Font() As System.Drawing.Font
            Get
                Return New System.Drawing.Font(Me.EncodedFont.Family, Me.EncodedFont.Size, Me.EncodedFont.Style)
            End Get
            Set(ByVal value As System.Drawing.Font)
                ' Unlike the colour setters, this replaces EncodedFont with a fresh object, so a
                ' Font instance shared with another field is left untouched.
                Me.EncodedFont = New Font
                Me.EncodedFont.Family = value.FontFamily.Name
                Me.EncodedFont.Size = value.Size
                Me.EncodedFont.Style = value.Style
            End Set
        End Property
        ''' <summary>
        ''' Lazily decodes EncodedImage once and caches the result. Once ImageObject is set, later
        ''' reads return it without looking at EncodedImage again.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Property Image() As System.Drawing.Image
            Get
                ' And does not short-circuit, but both operands are plain null checks here, so
                ' evaluating both is harmless.
                If Me.EncodedImage IsNot Nothing And Me.ImageObject Is Nothing Then
                    ' String -> Byte[] -> Stream -> Image
                    Dim bytes As Byte() = Convert.FromBase64String(Me.EncodedImage)
                    Dim stream As New MemoryStream(bytes, 0, bytes.Length)
                    ' The stream already wraps the bytes, so this writes the same bytes over
                    ' themselves; the Position reset is what lets FromStream read from the start.
                    stream.Write(bytes, 0, bytes.Length)
                    stream.Position = 0
                    'Then you can get an Image or Bitmap object from it
                    Dim img As Image = System.Drawing.Image.FromStream(stream, True)
                    Me.ImageObject = img
                    Return img
                Else
                    Return Me.ImageObject
                End If
            End Get
            Set(ByVal value As System.Drawing.Image)
                If value IsNot Nothing Then
                    ' The caller's image object itself is cached, while the saved form is always
                    ' re-encoded as PNG regardless of the source format.
                    Me.ImageObject = value
                    Using stream As New System.IO.MemoryStream()
                        value.Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                        Dim bytes As Byte() = stream.ToArray()
                        Me.EncodedImage = Convert.ToBase64String(bytes)
                    End Using
                Else
                    ' Assigning Nothing clears both the saved text and the cache, so the getter
                    ' then returns Nothing.
                    Me.EncodedImage = Nothing
                    Me.ImageObject = Nothing
                End If
            End Set
        End Property

        ''' <summary>
        ''' Passes the design, this field and the vertical offset to the DesignField constructor and
        ''' returns the new instance; nothing is cached on the field.
        ''' </summary>
        Public Function GetDesignField(ByVal Design As Design, ByVal AdjustY As Integer) As DesignField
            Return New DesignField(Design, Me, AdjustY)
        End Function
    End Class
    ''' <summary>
    ''' A repeating block inside PageBody with a header, any number of detail sections and a footer,
    ''' bound through Table and Field. Category, TypeConverter and Browsable attributes shape how it
    ''' appears in a property grid, and Browsable(False) hides the layout members there. The Xml
    ''' attributes decide what is saved.
    ''' </summary>
    Public Class Group
        Private _Name As String
        <Xml.Serialization.XmlAttribute("Name"), System.ComponentModel.Category("Settings")> _
        Public Property Name() As String
            Get
                Return Me._Name
            End Get
            Set(ByVal value As String)
                Me._Name = value
            End Set
        End Property
        Private _Table As String
        ''' <summary>
        ''' FieldConverter supplies the property-grid conversion for this value, and
        ''' Category("Binding") groups it with Field in the grid.
        ''' </summary>
        <Xml.Serialization.XmlAttribute("Table"), System.ComponentModel.TypeConverter(GetType(FieldConverter)), System.ComponentModel.Category("Binding")> _
        Public Property Table() As String
            Get
                Return Me._Table
            End Get
            Set(ByVal value As String)
                Me._Table = value
            End Set
        End Property

        Private _Field As String
        <Xml.Serialization.XmlAttribute("Field"), System.ComponentModel.TypeConverter(GetType(FieldConverter)), System.ComponentModel.Category("Binding")> _
        Public Property Field() As String
            Get
                Return Me._Field
            End Get
            Set(ByVal value As String)
                Me._Field = value
            End Set
        End Property
        Private _Top As Integer
        ''' <summary>
        ''' Saved with the layout but hidden from the property grid, so it is set by code rather
        ''' than by the user.
        ''' </summary>
        <Xml.Serialization.XmlAttribute("Top"), System.ComponentModel.Browsable(False)> _
        Public Property Top() As Integer
            Get
                Return Me._Top
            End Get
            Set(ByVal value As Integer)
                Me._Top = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to True, unlike the two flags below, which default to False.
        ''' </summary>
        Private _KeepTogether As Boolean = True
        <Xml.Serialization.XmlAttribute("KeepTogether"), System.ComponentModel.Category("Settings")> _
        Public Property KeepTogether() As Boolean
            Get
                Return Me._KeepTogether
            End Get
            Set(ByVal value As Boolean)
                Me._KeepTogether = value
            End Set
        End Property

        Private _OneGroupPerPage As Boolean = False
        <Xml.Serialization.XmlAttribute("OneGroupPerPage"), System.ComponentModel.Category("Settings")> _
        Public Property OneGroupPerPage() As Boolean
            Get
                Return Me._OneGroupPerPage
            End Get
            Set(ByVal value As Boolean)
                Me._OneGroupPerPage = value
            End Set
        End Property

        Private _DisplayHeaderOnce As Boolean = False
        <Xml.Serialization.XmlAttribute("DisplayHeaderOnce"), System.ComponentModel.Category("Settings")> _
        Public Property DisplayHeaderOnce() As Boolean
            Get
                Return Me._DisplayHeaderOnce
            End Get
            Set(ByVal value As Boolean)
                Me._DisplayHeaderOnce = value
            End Set
        End Property

        Private _Header As GroupHeader = New GroupHeader
        <Xml.Serialization.XmlElement("Header"), System.ComponentModel.Browsable(False)> _
        Public Property Header() As GroupHeader
            Get
                Return Me._Header
            End Get
            Set(ByVal value As GroupHeader)
                Me._Header = value
            End Set
        End Property

        Private _Details As List(Of GroupDetail) = New List(Of GroupDetail)
        <Xml.Serialization.XmlElement("Details")> _
        Public Property Details() As List(Of GroupDetail)
            Get
                Return Me._Details
            End Get
            Set(ByVal value As List(Of GroupDetail))
                Me._Details = value
            End Set
        End Property

        Private _Footer As GroupFooter = New GroupFooter
        <Xml.Serialization.XmlElement("Footer"), System.ComponentModel.Browsable(False)> _
        Public Property Footer() As GroupFooter
            Get
                Return Me._Footer
            End Get
            Set(ByVal value As GroupFooter)
                Me._Footer = value
            End Set
        End Property
        Private _DetailIndex As Integer
        ''' <summary>
        ''' Runtime cursor into Details; not saved and not shown, so it is 0 after loading.
        ''' </summary>
        <Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
        Public Property DetailIndex() As Integer
            Get
                Return Me._DetailIndex
            End Get
            Set(ByVal value As Integer)
                Me._DetailIndex = value
            End Set
        End Property
        Private _Mode As [Enum].GroupMode
        ''' <summary>
        ''' Runtime state only, so after loading it holds the enum's zero value.
        ''' </summary>
        <Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
        Public Property Mode() As [Enum].GroupMode
            Get
                Return Me._Mode
            End Get
            Set(ByVal value As [Enum].GroupMode)
                Me._Mode = value
            End Set
        End Property

        Private _YGrip As Integer
        ''' <summary>
        ''' Runtime offset, neither saved nor shown in the grid, and 0 after every load.
        ''' </summary>
        <Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
        Public Property YGrip() As Integer
            Get
                Return Me._YGrip
            End Get
            Set(ByVal value As Integer)
                Me._YGrip = value
            End Set
        End Property

        ''' <summary>
        ''' Total height is header plus every detail plus footer; Header.Size is Single, so the sum
        ''' is converted to Integer with Visual Basic rounding. A header of 30 with details of 40
        ''' and 50 gives 120 plus the footer's size.
        ''' </summary>
        Public ReadOnly Property Size() As Integer
            Get
                Return Me.Header.Size + Me.DetailSize + Me.Footer.Size
            End Get
        End Property
        ''' <summary>
        ''' Default property, so group(i) returns the combined size of the detail sections above
        ''' section i. For details of 40, 50 and 60, group(2) is 90 and group(0) is 0.
        ''' </summary>
        Default Public ReadOnly Property PreviousDetailSize(ByVal Index As Integer) As Integer
            Get
                ' Out-of-range indexes are clamped to the last section, so with three details
                ' group(5) is also 90. With no details the index drops to -1, and a negative index
                ' means the loop never runs, so the result is 0.
                If Index > Me.Details.Count - 1 Then Index = Me.Details.Count - 1
                Dim Sum As Integer = 0
                For i = 0 To Index - 1
                    Sum += Me.Details(i).Size
                Next
                Return Sum
            End Get
        End Property
        ''' <summary>
        ''' Sums every detail section; an empty Details list gives 0.
        ''' </summary>
        Public ReadOnly Property DetailSize() As Integer
            Get
                Dim Sum As Integer = 0
                For Each Detail In Me.Details
                    Sum += Detail.Size
                Next
                Return Sum
            End Get
        End Property
        ''' <summary>
        ''' Appends a detail section at the end, so existing sections keep their indexes and
        ''' PreviousDetailSize values.
        ''' </summary>
        Public Sub AddDetailSection()
            Me.Details.Add(New GroupDetail)
        End Sub
    End Class
    ''' <summary>
    ''' Group header band, with a default Size of 30 that feeds directly into Group.Size.
    ''' </summary>
    Public Class GroupHeader
        Private _Size As Single = 30
        <Xml.Serialization.XmlAttribute("Size")> _
        Public Property Size() As Single
            Get
                Return Me._Size
            End Get
            Set(ByVal value As Single)
                Me._Size = value
            End Set
        End Property
        Private _Fields As List(Of Field) = New List(Of Field)
        <Xml.Serialization.XmlElement("Fields")> _
        Public Property Fields() As List(Of Field)
            Get
                Return Me._Fields
            End Get
            Set(ByVal value As List(Of Field))
                Me._Fields = value
            End Set
        End Property
    End Class
End Namespace
