Imports System.ComponentModel
Imports System.Reflection
Imports JalleLor.Dortatro.Printing

''' <summary>The report designer control and its field editor, and the numeric text box.</summary>
Public Class DesignTests

    <Fact>
    Public Sub DesignShowsReportAddsAndMovesAField()
        Using form As New Form With {.Width = 1000, .Height = 1200}
            Dim design As New Design With {.Report = ReportSample.Load(ReportSample.MainScript)}
            form.Controls.Add(design)
            design.DisplayedWidth = 850
            design.DisplayedHeight = 1100
            form.Show()
            design.ResetDesignFields()
            Assert.Equal(9, design.Fields.Count)
            ' The page header title sits at its absolute page y again.
            Assert.Contains(design.Fields, Function(f) f.Text = "Inventory list" AndAlso f.Top = 90)

            Dim field = design.AddField("{Data!Qty.#}")
            field.Top = 95
            field.PlaceFieldInSection()
            Dim added = design.Report.PageHeader.Fields.Single(Function(f) f.Text = "{Data!Qty.#}")

            ' Dragging it 60 down drops it into the group's first detail (130 + 25).
            Raise(field, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Raise(field, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 5, 65, 0))
            Raise(field, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 65, 0))
            Assert.Equal(155, field.Top)
            Dim detail = design.Report.PageBody.Groups(0).Details(0)
            Assert.Contains(added, detail.Fields)
            Assert.DoesNotContain(added, design.Report.PageHeader.Fields)
            Assert.Equal(0, added.Y)

            Using grid As New PropertyGrid With {.SelectedObject = field}
                form.Controls.Add(grid)
                Dim names = TypeDescriptor.GetProperties(field).Cast(Of PropertyDescriptor).Select(Function(p) p.Name).ToList()
                Assert.Contains("CanGrow", names)
                Assert.Contains("HideIfEmpty", names)
                Assert.DoesNotContain("Dock", names)
                TypeDescriptor.GetProperties(field)("CanGrow").SetValue(field, True)
                Assert.True(added.CanGrow)
            End Using

            ' Ctrl+C and Ctrl+V paste a copy of the current field, of its type.
            field.Type = [Enum].FieldType.HLine
            design.CurrentField = field
            Dim Lines As Integer = design.Fields.Where(Function(f) f.Type = [Enum].FieldType.HLine).Count()
            Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.C))
            Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.V))
            Assert.Equal(11, design.Fields.Count)
            Assert.Equal(Lines + 1, design.Fields.Where(Function(f) f.Type = [Enum].FieldType.HLine).Count())
        End Using
    End Sub

    <Fact>
    Public Sub DraggingTheTopMarginMovesTheFieldsBelowIt()
        Using form As New Form With {.Width = 1000, .Height = 1200}
            Dim design As New Design With {.Report = ReportSample.Load(ReportSample.MainScript)}
            form.Controls.Add(design)
            design.DisplayedWidth = 850
            design.DisplayedHeight = 1100
            form.Show()
            design.ResetDesignFields()
            GetType(Design).GetField("mMode", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(design, [Enum].DesignMode.MoveTopMargin)
            Raise(design, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 400, 70, 0))
            Assert.Equal(70, design.Report.TopMargin)
            Assert.Equal(110, design.Fields.Single(Function(f) f.Text = "Inventory list").Top)
            Assert.Equal(150, design.Report.PageBody.Groups(0).Top)
        End Using
    End Sub

    <Fact>
    Public Sub ValidationTextBoxKeepsOnlyNumbers()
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

    Private Shared Sub Raise(target As Object, name As String, e As EventArgs)
        target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

End Class
