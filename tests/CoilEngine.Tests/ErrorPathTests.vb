''' <summary>Notices and checks the engines report instead of a result.</summary>
Public Class ErrorPathTests

    <Fact>
    Public Sub SelectionWithoutTargetGivesNotice()
        Dim cw As CWCoil = WaterCoilTests.NewCW()
        cw.RatingMode = False
        cw.Selection()
        Assert.True(cw.SelectionError)
        Assert.StartsWith("You must enter Total Heat (TTH) or Leaving Wet Bulb (LWB)", cw.SelectionNotice)

        ' with no entering wet bulb only a sensible target will do
        Dim dx As DXCoilBuzz = RefrigerantCoilTests.NewDX(3)
        dx.EWB = 0 : dx.DesiredQt = 100000
        dx.Selection()
        Assert.True(dx.SelectionError)
        Assert.StartsWith("You must enter Total Sensible Heat (TSH) or Leaving Dry Bulb (LDB)", dx.SelectionNotice)
    End Sub

    <Fact>
    Public Sub EnteringAirOutsideAhriRange()
        Dim c As CWCoil = WaterCoilTests.NewCW()
        c.FinH = 36
        c.Rating()
        Assert.Equal(AhriCertificationLevel.AhriCertifiedStandard, c.GetARICert())
        Assert.Equal("-", c.GetARIErrorMessage())

        c = WaterCoilTests.NewCW()
        c.FinH = 36 : c.EDB = 105
        c.Rating()
        Assert.Equal(AhriCertificationLevel.AhriCertifiedOAC3, c.GetARICert())
        Assert.Contains("EDB", c.GetARIErrorMessage())
        Assert.Contains("AHRI Standard 410", c.GetARIErrorMessage())
    End Sub

    <Fact>
    Public Sub OddCircuitsCannotSplitEvenly()
        ' four rows give five circuits, which two distributor feeds cannot share evenly
        Dim c As DXCoilBuzz = RefrigerantCoilTests.NewDX(4)
        c.Rating()
        Assert.Equal(5.0F, c.NumberOfCircuits)
        Assert.Equal("Selected coil requires UNEQUAL FEEDS - Intertwine Split (50/50) is not available.", c.CircuitSplitError)
    End Sub

    <Fact>
    Public Sub CondenserWithoutWorkableCircuits()
        ' 30 in of 1/2 in tubes offer only 24 or 8 circuits: too little and too much pressure drop
        Dim c As CXCoilBuzz = RefrigerantCoilTests.NewCX()
        c.FinH = 30
        c.Rating()
        Assert.Equal(0S, c.GoodCircuits)
        Assert.StartsWith("No valid circuits were found for this coil", c.ValidCircuitNotice)
    End Sub
End Class
