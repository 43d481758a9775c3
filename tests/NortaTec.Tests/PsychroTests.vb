''' <summary>
''' File > Psychrometric Chart after a run: the state points of the process chosen, worked out by
''' MelneNia and drawn on the chart (points red, process lines blue).
''' </summary>
Public Class PsychrometricChartJobs

    ''' <summary>
    ''' After a cooling run (sea level, 80/67 °F in, 55/54 °F out, the SCFM given) the chart form
    ''' opens from the menu: the process is picked, fill sets the point boxes, Display charts them.
    ''' </summary>
    Private Shared Sub Display(scfm As Single, process As Integer, fill As Action(Of frmPsychometric), check As Action(Of frmPsychometricChart))
        StartFresh()
        Run(Sub()
                ACD.ALTD = 0
                ACD.SCFM = scfm
                ACD.EDB = 80 : ACD.EWB = 67
                ACD.LDB = 55 : ACD.LWB = 54
                Main.mnuPsychometricChart.Enabled = True
            End Sub)
        Answer(Sub() Main.mnuPsychometricChart.PerformClick(),
               Sub(form As Form)
                   Dim psych As frmPsychometric = Assert.IsType(Of frmPsychometric)(form)
                   psych.cboProcessType.SelectedIndex = process
                   fill(psych)
                   psych.cmdDisplay.PerformClick()
                   psych.cmdReturn.PerformClick()
               End Sub,
               Sub(form As Form)
                   check(Assert.IsType(Of frmPsychometricChart)(form))
                   form.Close()
               End Sub)
    End Sub

    Private Shared Function Point(chart As frmPsychometricChart, row As Integer) As Drawing.PointF
        Return chart.ChartPoint(CDbl(chart.grdPoints.Rows(row).Cells(2).Value), CDbl(chart.grdPoints.Rows(row).Cells(4).Value))
    End Function

    Private Shared Function Colour(chart As frmPsychometricChart, at As Drawing.PointF) As Integer
        Return CType(chart.picChart.Image, Drawing.Bitmap).GetPixel(CInt(at.X), CInt(at.Y)).ToArgb
    End Function

    Private Shared Function Middle(a As Drawing.PointF, b As Drawing.PointF) As Drawing.PointF
        Return New Drawing.PointF((a.X + b.X) / 2, (a.Y + b.Y) / 2)
    End Function

    <Fact>
    Public Sub TheChartShowsTheCoolingOnlyPoints()
        Display(10000, 0, Sub(psych) Assert.False(psych.Frame1.Visible),
                Sub(chart)
                    Dim rows As DataGridViewRowCollection = chart.grdPoints.Rows
                    Assert.Equal({"ENT", "LVG"}, rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                    Assert.Equal({80.0, 67.0, 55.0, 54.0}, {rows(0).Cells(2).Value, rows(0).Cells(3).Value, rows(1).Cells(2).Value, rows(1).Cells(3).Value})
                    ' 80/67 °F at sea level: 78.6 grains per pound, 31.5 Btu/lb, 51 % RH.
                    Assert.InRange(CDbl(rows(0).Cells(4).Value), 78.0, 79.0)
                    Assert.InRange(CDbl(rows(0).Cells(6).Value), 31.3, 31.7)
                    Assert.InRange(CDbl(rows(0).Cells(5).Value), 50.0, 52.0)
                    Assert.Equal(10000.0, rows(1).Cells(7).Value)
                    Assert.Equal(Drawing.Color.Red.ToArgb, Colour(chart, Point(chart, 0)))
                    Assert.Equal(Drawing.Color.Red.ToArgb, Colour(chart, Point(chart, 1)))
                    Assert.Equal(Drawing.Color.Blue.ToArgb, Colour(chart, Middle(Point(chart, 0), Point(chart, 1))))
                End Sub)
    End Sub

    <Fact>
    Public Sub TheChartShowsTheCoolingWithMixingPoints()
        Display(30000, 1,
                Sub(psych)
                    Assert.True(psych.Frame1.Visible)
                    ' The airflow splits in two halves of the run's 30000 SCFM.
                    Assert.Equal({"15000", "15000"}, {psych._txtPointCFM_0.Text, psych._txtPointCFM_1.Text})
                    psych._txtPointDryBulb_0.Text = "95" : psych._txtPointWetBulb_0.Text = "78" : psych._txtPointCFM_0.Text = "10000"
                    psych._txtPointDryBulb_1.Text = "75" : psych._txtPointWetBulb_1.Text = "62.5" : psych._txtPointCFM_1.Text = "20000"
                End Sub,
                Sub(chart)
                    Dim rows As DataGridViewRowCollection = chart.grdPoints.Rows
                    Assert.Equal({"O/A", "R/A", "MIX", "LVG"}, rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                    ' Each stream keeps its own wet bulb and airflow.
                    Assert.Equal({78.0, 62.5}, {rows(0).Cells(3).Value, rows(1).Cells(3).Value})
                    Assert.Equal({10000.0, 20000.0, 30000.0, 30000.0}, rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(7).Value))
                    ' Mixed air: moisture by airflow, 1 part outside to 2 parts return.
                    Assert.Equal((CDbl(rows(0).Cells(4).Value) + 2 * CDbl(rows(1).Cells(4).Value)) / 3, CDbl(rows(2).Cells(4).Value), 6)
                    Assert.InRange(CDbl(rows(2).Cells(2).Value), 81.5, 81.9)
                    Assert.Equal({55.0, 54.0}, {rows(3).Cells(2).Value, rows(3).Cells(3).Value})
                    For row As Integer = 0 To 3
                        Assert.Equal(Drawing.Color.Red.ToArgb, Colour(chart, Point(chart, row)))
                    Next
                    ' The mixing line between the streams and the coil line from the mixed point.
                    Assert.Equal(Drawing.Color.Blue.ToArgb, Colour(chart, Middle(Point(chart, 0), Point(chart, 2))))
                    Assert.Equal(Drawing.Color.Blue.ToArgb, Colour(chart, Middle(Point(chart, 2), Point(chart, 3))))
                End Sub)
    End Sub

End Class
