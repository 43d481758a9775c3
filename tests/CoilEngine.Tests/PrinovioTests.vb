''' <summary>The PRINOVIO chilled-water, hot-water and DX coils, which rate and select through
''' BravaTo.dll loaded by path; set up as the plain engines' tests set up theirs.</summary>
Public Class PrinovioTests

    ''' <summary>bin/, where the build puts BravaTo.dll, MelneNia.dll and BravaTo's data files.</summary>
    Private Shared ReadOnly BinPath As String = IO.Path.GetDirectoryName(GetType(PRINOVIO_CWCoil).Assembly.Location)

    ''' <summary>
    ''' The shared helper is followed by an entering wet bulb of 67 F, so the rating is not the
    ''' all-sensible case that CWAllSensibleSearch covers.
    ''' </summary>
    Private Shared Function NewCW(rows As Short) As PRINOVIO_CWCoil
        Dim c As PRINOVIO_CWCoil = WaterCoilTests.NewWaterCoil(Of PRINOVIO_CWCoil)("CW", rows, 80, 45, 20)
        c.EWB = 67
        Return c
    End Function

    ''' <summary>The plain DX test's R-410A evaporator, with one distributor feed.</summary>
    Private Shared Function NewDX(rows As Short) As PRINOVIO_DXCoilBuzz
        Dim c As New PRINOVIO_DXCoilBuzz
        ' ReturnAllGoodCircuits False is the default here. DXRatingAtAChosenCircuitRatio turns it
        ' on to ask for a circuit ratio.
        c.ProgramLimits = True : c.ReturnAllGoodCircuits = False : c.WebApp = False
        c.CoilType = "DX" : c.RefrigType = "R-410A" : c.CoilQty = 1 : c.FinH = 24 : c.FinL = 48 : c.NumRows = rows
        c.TubeDiam = "5/8" : c.FPI = 10 : c.FinMaterial = "AL" : c.FinThickness = 0.006 : c.TubeWallThick = 0.02
        c.TubeSurface = "S" : c.CalcSCFM = True : c.CFM = 4000 : c.BP = 29.921 : c.EDB = 80 : c.EWB = 67
        c.SuperHeat = 10 : c.SuctionTemp = 45 : c.LiquidTemp = 100
        c.CircuitRatio = 0 : c.DesiredCircuitRatio = 0
        c.TubeEnhancement = "SMOOTH" : c.FinType = "CORRUGATED" : c.Manufacturer = "DORTATRO" : c.Company = ""
        c.Hand = "RIGHT" : c.ConnectSize = 2 : c.CircuitingType = "No Circuit Splits"
        Return c
    End Function

    <Fact>
    Public Sub CWRating()
        Dim c As PRINOVIO_CWCoil = NewCW(4)
        ' Tests that pass an empty path use True. Tests that name a folder (BinPath or an empty
        ' one) use False.
        c.Rating("", True)
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.False(c.ConfigurationError)
        ' At least one good circuit is required, and no more good circuits than valid ones.
        Assert.True(c.validCircuitCount >= c.GoodCircuits And c.GoodCircuits > 0)
        Assert.InRange(c.GetQT, 110000.0F, 127000.0F)
        Assert.InRange(c.GetQs, 80000.0F, c.GetQT)
        Assert.InRange(c.GetLDB, 55.0F, 61.0F)
        Assert.InRange(c.GetLeavingLiquidTemp, 55.0F, 59.0F)
        ' BravaTo's figures for the circuit presented: the first at 2.5 fps or more
        Assert.Equal(4, c.OutRows)
        Assert.Equal(10, c.OutFPI)
        Assert.Equal(20.0, c.OutGPM, 3)
        Assert.InRange(c.OutFluidVelocity, 2.5, 3.0)
        ' About 108,700 Btu/h: the water's 500 x gpm x rise gives 108,300, the air's enthalpy drop
        ' to the leaving 59.8/58.3 F 110,000.
        Assert.InRange(c.OutQT, 105500.0, 112000.0)
        ' 500 x 20 gpm is 10000 Btu/h per F. The 108,300 Btu/h water figure in the comment above
        ' is a 10.83 F rise, leaving at 55.83 F.
        Assert.InRange(500 * c.OutGPM * (c.OutLWT - 45) / c.OutQT, 0.97, 1.03)
        Assert.InRange(c.OutLWT, 55.0, 59.0)
        Assert.InRange(c.OutTCollar, 45.0, 80.0)
        ' The doubled quote is VB's escape for one quote character, so the expected text is (1)
        ' 1-1/4 followed by an inch mark.
        Assert.Equal("(1) 1-1/4""", c.OutSupplyConn)
    End Sub

    <Fact>
    Public Sub CWMaxPressureDropLimitsCircuits()
        Dim c As PRINOVIO_CWCoil = NewCW(4)
        c.DesiredMaxPD = 5
        c.Rating("", True)
        ' Column 6 of each of the GoodCircuits rows must lie between 0.1 and the 5 set as
        ' DesiredMaxPD.
        Dim serp = c.CircuitingInfo
        Assert.True(c.GoodCircuits > 0)
        For i = 0 To c.GoodCircuits - 1
            Assert.InRange(serp(i, 6), 0.1F, 5.0F)
        Next
    End Sub

    <Fact>
    Public Sub CWAllSensibleSearch()
        Dim c As PRINOVIO_CWCoil = NewCW(4)
        c.EWB = 0
        c.Rating("", True)
        Assert.Equal(0, Len(c.ValidCircuitNotice))
        Assert.True(c.GoodCircuits > 0)
        ' the highest entering wet bulb at which every circuit row, from row 0, is all sensible
        Assert.Equal(62.0F, c.EWB)
        ' Int truncates both figures, so total and sensible heat need only agree in whole Btu/h.
        Assert.Equal(Int(c.GetQT), Int(c.GetQs))
    End Sub

    <Fact>
    Public Sub CWSelection()
        Dim c As PRINOVIO_CWCoil = NewCW(2)
        c.FPI = 14 : c.RatingMode = False
        c.DesiredQs = 90000 : c.DesiredMaxPD = 10
        c.Selection("", True)
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.False(c.ConfigurationError)
        ' Starting from 2 rows and 14 FPI, the selection must end at 3 rows with fewer fins per
        ' inch.
        Assert.Equal(3S, c.NumRows)
        Assert.True(c.FPI < 14)
        Assert.True(c.GetQT >= 90000)
        Assert.True(c.GetFluidPD <= 10)
        ' Two banks split the air, water and capacity alike, so each is the same coil.
        Dim two As PRINOVIO_CWCoil = NewCW(2)
        ' Doubling CFM, GPM and the target across CoilQty 2 leaves each coil 4000 scfm, 20 gpm and
        ' 90000 Btu/h, as in the single-coil case, so both selections must agree.
        two.FPI = 14 : two.RatingMode = False : two.CoilQty = 2 : two.CFM = 8000 : two.GPM = 40
        two.DesiredQs = 180000 : two.DesiredMaxPD = 10
        two.Selection("", True)
        Assert.Equal(c.NumRows, two.NumRows)
        Assert.Equal(c.FPI, two.FPI)
    End Sub

    <Fact>
    Public Sub HWRating()
        ' BravaTo.dll and its data named by path instead of found beside the program
        Dim c As PRINOVIO_HWCoil = WaterCoilTests.NewWaterCoil(Of PRINOVIO_HWCoil)("HW", 2, 60, 180, 10)
        ' BinPath names the folder that holds BravaTo.dll and its data files.
        c.Rating(BinPath, False)
        Assert.False(c.ConfigurationError)
        Assert.True(c.GoodCircuits > 0)
        Assert.InRange(c.GetQT, 205000.0F, 230000.0F)
        Assert.InRange(c.GetLDB, 105.0F, 113.0F)
        Assert.InRange(c.GetLeavingLiquidTemp, 130.0F, 140.0F)
        Assert.Equal(AhriCertificationLevel.AhriCertifiedStandard, c.GetARICert())
        ' The coil's own output may sit from 10 % below to 5 % above the reported GetQT.
        Assert.InRange(c.OutQT, c.GetQT * 0.9, c.GetQT * 1.05)
        Assert.InRange(c.OutLWT, 130.0, 140.0)
        Assert.Equal(10.0, c.OutGPM, 3)
    End Sub

    <Fact>
    Public Sub HWSelection()
        Dim c As PRINOVIO_HWCoil = WaterCoilTests.NewWaterCoil(Of PRINOVIO_HWCoil)("HW", 1, 60, 180, 10)
        c.FPI = 14 : c.RatingMode = False : c.DesiredQs = 180000 : c.DesiredMaxPD = 10
        c.Selection(BinPath, False)
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.Equal(2S, c.NumRows)
        Assert.True(c.FPI < 14)
        Assert.True(c.GetQs >= 180000)
        Assert.True(c.GetFluidPD <= 10)
    End Sub

    <Fact>
    Public Sub DXRating()
        Dim c As PRINOVIO_DXCoilBuzz = NewDX(3)
        c.Rating("", True)
        Assert.Equal(0, Len(c.ValidCircuitNotice))
        Assert.False(c.ConfigurationError)
        Assert.InRange(c.GetQT, 105000.0F, 125000.0F)
        Assert.InRange(c.GetQs, 75000.0F, c.GetQT)
        Assert.InRange(c.GetLDB, 56.0F, 63.0F)
        ' NumberOfCircuits is compared as a Single and OutNCirc as a Double. Both must be 4.
        Assert.Equal(4.0F, c.NumberOfCircuits)
        Assert.Equal(4.0, c.OutNCirc)
        Assert.Equal(3, c.OutRows)
    End Sub

    <Fact>
    Public Sub DXRatingWithNoAllSensibleCircuit()
        Dim c As PRINOVIO_DXCoilBuzz = NewDX(3)
        c.FinH = 12 : c.EWB = 0 : c.DesiredQs = 50000
        ' The 60 s wait turns a search that never ends into a failure rather than a hang.
        Assert.True(Threading.Tasks.Task.Run(Sub() c.Rating("", True)).Wait(60000))
        Assert.Equal("No ALL Sensible Circuits were found for this coil.", c.ValidCircuitNotice)
        ' After no all-sensible circuit is found, EWB, which was set to 0, reads 45 F.
        Assert.Equal(45.0F, c.EWB)
    End Sub

    <Fact>
    Public Sub DXRatingAtAChosenCircuitRatio()
        Dim c As PRINOVIO_DXCoilBuzz = NewDX(3)
        ' Asking for a circuit ratio of 0.1234 and all good circuits must still give the 4
        ' circuits and the capacity range of DXRating.
        c.ReturnAllGoodCircuits = True : c.DesiredCircuitRatio = 0.1234
        c.Rating("", True)
        Assert.InRange(c.GetQT, 105000.0F, 125000.0F)
        Assert.Equal(4.0F, c.NumberOfCircuits)
    End Sub

    <Fact>
    Public Sub DXSelection()
        Dim c As PRINOVIO_DXCoilBuzz = NewDX(2)
        c.FPI = 14 : c.DesiredQt = 100000
        c.Selection("", True)
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.False(c.ConfigurationError)
        Assert.True(c.NumRows >= 3)
        Assert.True(c.GetQT >= 100000)
    End Sub

    <Fact>
    Public Sub DXSelectionPastTheRowLimit()
        Dim c As PRINOVIO_DXCoilBuzz = NewDX(2)
        ' A 3,000,000 Btu/h target on one 24 x 48 in. coil must end in both a configuration error
        ' and a selection error, within 60 s.
        c.FPI = 14 : c.DesiredQt = 3000000
        Assert.True(Threading.Tasks.Task.Run(Sub() c.Selection("", True)).Wait(60000))
        Assert.True(c.ConfigurationError)
        Assert.True(c.SelectionError)
    End Sub

    <Fact>
    Public Sub BravaToNotFound()
        ' A random name gives a fresh folder that is sure to be empty.
        Dim emptyDir As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(emptyDir)
        Try
            Dim cw As PRINOVIO_CWCoil = NewCW(4)
            cw.Rating(emptyDir, False)
            Assert.True(cw.ConfigurationError)
            ' Without BravaTo.dll in the named folder, no circuit is counted as valid.
            Assert.Equal(0, cw.validCircuitCount)
            Assert.StartsWith("There are no coil selections", cw.SelectionNotice)

            Dim dx As PRINOVIO_DXCoilBuzz = NewDX(2)
            dx.DesiredQt = 100000
            dx.Selection(emptyDir, False)
            Assert.True(dx.ConfigurationError)
            Assert.True(dx.SelectionError)
        Finally
            ' Directory.Delete without recursion needs the folder to be empty, which it is, since
            ' nothing is written to it.
            IO.Directory.Delete(emptyDir)
        End Try
    End Sub
End Class
