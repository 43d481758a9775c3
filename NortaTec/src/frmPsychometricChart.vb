''' <summary>
''' The psychrometric chart of the state points frmPsychometric collects: the saturation curve,
''' the process lines and the points, and below it a table of each point's properties as MelneNia
''' gives them. Dry bulb runs 30-120 °F across, the humidity ratio 0-210 grains per pound up.
''' </summary>
Friend Class frmPsychometricChart
    Inherits System.Windows.Forms.Form

    Private Const MinDryBulb As Integer = 30
    Private Const MaxDryBulb As Integer = 120
    Private Const MaxGrains As Integer = 210
    Private Const PlotLeft As Integer = 50
    Private Const PlotTop As Integer = 20
    Private Const PlotWidth As Integer = 540
    Private Const PlotHeight As Integer = 360

    Friend picChart As New PictureBox
    Friend grdPoints As New DataGridView

    ''' <summary>
    ''' Works out every point in the order given (mixed and coil points refer back to earlier
    ''' points by their position, from 0) and draws the chart. Altitude is in feet.
    ''' </summary>
    Public Sub New(ByVal points As Collection, ByVal altitude As Double)
        Dim psych As Object = Activator.CreateInstance(Reflection.Assembly.LoadFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MelneNia.dll")).GetType("MelneNia.clsMelneNia"))
        Dim count As Integer = points.Count
        Dim dryBulb(count - 1), wetBulb(count - 1), grains(count - 1), enthalpy(count - 1), airflow(count - 1) As Double

        Text = "Psychrometric Chart"
        Dim headers As String() = {"Point", "Process", "DB °F", "WB °F", "W gr/lb", "RH %", "h Btu/lb", "CFM"}
        Dim formats As String() = {"", "", "0.0", "0.0", "0.0", "0", "0.00", "0"}
        For i As Integer = 0 To headers.Length - 1
            grdPoints.Columns.Add(headers(i), headers(i))
            grdPoints.Columns(i).DefaultCellStyle.Format = formats(i)
        Next

        For i As Integer = 0 To count - 1
            Dim point As PsychStore = points(i + 1)
            With point
                If .PointProcessName = "Air Mixing" Then
                    ' Standard air: the two streams mix in proportion to their airflow.
                    Dim first As Integer = .PointStartPointNumber
                    Dim second As Integer = .PointSecondPointNumberMIXONLY
                    airflow(i) = airflow(first) + airflow(second)
                    grains(i) = (grains(first) * airflow(first) + grains(second) * airflow(second)) / airflow(i)
                    enthalpy(i) = (enthalpy(first) * airflow(first) + enthalpy(second) * airflow(second)) / airflow(i)
                    dryBulb(i) = psych.HDDryBulb_HR_E(grains(i), enthalpy(i), altitude)
                    wetBulb(i) = psych.HDWetBulb(dryBulb(i), grains(i), altitude)
                Else
                    dryBulb(i) = .PointDryBulb
                    wetBulb(i) = .PointWaterVariableValue
                    grains(i) = psych.HDHumidityRatio_DB_WB(dryBulb(i), wetBulb(i), altitude)
                    enthalpy(i) = psych.HDEnthalpy(dryBulb(i), grains(i), altitude)
                    ' A coil point without airflow carries the air of the point it starts from.
                    airflow(i) = If(.PointAirflow > 0, .PointAirflow, airflow(.PointStartPointNumber))
                End If
                grdPoints.Rows.Add(.PointLabel, .PointProcessName, dryBulb(i), wetBulb(i), grains(i), psych.HDRelativeHumidity(dryBulb(i), grains(i), altitude), enthalpy(i), airflow(i))
            End With
        Next

        Dim chart As New Bitmap(PlotLeft + PlotWidth + 20, PlotTop + PlotHeight + 40)
        Using g As Graphics = Graphics.FromImage(chart), processPen As New Pen(Color.Blue, 2), saturationPen As New Pen(Color.Green, 2)
            g.Clear(Color.White)
            For t As Integer = MinDryBulb To MaxDryBulb Step 10
                g.DrawLine(Pens.LightGray, ChartPoint(t, 0), ChartPoint(t, MaxGrains))
                g.DrawString(CStr(t), Font, Brushes.Black, ChartPoint(t, 0).X - 8, PlotTop + PlotHeight + 4)
            Next
            For w As Integer = 0 To MaxGrains Step 30
                g.DrawLine(Pens.LightGray, ChartPoint(MinDryBulb, w), ChartPoint(MaxDryBulb, w))
                g.DrawString(CStr(w), Font, Brushes.Black, 10, ChartPoint(MinDryBulb, w).Y - 7)
            Next
            g.DrawRectangle(Pens.Black, PlotLeft, PlotTop, PlotWidth, PlotHeight)
            g.DrawString("Dry bulb °F", Font, Brushes.Black, PlotLeft + PlotWidth \ 2 - 30, PlotTop + PlotHeight + 20)
            g.DrawString("W gr/lb", Font, Brushes.Black, PlotLeft + 4, 2)

            ' The saturation curve, up to where it leaves the top of the chart.
            Dim curve As New List(Of PointF)
            For t As Integer = MinDryBulb To MaxDryBulb
                Dim saturated As Double = psych.HDSATHumidityRatio(CDbl(t), altitude)
                If saturated > MaxGrains Then Exit For
                curve.Add(ChartPoint(t, saturated))
            Next
            g.DrawLines(saturationPen, curve.ToArray)

            ' A coil's line runs from the point it starts from, a mixing line between its streams.
            For i As Integer = 0 To count - 1
                Dim point As PsychStore = points(i + 1)
                Select Case point.PointProcessName
                    Case "Cooling Coil"
                        g.DrawLine(processPen, ChartPoint(dryBulb(point.PointStartPointNumber), grains(point.PointStartPointNumber)), ChartPoint(dryBulb(i), grains(i)))
                    Case "Air Mixing"
                        g.DrawLine(processPen, ChartPoint(dryBulb(point.PointStartPointNumber), grains(point.PointStartPointNumber)), ChartPoint(dryBulb(point.PointSecondPointNumberMIXONLY), grains(point.PointSecondPointNumberMIXONLY)))
                End Select
            Next
            For i As Integer = 0 To count - 1
                Dim at As PointF = ChartPoint(dryBulb(i), grains(i))
                g.FillEllipse(Brushes.Red, at.X - 4, at.Y - 4, 8, 8)
                g.DrawString(CType(points(i + 1), PsychStore).PointLabel, Font, Brushes.Black, at.X + 5, at.Y - 16)
            Next
        End Using

        picChart.Image = chart
        picChart.Size = chart.Size
        grdPoints.Location = New Point(0, chart.Height)
        grdPoints.Size = New Size(chart.Width, 130)
        grdPoints.ReadOnly = True
        grdPoints.AllowUserToAddRows = False
        grdPoints.RowHeadersVisible = False
        grdPoints.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ClientSize = New Size(chart.Width, chart.Height + grdPoints.Height)
        Controls.Add(picChart)
        Controls.Add(grdPoints)
    End Sub

    ''' <summary>
    ''' Where a dry bulb (°F) and humidity ratio (grains per pound) lie on the chart image.
    ''' </summary>
    Friend Function ChartPoint(ByVal dryBulb As Double, ByVal grains As Double) As PointF
        Return New PointF(CSng(PlotLeft + (dryBulb - MinDryBulb) / (MaxDryBulb - MinDryBulb) * PlotWidth), CSng(PlotTop + PlotHeight - grains / MaxGrains * PlotHeight))
    End Function

End Class
