''' <summary>Chilled-water, hot-water, booster and steam coils, set up as NortaTec's AssignToCWHWClass,
''' AssignToBCClass and AssignToSTClass do.</summary>
Public Class WaterCoilTests

    ''' <summary>A 24 x 48 in, 10 FPI, 5/8 in water coil at 4000 cfm, as the water-coil screen sends it.</summary>
    Friend Shared Function NewWaterCoil(Of T As New)(coilType As String, rows As Short, edb As Single, ewt As Single, gpm As Single) As T
        ' The new coil is held As Object, so every property below is set by late binding. One
        ' helper can fill CWCoil, HWCoil and BCCoil by their shared property names, and a name
        ' that a type lacks fails only at run time.
        Dim c As Object = New T
        ' RatingMode starts True, and each selection test clears it before calling Selection.
        c.ProgramLimits = True : c.RatingMode = True
        c.CoilType = coilType : c.CoilQty = 1 : c.FinH = 24 : c.FinL = 48 : c.NumRows = rows
        c.TubeDiam = "5/8" : c.FPI = 10 : c.FinMaterial = "AL" : c.FinThickness = 0.006
        c.GlycolType = "Water" : c.FluidFoulingFactor = 0 : c.GlycolPerc = 0 : c.TubeWallThick = 0.02
        c.CalcSCFM = True : c.CFM = 4000 : c.BP = 29.921 : c.EDB = edb
        c.CalcGPM = False : c.GPM = gpm : c.EWT = ewt : c.WaterDT = 10
        c.DesiredCircuitRatio = 0 : c.CircuitRatio = 0
        c.TubeEnhancement = "SMOOTH" : c.FinType = "CORRUGATED" : c.Manufacturer = "DORTATRO"
        c.Hand = "RIGHT" : c.ConnectNum = 1 : c.ConnectSize = 2 : c.ConnectSizingMethod = "Automatic"
        ' CType returns the same late-bound object typed as T, so callers get typed access again.
        Return CType(c, T)
    End Function

    Friend Shared Function NewCW() As CWCoil
        Dim c As CWCoil = NewWaterCoil(Of CWCoil)("CW", 4, 80, 45, 20)
        ' Of the water coils, only the cooling coil is given an EWB.
        c.EWB = 67
        Return c
    End Function

    <Fact>
    Public Sub CWRating()
        Dim c As CWCoil = NewCW()
        c.Rating()
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.False(c.ConfigurationError)
        Assert.True(c.GoodCircuits > 0)
        ' From the water side, 500 × 20 gpm × a 10 to 14 °F rise spans 100000 to 140000 Btu/h. The
        ' 114000 to 127000 range here is a rise of about 11.4 to 12.7, so leaving water near 56.4
        ' to 57.7 °F, inside the 55 to 59 check.
        Assert.InRange(c.GetQT, 114000.0F, 127000.0F)
        Assert.InRange(c.GetQs, 80000.0F, c.GetQT)
        Assert.InRange(c.GetLDB, 55.0F, 61.0F)
        ' water heat balance: 500 x gpm x rise
        Assert.InRange(c.GetLeavingLiquidTemp, 55.0F, 59.0F)
        Assert.InRange(c.GetAirPD, 0.2F, 0.6F)
    End Sub

    <Fact>
    Public Sub CWSelection()
        Dim c As CWCoil = NewCW()
        ' Starting from 2 rows and 14 FPI, the 100000 duty under a GetFluidPD limit of 10 is
        ' expected to end at 3 rows with fewer fins per inch.
        c.NumRows = 2 : c.FPI = 14 : c.RatingMode = False
        c.DesiredQt = 100000 : c.DesiredMaxPD = 10
        c.Selection()
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.True(c.CoilDoesDuty)
        Assert.Equal(3S, c.NumRows)
        Assert.True(c.FPI < 14)
        Assert.True(c.GetQT >= 100000)
        Assert.True(c.GetFluidPD <= 10)
    End Sub

    <Fact>
    Public Sub CWOneRowCircuiting()
        Dim c As CWCoil = NewCW()
        c.NumRows = 1
        c.Rating()
        ' one tube wide: one circuit per tube of the 16-tube face
        Assert.Equal(1.0F, c.CircuitingInfo(1, 2))
        Assert.Equal(16.0F, c.CircuitingInfo(1, 3))
    End Sub

    <Fact>
    Public Sub HWRating()
        Dim c As HWCoil = NewWaterCoil(Of HWCoil)("HW", 2, 60, 180, 10)
        c.Rating()
        Assert.True(c.GoodCircuits > 0)
        ' By 500 × 10 gpm × drop, the range 205000 to 230000 is a water drop of 41 to 46 °F from
        ' 180, so leaving at 134 to 139 °F, inside the 130 to 140 check.
        Assert.InRange(c.GetQT, 205000.0F, 230000.0F)
        Assert.InRange(c.GetLDB, 105.0F, 113.0F)
        Assert.InRange(c.GetLeavingLiquidTemp, 130.0F, 140.0F)
    End Sub

    <Fact>
    Public Sub HWSelection()
        Dim c As HWCoil = NewWaterCoil(Of HWCoil)("HW", 1, 60, 180, 10)
        ' Starting from 1 row, Selection must raise 60 °F air to at least 100 °F and is expected
        ' to stop at 2 rows.
        c.FPI = 14 : c.RatingMode = False : c.DesiredLDB = 100 : c.DesiredMaxPD = 10
        c.Selection()
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.True(c.CoilDoesDuty)
        Assert.Equal(2S, c.NumRows)
        Assert.True(c.GetLDB >= 100)
    End Sub

    Private Shared Function NewBC() As BCCoil
        Dim c As BCCoil = NewWaterCoil(Of BCCoil)("BC", 1, 55, 180, 3)
        ' The coil is a smaller 12 x 24 in, 1/2 in coil at 1000 cfm and 3 gpm, and its ConnectSize
        ' of 0.5 matches the smaller tube.
        c.FinH = 12 : c.FinL = 24 : c.TubeDiam = "1/2" : c.TubeWallThick = 0.016 : c.CFM = 1000 : c.ConnectSize = 0.5
        Return c
    End Function

    <Fact>
    Public Sub BCRating()
        Dim c As BCCoil = NewBC()
        c.Rating()
        Assert.True(c.GoodCircuits > 0)
        ' With the same 1.0845 factor and 1000 × 530 / 515 ≈ 1029 scfm, 24000 and 33000 Btu/h lift
        ' 55 °F air to about 76.5 and 84.6 °F, matching the LDB range. On the water side, 500 × 3
        ' gpm gives a drop of 16 to 22 °F from 180.
        Assert.InRange(c.GetQT, 24000.0F, 33000.0F)
        Assert.InRange(c.GetLDB, 76.0F, 85.0F)
        Assert.InRange(c.GetLeavingLiquidTemp, 150.0F, 165.0F)
    End Sub

    <Fact>
    Public Sub BCRatingTwoBanks()
        Dim one As BCCoil = NewBC()
        one.Rating()
        Dim two As BCCoil = NewBC()
        ' Two banks with doubled CFM and GPM give each bank the single bank's flows. QT must come
        ' within 2 percent of double, and LDB must match to one decimal place.
        two.CoilQty = 2 : two.CFM = 2000 : two.GPM = 6
        two.Rating()
        ' each bank takes half the air and water, so it heats the air as the single bank does
        Assert.InRange(two.GetQT, 1.98F * one.GetQT, 2.02F * one.GetQT)
        Assert.Equal(one.GetLDB, two.GetLDB, 1)
    End Sub

    <Fact>
    Public Sub BCSelection()
        Dim c As BCCoil = NewBC()
        c.FPI = 14 : c.RatingMode = False : c.DesiredLDB = 75 : c.DesiredMaxPD = 5
        c.Selection()
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.True(c.CoilDoesDuty)
        Assert.True(c.GetLDB >= 75)
    End Sub

    <Fact>
    Public Sub SelectionsWithDefaultPDLimit()
        ' a desired maximum pressure drop of 0 means the engine's own limit
        Dim cw As CWCoil = NewCW()
        ' With a DesiredMaxPD of 10, CWSelection ends at 3 rows. The same duty with 0 keeps 2 rows
        ' here, so 0 does not act as a limit of zero.
        cw.NumRows = 2 : cw.FPI = 14 : cw.RatingMode = False : cw.DesiredQt = 100000 : cw.DesiredMaxPD = 0
        cw.Selection()
        Assert.Equal(0, Len(cw.SelectionNotice))
        Assert.Equal(2S, cw.NumRows)
        Assert.True(cw.GetQT >= 100000)
        Dim hw As HWCoil = NewWaterCoil(Of HWCoil)("HW", 1, 60, 180, 10)
        hw.FPI = 14 : hw.RatingMode = False : hw.DesiredLDB = 100 : hw.DesiredMaxPD = 0
        hw.Selection()
        Assert.Equal(0, Len(hw.SelectionNotice))
        Assert.Equal(2S, hw.NumRows)
        Dim bc As BCCoil = NewBC()
        bc.FPI = 14 : bc.RatingMode = False : bc.DesiredLDB = 75 : bc.DesiredMaxPD = 0
        bc.Selection()
        Assert.Equal(0, Len(bc.SelectionNotice))
        Assert.True(bc.CoilDoesDuty)
    End Sub

    Private Shared Function NewST() As STCoil
        Dim c As New STCoil
        c.ProgramLimits = True : c.CoilType = "ST" : c.CoilQty = 1 : c.FinH = 24 : c.FinL = 48 : c.NumRows = 1
        c.TubeDiam = "5/8" : c.FPI = 10 : c.FinMaterial = "AL" : c.FinThickness = 0.006 : c.TubeWallThick = 0.02
        ' The air enters at EDB 0, and HandDescription replaces the Hand and connection settings
        ' used by the water coils.
        c.HandDescription = "SAME END" : c.CalcSCFM = True : c.CFM = 4000 : c.BP = 29.921 : c.EDB = 0
        c.SteamPressure = 5 : c.CircuitRatio = 0 : c.FinType = "CORRUGATED" : c.Manufacturer = "DORTATRO"
        Return c
    End Function

    <Fact>
    Public Sub STRating()
        Dim c As STCoil = NewST()
        c.Rating()
        Assert.Equal(227.1F, c.GetSteamTemp, 1)     ' saturation at 5 psig
        Assert.InRange(c.GetLDB, 55.0F, 63.0F)
        ' As a worked check, 4000 × 530 / 460 ≈ 4609 scfm × 1.0845 × 55 °F ≈ 274900 Btu/h, and ×
        ' 63 °F ≈ 314900 Btu/h. These bracket the QT range for LDB 55 to 63 °F.
        Assert.InRange(c.GetQT, 270000.0F, 320000.0F)
        ' condensate = heat / latent heat (about 960 Btu/lb)
        Assert.InRange(c.GetSteamCondRate, c.GetQT / 1000, c.GetQT / 900)
        ' Any other tube size rates with the 1-1/8 coefficients, as it takes that geometry.
        c.TubeDiam = "1/2"
        ' The same object is rated again with only TubeDiam changed, and the wide range only
        ' checks that this other size still yields a rating.
        c.Rating()
        Assert.InRange(c.GetQT, 100000.0F, 400000.0F)
    End Sub

    <Fact>
    Public Sub STSelection()
        Dim c As STCoil = NewST()
        c.FPI = 14 : c.DesiredLDB = 50
        c.Selection()
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.True(c.CoilDoesDuty)
        Assert.True(c.FPI < 14)
        Assert.True(c.GetLDB >= 50)
    End Sub

    <Fact>
    Public Sub STSelectionPastRowLimit()
        Dim c As STCoil = NewST()
        ' An LDB of 300 °F lies above the 227.1 °F steam temperature at 5 psig, so no row count
        ' can reach it, and Selection must report an error.
        c.NumRows = 3 : c.DesiredLDB = 300
        c.Selection()
        Assert.True(c.SelectionError)
    End Sub
End Class
