Imports System.ComponentModel
Imports System.Reflection
Imports JalleLor.Dortatro.Printing

''' <summary>The report designer control and its field editor, and the numeric text box.</summary>
Public Class DesignTests

    <Fact>
    Public Sub DesignShowsReportAddsAndMovesAField()
        Using form As New Form With {.Width = 1000, .Height = 1200}
            Dim design As Design = ShowDesign(form)
            ' The sample report yields 9 design fields, and the field counts later in this test
            ' build on that 9.
            Assert.Equal(9, design.Fields.Count)
            ' The page header title sits at its absolute page y again.
            Assert.Contains(design.Fields, Function(f) f.Text = "Inventory list" AndAlso f.Top = 90)

            ' AddField only creates the design field. PlaceFieldInSection then files its report
            ' field by Top, and at 95 that is the page header, where the next line finds it.
            Dim field = design.AddField("{Data!Qty.#}")
            field.Top = 95
            field.PlaceFieldInSection()
            Dim added = design.Report.PageHeader.Fields.Single(Function(f) f.Text = "{Data!Qty.#}")

            ' Dragging it 60 down drops it into the group's first detail (130 + 25).
            Raise(field, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            ' A press at y 5 followed by a move to y 65 is a 60-pixel drag, so Top goes from 95 to
            ' 155. That is the first detail's top of 130 + 25, and the report field leaves the
            ' header for that detail.
            Raise(field, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 5, 65, 0))
            Raise(field, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 65, 0))
            Assert.Equal(155, field.Top)
            Dim detail = design.Report.PageBody.Groups(0).Details(0)
            Assert.Contains(added, detail.Fields)
            Assert.DoesNotContain(added, design.Report.PageHeader.Fields)
            ' Y counts from the top of the owning detail, so a field at the detail's very top
            ' reads 0 while its design Top reads 155.
            Assert.Equal(0, added.Y)

            ' Properties are read through TypeDescriptor, as the PropertyGrid does, so the check
            ' covers what the grid offers: CanGrow and HideIfEmpty appear and Dock does not.
            Using grid As New PropertyGrid With {.SelectedObject = field}
                form.Controls.Add(grid)
                Dim names = TypeDescriptor.GetProperties(field).Cast(Of PropertyDescriptor).Select(Function(p) p.Name).ToList()
                Assert.Contains("CanGrow", names)
                Assert.Contains("HideIfEmpty", names)
                Assert.DoesNotContain("Dock", names)
                ' Setting CanGrow through its descriptor on the design field must carry through to
                ' the report field held in added.
                TypeDescriptor.GetProperties(field)("CanGrow").SetValue(field, True)
                Assert.True(added.CanGrow)
            End Using

            ' Ctrl+C and Ctrl+V paste a copy of the current field, of its type.
            field.Type = [Enum].FieldType.HLine
            ' Copy and paste act on CurrentField, so it is set before the keys are raised.
            design.CurrentField = field
            Dim Lines As Integer = design.Fields.Where(Function(f) f.Type = [Enum].FieldType.HLine).Count()
            Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.C))
            Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.V))
            ' The 9 sample fields plus the added one make 10, and one paste makes 11. The HLine
            ' count rises by one because the paste takes the copied field's type.
            Assert.Equal(11, design.Fields.Count)
            Assert.Equal(Lines + 1, design.Fields.Where(Function(f) f.Type = [Enum].FieldType.HLine).Count())

            ' A pasted image is the paste's own: deleting the paste leaves the original whole.
            field.Image = New Bitmap(20, 10)
            ' The paste is then found as the single StaticImage field other than the original.
            Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.C))
            Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.V))
            Dim pasted = design.Fields.Single(Function(f) f IsNot field AndAlso f.Type = [Enum].FieldType.StaticImage)
            For Each f In design.Fields
                ' Only the paste is left selected, so Delete removes that one field. The count
                ' drops by one and the original's 20-pixel image can still be read.
                f.Selected = f Is pasted
            Next
            design.CurrentField = pasted
            Dim Count As Integer = design.Fields.Count
            Raise(pasted, "OnKeyUp", New KeyEventArgs(Keys.Delete))
            Assert.Equal(Count - 1, design.Fields.Count)
            Assert.Equal(20, field.Image.Width)
            ' Nor does the deleted field paint its disposed image.
            Dim Caught As Exception = Nothing
            ' Exceptions thrown on the UI thread while painting go to Application.ThreadException.
            ' About a second of DoEvents in 50 ms steps lets pending paints run before the handler
            ' is removed and Caught is checked.
            Dim OnError As New Threading.ThreadExceptionEventHandler(Sub(s, ev) Caught = ev.Exception)
            AddHandler Application.ThreadException, OnError
            For I As Integer = 1 To 20
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Next
            RemoveHandler Application.ThreadException, OnError
            Assert.Null(Caught)

            ' A field loaded with word wrap on is drawn wrapped.
            Dim title = design.Report.PageHeader.Fields.Single(Function(f) f.Text = "Inventory list")
            ' The report field is changed first. ResetDesignFields then rebuilds the design fields
            ' from the report, so wrapped is a new field loaded with WordWrap on at 60 x 60.
            title.Text = "Inventory list of every depot" : title.WordWrap = True : title.Width = 60 : title.Height = 60
            design.ResetDesignFields()
            Dim wrapped = design.Fields.Single(Function(f) f.Text = title.Text)
            Using picture As New Bitmap(60, 60), canvas = Graphics.FromImage(picture)
                canvas.Clear(Color.White)
                Raise(wrapped, "OnPaint", New PaintEventArgs(canvas, New Rectangle(0, 0, 60, 60)))
                ' OnPaint draws directly into a white 60 x 60 bitmap. Any pixel with red below 128
                ' in rows 20 to 55 and columns 3 to 56 counts as ink from the wrapped lines.
                Assert.Contains(Enumerable.Range(20, 36), Function(y) Enumerable.Range(3, 54).Any(Function(x) picture.GetPixel(x, y).R < 128))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MovingSeveralFieldsRefilesEachOne()
        Using form As New Form With {.Width = 1000, .Height = 1200}
            Dim design As Design = ShowDesign(form)
            Dim a = design.AddField("A"), b = design.AddField("B")
            ' Both fields are placed at Top 95 in the page header at different Left values. Both
            ' are selected so that a drag on A moves the whole selection.
            a.Top = 95 : a.Left = 400 : a.PlaceFieldInSection()
            b.Top = 95 : b.Left = 550 : b.PlaceFieldInSection()
            Dim other = design.Report.PageHeader.Fields.Single(Function(f) f.Text = "B")
            For Each f In design.Fields
                f.Selected = f Is a OrElse f Is b
            Next

            ' Dragging A 60 down takes B with it into the group's first detail.
            Raise(a, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Raise(a, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 5, 65, 0))
            Raise(a, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 65, 0))
            ' B is not the dragged field, yet it also moves 60 to 155 and is refiled into the
            ' first detail.
            Assert.Equal(155, b.Top)
            Assert.Contains(other, design.Report.PageBody.Groups(0).Details(0).Fields)
            Assert.DoesNotContain(other, design.Report.PageHeader.Fields)

            ' The down arrow on A moves B a pixel within that detail too.
            Raise(a, "OnKeyDown", New KeyEventArgs(Keys.Down))
            ' The arrow key moves the selection one pixel, so B's Y inside the detail goes from 0
            ' to 1 and its Top from 155 to 156.
            Assert.Equal(1, other.Y)

            ' Spacing them asks for the pixels; a cancel leaves them where they are.
            Dim Vertically = CType(GetType(DesignField).GetProperty("VerticallyToolStripMenuItem", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(a), ToolStripMenuItem)
            Dim Cancel As New Timer With {.Interval = 200}
            AddHandler Cancel.Tick, Sub()
                                        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                            If Open.Text = "Pixel Spacing" Then Open.Close()
                                        Next
                                    End Sub
            Cancel.Start()
            Vertically.PerformClick()
            Cancel.Stop()
            ' Both tops stay at 156, which is the 155 after the drag plus the one-pixel arrow
            ' move.
            Assert.Equal({156, 156}, {a.Top, b.Top})
        End Using
    End Sub

    <Fact>
    Public Sub DraggingTheTopMarginMovesTheFieldsBelowIt()
        Using form As New Form With {.Width = 1000, .Height = 1200}
            Dim design As Design = ShowDesign(form)
            ' The private mMode field is set by reflection to MoveTopMargin, so a single mouse
            ' move acts as a margin drag.
            GetType(Design).GetField("mMode", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(design, [Enum].DesignMode.MoveTopMargin)
            Raise(design, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 400, 70, 0))
            Assert.Equal(70, design.Report.TopMargin)
            ' The fields below the margin move with it: the title goes from 90 to 110 and the
            ' group from 130 to 150, both by 20.
            Assert.Equal(110, design.Fields.Single(Function(f) f.Text = "Inventory list").Top)
            Assert.Equal(150, design.Report.PageBody.Groups(0).Top)
        End Using
    End Sub

    <Fact>
    Public Sub ValidationTextBoxKeepsOnlyNumbers()
        ' Each Text assignment is checked as it lands. A letter is dropped and 12 kept, a lone
        ' point or minus is kept, an empty text becomes 0, and with NumericalOnly off any text is
        ' kept.
        Using box As New JalleLor.Dortatro.Control.ValidationTextBox With {.NumericalOnly = True}
            box.Text = "12"
            box.Text &= "a"
            Assert.Equal("12", box.Text)
            box.Text &= "."
            Assert.Equal("12.", box.Text)
            box.Text = ""
            Assert.Equal("0", box.Text)
            box.Text = "-"
            Assert.Equal("-", box.Text)
            box.NumericalOnly = False
            box.Text = "abc"
            Assert.Equal("abc", box.Text)
        End Using
    End Sub

    ''' <summary>The sample report in a designer of 850 x 1100, shown on the form.</summary>
    Private Shared Function ShowDesign(form As Form) As Design
        ' The Report is set before the control joins the form. ResetDesignFields runs after Show,
        ' once the displayed size is set, and builds the fields each test reads.
        Dim design As New Design With {.Report = ReportSample.Load(ReportSample.MainScript)}
        form.Controls.Add(design)
        design.DisplayedWidth = 850
        design.DisplayedHeight = 1100
        form.Show()
        design.ResetDesignFields()
        Return design
    End Function

    Private Shared Sub Raise(target As Object, name As String, e As EventArgs)
        ' The protected On handlers are invoked by reflection, so mouse, key and paint input reach
        ' the control without window messages. The name must match one non-public instance method
        ' on the target's runtime type.
        target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

End Class
