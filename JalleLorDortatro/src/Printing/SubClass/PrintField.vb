' PrintField turns a report field definition into a ready-to-draw item, filling its text or image
' from the report's DataSet and working out where and how it is drawn. The constructors copy the
' definition in Setup, then resolve {Table!Column.Row} tokens, into Text for string fields or into
' Image for dynamic image fields. CalcFieldFormat then builds the StringFormat, tab stops, image
' rectangles and opacity. Before drawing, callers pass a Graphics to SetDrawArea so that string,
' line and rectangle fields get their area, which may grow and raise FieldGrew. They then read
' DrawArea with page offsets and GetFinalText for page-time tokens such as page numbers.
Imports JalleLor.Dortatro.Printing.Enum
Imports System.Text.RegularExpressions
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.IO

Namespace Printing.SubClass
Public Class PrintField
    Public Property Report As Report
    ''' <summary>
    ''' Row used for "#" row tokens and as the child row when parent relations are looked up.
    ''' </summary>
    Public Property DetailIndex As Integer = 0
    ''' <summary>
    ''' Only read by the {#GROUP!} token in GetFinalText.
    ''' </summary>
    Public Property GroupIndex As Integer = 0
    Public Property Border As Integer = 0
    Public Property HideIfEmpty As Boolean
    Public Property Conversions As New List(Of Conversion)
    Public Property CanGrow As Boolean
    ''' <summary>
    ''' Spacing between successive tab stops in string fields, also used as the loop step when
    ''' CalcFieldFormat counts them.
    ''' </summary>
    Public Property TabDistance As Integer = 75
    ''' <summary>
    ''' Held as text and converted implicitly when written to ColorMatrix.Matrix33, so it must parse
    ''' as a number; 1 leaves image alpha unchanged and 0.5 draws at half opacity.
    ''' </summary>
    Public Property Opacity As String = 1
    ''' <summary>
    ''' Only 90 and 270 change anything here, by swapping width and height in DrawArea.
    ''' </summary>
    Public Property Rotation As Double = 0
    Public Property Type As FieldType
    Public Property Justification As Justification
    Public Property VerticalAlignment As VerticalAlignment
    Public Property WordWrap As Boolean
    Public Property Width As Integer
    Public Property Height As Integer
    Public Property X As Integer
    Public Property Y As Integer
    Public Property Text As String
    Public Property ForeColor As System.Drawing.Color
    Public Property BackColor As System.Drawing.Color
    Public Property Font As System.Drawing.Font
    ''' <summary>
    ''' Owned by this field and mutated by CalcFieldFormat; SetDrawArea measures with it, so
    ''' wrapping and alignment affect the grown height.
    ''' </summary>
    Public Property StringFormat As New StringFormat
    Public Property Image As Image
    Public Property ImageLayout As ImageLayout
    Public Property ImageAttributes As New ImageAttributes
    ''' <summary>
    ''' Part of Image copied into the draw area; for the Normal layout it has the same size as the
    ''' destination, so nothing is scaled.
    ''' </summary>
    Public Property ImageSourceArea As Rectangle
    ''' <summary>
    ''' Set by CalcFieldFormat for image fields and by SetDrawArea for string, line and rectangle
    ''' fields; other types keep an empty rectangle.
    ''' </summary>
    Private Property mDrawArea As Rectangle

    Public Sub New(ByVal Field As Field, ByVal Report As Report, ByVal GroupIndex As Integer, ByVal DetailIndex As Integer)
        Me.GroupIndex = GroupIndex
        Me.DetailIndex = DetailIndex
        Me.Report = Report
        Setup(Field)
    End Sub
    ''' <summary>
    ''' Leaves GroupIndex and DetailIndex at 0, so "#" row tokens and parent lookups use the first
    ''' row.
    ''' </summary>
    Public Sub New(ByVal Field As Field, ByVal Report As Report)
        Me.Report = Report
        Setup(Field)
    End Sub

    ''' <summary>
    ''' Text, DetailIndex and Report must be set before the data lookups below, because
    ''' GetStringData and GetImageData read them.
    ''' </summary>
    Private Sub Setup(ByVal Field As Field)
        Text = Field.Text
        ForeColor = Field.ForeColor
        BackColor = Field.BackColor
        X = Field.X
        Y = Field.Y
        Border = Field.Border
        HideIfEmpty = Field.HideIfEmpty
        ' Copies each pair into a new Conversion, so editing this list later does not change the
        ' Field's list.
        For Each FieldConversion In Field.Conversions
            Conversions.Add(New Conversion(FieldConversion.OriginalValue, FieldConversion.ConvertedValue))
        Next
        CanGrow = Field.CanGrow
        TabDistance = Field.TabDistance
        Opacity = Field.Opacity
        Rotation = Field.Rotation
        Type = Field.Type
        Justification = Field.Justification
        VerticalAlignment = Field.VerticalAlignment
        WordWrap = Field.WordWrap
        Height = Field.Height
        Width = Field.Width
        Font = Field.Font
        Image = Field.Image
        ImageLayout = Field.ImageLayout

        ' Only string and dynamic image fields read the DataSet; other types keep the copied Text
        ' and Image.
        Select Case Field.Type
            Case FieldType.String
                Text = GetStringData()
            Case FieldType.DynamicImage
                Image = GetImageData()
        End Select

        ' Runs last because it needs the resolved Image, plus Type, Font and the alignment
        ' settings.
        CalcFieldFormat()
    End Sub

    ''' <summary>
    ''' Default indexed property: the offsets shift the stored area. For 90 or 270 degrees the size
    ''' is swapped to cover the rotated footprint, e.g. area (0,0,100,20) with offsets (10,5) at 90
    ''' degrees gives (10,5,20,100).
    ''' </summary>
    Default Public ReadOnly Property DrawArea(ByVal AdjustX As Integer, ByVal AdjustY As Integer) As Rectangle
        Get
            If Rotation = 270 OrElse Rotation = 90 Then
                Return New Rectangle(mDrawArea.X + AdjustX, mDrawArea.Y + AdjustY, mDrawArea.Height, mDrawArea.Width)
            Else
                Return New Rectangle(mDrawArea.X + AdjustX, mDrawArea.Y + AdjustY, mDrawArea.Width, mDrawArea.Height)
            End If
        End Get

    End Property

    ''' <summary>
    ''' Replaces each {Table!Column.Row} token with the cell value as trimmed text. On any failure
    ''' it shows an error token, or blanks all the text when HideIfEmpty is set.
    ''' </summary>
    Private Function GetStringData() As String
        Dim Data As String = Text

        ' Group 1 is the table, group 2 the column, group 3 either a row number, "#", or a
        ' relation name; only letters, digits, spaces, underscores and hyphens are accepted in
        ' each.
        For Each M As Match In Regex.Matches(Text, "(?i)[{]([\sA-Za-z0-9_-]*)[!]([\sA-Za-z0-9_-]*)[.]([0-9#a-zA-Z_]*)[}]")

            Try
                Dim rowIndex As Integer

                If M.Groups(3).Value = "#" Then
                    rowIndex = DetailIndex
                Else
                    ' Val reads leading digits, so a relation name such as "Customer" gives row 0.
                    rowIndex = Val(M.Groups(3).Value)
                End If
                Dim ParentRow As DataRow = Nothing
                Try
                    ' Group 3 is also tried as a relation name on the DetailIndex row.
                    ' GetParentRow throws when no relation has that name, and the empty Catch
                    ' turns that into Nothing, so "{Orders!Total.3}" falls through to
                    ' Orders.Rows(3).
                    ParentRow = Report.DataSet.Tables(M.Groups(1).Value).Rows(DetailIndex).GetParentRow(M.Groups(3).Value)
                Catch
                End Try
                If ParentRow IsNot Nothing Then
                    Select Case ParentRow.Table.Columns(M.Groups(2).Value).DataType
                        Case GetType(Date), GetType(DateTime)
                            ' Dates use the current culture's short date pattern "d".
                            Data = Data.Replace(M.Value, CDate(ParentRow(M.Groups(2).Value)).ToString("d").TrimEnd())
                        Case Else
                            Data = Data.Replace(M.Value, ParentRow(M.Groups(2).Value).ToString().TrimEnd())
                    End Select
                Else
                    Select Case Report.DataSet.Tables(M.Groups(1).Value).Columns(M.Groups(2).Value).DataType
                        Case GetType(Date), GetType(DateTime)
                            Data = Data.Replace(M.Value, CDate(Report.DataSet.Tables(M.Groups(1).Value).Rows(rowIndex)(M.Groups(2).Value)).ToString("d").TrimEnd())
                        Case Else
                            Data = Data.Replace(M.Value, Report.DataSet.Tables(M.Groups(1).Value).Rows(rowIndex)(M.Groups(2).Value).ToString().TrimEnd())
                    End Select
                End If


                ' Runs over the whole text after every resolved token, including literal text. It
                ' also replaces the upper-case form of each original, and later pairs see the
                ' output of earlier ones, so A>>B followed by B>>C yields C.
                For Each C As Conversion In Conversions
                    Data = Data.Replace(C.OriginalValue, C.ConvertedValue).Replace(C.OriginalValue.ToUpper, C.ConvertedValue)
                Next
            Catch ex As Exception
                ' Once blanked, later Replace calls find nothing, so the text stays empty even if
                ' later tokens would resolve.
                If HideIfEmpty Then
                    Data = ""
                Else
                    Data = Data.Replace(M.Value, "{ERROR:" & ex.Message & "}")
                End If
            End Try

        Next

        Return Data

    End Function

    ''' <summary>
    ''' Resolves print-time tokens {#NAME!arg}: the name is matched case-insensitively, and arg is
    ''' only used by #DATE as a format string. Unknown names stay as written.
    ''' </summary>
    Public ReadOnly Property GetFinalText As String
        Get
            Dim Data As String = Text

            For Each M As Match In Regex.Matches(Text, "(?i)[{]([#][\sA-Za-z0-9_-]*)[!]([\sA-Za-z0-9_-]*)[}]")
                Try
                    Select Case M.Groups(1).Value.ToUpper
                        Case "#DATE"
                            Data = Data.Replace(M.Value, Now.ToString(M.Groups(2).Value))
                        Case "#PAGE"
                            ' A nested report takes page number and count from its Parent, so it
                            ' shows the outer report's numbering.
                            Data = Data.Replace(M.Value, If(Report.Parent IsNot Nothing, Report.Parent.PrinterProperties.PageNumber, Report.PrinterProperties.PageNumber))
                        Case "#PAGECOUNT"
                            Data = Data.Replace(M.Value, If(Report.Parent IsNot Nothing, Report.Parent.PrintPages.Count, Report.PrintPages.Count))
                        Case "#GROUP"
                            Data = Data.Replace(M.Value, GroupIndex)
                        Case "#DETAIL"
                            Data = Data.Replace(M.Value, DetailIndex)
                    End Select
                Catch ex As Exception
                    If HideIfEmpty Then
                        Data = ""
                    Else
                        Data = Data.Replace(M.Value, "{ERROR:" & ex.Message & "}")
                    End If
                End Try


            Next

            Return Data
        End Get
    End Property

    ''' <summary>
    ''' Uses the same token syntax as GetStringData and returns a Bitmap decoded from the byte array
    ''' of the first token that resolves. If none do, it renders the leftover text, with error
    ''' tokens or blank, in black onto a Width by Height bitmap.
    ''' </summary>
    Private Function GetImageData() As Image
        Dim Data As String = Text

        For Each m As Match In Regex.Matches(Text, "(?i)[{]([\sA-Za-z0-9_-]*)[!]([\sA-Za-z0-9_-]*)[.]([0-9#a-zA-Z_]*)[}]")
            Try
                Dim rowIndex As Integer
                If m.Groups(3).Value = "#" Then
                    rowIndex = DetailIndex
                Else
                    rowIndex = Val(m.Groups(3).Value)
                End If
                Dim Dat() As Byte
                Dim ParentRow As DataRow = Nothing
                Try
                    ParentRow = Report.DataSet.Tables(m.Groups(1).Value).Rows(DetailIndex).GetParentRow(m.Groups(3).Value)
                Catch
                End Try
                If ParentRow IsNot Nothing Then
                    Dat = CType(ParentRow(m.Groups(2).Value), Byte())
                Else
                    Dat = CType(Report.DataSet.Tables(m.Groups(1).Value).Rows(rowIndex)(m.Groups(2).Value), Byte())
                End If

                ' Returning here skips any later tokens and the fallback bitmap.
                Return New Bitmap(New MemoryStream(Dat))
            Catch ex As Exception
                If HideIfEmpty Then
                    Data = ""
                Else
                    Data = Data.Replace(m.Value, "{ERROR:" & ex.Message & "}")
                End If
            End Try
        Next


        ' New Bitmap throws when Width or Height is zero, and that error is not caught here.
        Dim ImageBmp As New Bitmap(Width, Height)
        Dim gr As Graphics = Graphics.FromImage(ImageBmp)
        gr.DrawString(Data, Font, Brushes.Black, 0, 0)

        Return ImageBmp
    End Function

    ''' <summary>
    ''' Needs a Graphics because text size depends on the output device. When CanGrow, it measures
    ''' at the field width with a font one point larger; if that is taller than Height, only the
    ''' height grows, e.g. 20 to 48 for a measured 47.6.
    ''' </summary>
    Public Sub SetDrawArea(ByVal Graphics As Graphics)
        Select Case Type
            Case FieldType.String, FieldType.HLine, FieldType.Rectangle
                mDrawArea = New Rectangle(X, Y, Width, Height)

                If CanGrow Then
                    ' The font one point larger gives a margin over the size actually drawn.
                    Dim LargeSize As SizeF = Graphics.MeasureString(Text, New System.Drawing.Font(Font.FontFamily, Font.Size + 1, Font.Style), Width, StringFormat)

                    If LargeSize.Height > Height Then
                        mDrawArea = New Rectangle(X, Y, Width, LargeSize.Height)
                        ' Only place FieldGrew is raised; subscribers receive this field with its
                        ' new area already set.
                        RaiseEvent FieldGrew(Me)
                    End If
                End If
        End Select
    End Sub
    Private Sub CalcFieldFormat()
        Dim DrawX As Single
        Dim DrawY As Single
        Dim WidthDiff As Single
        Dim HeightDiff As Single
        Dim MoveOn As Boolean = True
        Select Case Type
            Case FieldType.String
                Select Case WordWrap
                    Case True
                        If True = MoveOn Then
                            ' Clears only the NoWrap bit and keeps any other flags.
                            StringFormat.FormatFlags = (StringFormat.FormatFlags And (Not StringFormatFlags.NoWrap))
                        End If
                    Case Else
                        StringFormat.FormatFlags = StringFormat.FormatFlags Or StringFormatFlags.NoWrap
                End Select

                ' Left, or any other value, keeps the default Near alignment.
                Select Case Justification
                    Case [Enum].Justification.Right
                        StringFormat.Alignment = StringAlignment.Far
                    Case [Enum].Justification.Center
                        StringFormat.Alignment = StringAlignment.Center
                    Case Else

                End Select

                ' Top keeps the default Near line alignment.
                Select Case VerticalAlignment
                    Case [Enum].VerticalAlignment.Middle
                        StringFormat.LineAlignment = StringAlignment.Center
                    Case [Enum].VerticalAlignment.Bottom
                        StringFormat.LineAlignment = StringAlignment.Far
                    Case Else

                End Select

                ' The array starts with one stop and gains one per loop step from 0 to the page
                ' width. For width 300 and distance 75 the loop runs five times, giving six stops
                ' each 75 after the previous, since SetTabStops treats every entry as relative to
                ' the one before.
                Dim Tabs(0) As Single
                Tabs(0) = TabDistance
                For X As Integer = 0 To Report.PrinterProperties.PageWidth Step TabDistance
                    ReDim Preserve Tabs(Tabs.Count)
                    Tabs(Tabs.Count - 1) = TabDistance
                Next
                StringFormat.SetTabStops(0.0F, Tabs)

            ' Normal layout: when the image is larger than the field, DrawX and DrawY pick a crop
            ' offset in the source. When it is smaller, WidthDiff and HeightDiff move the
            ' destination. For example, field 100 and image 160 centred gives DrawX 30; image 60
            ' right-justified gives WidthDiff 40.
            Case FieldType.DynamicImage, FieldType.StaticImage
                If Image IsNot Nothing Then
                    Select Case ImageLayout
                        Case [Enum].ImageLayout.Normal
                            If Width < Image.Width Then
                                Select Case Justification
                                    Case [Enum].Justification.Left
                                    Case [Enum].Justification.Right
                                        DrawX = Image.Width - Width
                                    Case [Enum].Justification.Center
                                        DrawX = (Image.Width - Width) / 2
                                End Select
                            Else
                                Select Case Justification
                                    Case [Enum].Justification.Right
                                        WidthDiff = Width - Image.Width
                                    Case [Enum].Justification.Center
                                        WidthDiff = (Width - Image.Width) / 2
                                    Case [Enum].Justification.Left
                                End Select
                            End If

                            If Height < Image.Height Then
                                Select Case VerticalAlignment
                                    Case [Enum].VerticalAlignment.Top
                                    Case [Enum].VerticalAlignment.Bottom
                                        DrawY = Image.Height - Height
                                    Case [Enum].VerticalAlignment.Middle
                                        DrawY = (Image.Height - Height) / 2
                                End Select
                            Else
                                Select Case VerticalAlignment
                                    Case [Enum].VerticalAlignment.Bottom
                                        HeightDiff = Height - Image.Height
                                    Case [Enum].VerticalAlignment.Middle
                                        HeightDiff = (Height - Image.Height) / 2
                                    Case [Enum].VerticalAlignment.Top
                                End Select
                            End If

                            ' A smaller image is moved by WidthDiff and HeightDiff, and the area
                            ' ends at the field's right and bottom edges.
                            mDrawArea = New Rectangle(CInt(X + WidthDiff), CInt(Y + HeightDiff), Width - CInt(WidthDiff), Height - CInt(HeightDiff))
                            ' Source size equals destination size, so a larger image is cropped,
                            ' not scaled.
                            ImageSourceArea = New Rectangle(CInt(DrawX), CInt(DrawY), Width - CInt(WidthDiff), Height - CInt(HeightDiff))
                        ' Stretch maps the whole image onto the field box and can distort the
                        ' aspect ratio.
                        Case [Enum].ImageLayout.Stretch
                            mDrawArea = New Rectangle(X, Y, Width, Height)
                            ImageSourceArea = New Rectangle(0, 0, Image.Width, Image.Height)
                        ' The smaller scale ratio limits the size. For a 200x100 field and a
                        ' 400x400 image, 0.25 < 0.5, so the image is drawn 100x100 and centring
                        ' gives WidthDiff 50.
                        Case [Enum].ImageLayout.KeepAspectRatio
                            If Height / Image.Height < Width / Image.Width Then
                                Select Case Justification
                                    Case [Enum].Justification.Right
                                        WidthDiff = Width - CSng(Image.Width * (Height / Image.Height))
                                    Case [Enum].Justification.Center
                                        WidthDiff = (Width - CSng(Image.Width * (Height / Image.Height))) / 2
                                    Case [Enum].Justification.Left
                                End Select
                                mDrawArea = New Rectangle(CInt(X + WidthDiff), CInt(Y + HeightDiff), CInt(CSng(Image.Width * (Height / Image.Height))), Height)
                                ImageSourceArea = New Rectangle(0, 0, Image.Width, Image.Height)
                            Else
                                Select Case VerticalAlignment
                                    Case [Enum].VerticalAlignment.Bottom
                                        HeightDiff = Height - CSng(Image.Height * (Width / Image.Width))
                                    Case [Enum].VerticalAlignment.Middle
                                        HeightDiff = (Height - CSng(Image.Height * (Width / Image.Width))) / 2
                                    Case [Enum].VerticalAlignment.Top
                                End Select
                                mDrawArea = New Rectangle(CInt(X + WidthDiff), CInt(Y + HeightDiff), Width, CInt(CSng(Image.Height * (Width / Image.Width))))
                                ImageSourceArea = New Rectangle(0, 0, Image.Width, Image.Height)
                            End If
                    End Select

                    ' Matrix33 scales the alpha channel when the image is drawn with
                    ' ImageAttributes.
                    Dim CM As New ColorMatrix
                    CM.Matrix33 = Opacity
                    ImageAttributes.SetColorMatrix(CM, ColorMatrixFlag.[Default])
                Else
                    ' With no image and HideIfEmpty off, it builds a placeholder of the field size
                    ' with a black border, a red square and a centred "?", always fully opaque.
                    ' With HideIfEmpty on, both rectangles stay empty.
                    If HideIfEmpty = False Then
                        mDrawArea = New Rectangle(X, Y, Width, Height)
                        ImageSourceArea = New Rectangle(0, 0, Width, Height)
                        Dim CM As New ColorMatrix
                        CM.Matrix33 = 1
                        ImageAttributes.SetColorMatrix(CM, ColorMatrixFlag.[Default])

                        Image = New Bitmap(Width, Height)
                        Using ImageGraphic As Graphics = Graphics.FromImage(Image)
                            Dim p As New Pen(Brushes.Red, 2)
                            With ImageGraphic
                                .DrawRectangle(Pens.Black, 1, 1, Image.Width - 2, Image.Height - 2)
                                .DrawRectangle(p, CSng(Image.Width / 2) - 10, CSng(Image.Height / 2) - 10, 20, 20)
                                Dim NothingStringFormat As New StringFormat
                                NothingStringFormat.LineAlignment = StringAlignment.Center
                                NothingStringFormat.Alignment = StringAlignment.Center
                                .DrawString("?", Font, Brushes.Red, (Image.Width / 2), (Image.Height / 2), NothingStringFormat)
                            End With
                        End Using
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Returns the text after DataSet tokens are resolved, but before the page-time tokens that
    ''' GetFinalText handles.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Text
    End Function
    ''' <summary>
    ''' One text substitution pair applied by GetStringData; ToString shows it as
    ''' "original&gt;&gt;converted".
    ''' </summary>
    Public Class Conversion
        Public Property OriginalValue As String
        Public Property ConvertedValue As String
        Public Sub New(ByVal OriginalValue As String, ByVal ConvertedValue As String)
            Me.OriginalValue = OriginalValue
            Me.ConvertedValue = ConvertedValue
        End Sub
        Public Overrides Function ToString() As String
            Return OriginalValue & ">>" & ConvertedValue
        End Function
    End Class
    Public Event FieldGrew(ByVal Field As PrintField)
End Class
End Namespace
