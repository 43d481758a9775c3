''' <summary>
''' clsFluid as CoilEngine drives it: a 24 x 48 in., 5/8 in. coil at 4000 scfm of 80/67 F air and
''' 20 gpm; FluidType 0 water (clsBrine), -1 water through clsNISTFluid, 1 ethylene and 2 propylene
''' glycol.
''' </summary>
Public Class FluidTests

    ''' <summary>
    ''' FluidType, PctGlycol and EFT vary per test. Everything else is one fixed 24 x 48 in., 4-row,
    ''' 16-circuit coil at 20 gpm.
    ''' </summary>
    Private Shared Function NewFluid(ByVal Mode As String, ByVal FluidType As Integer, ByVal PctGlycol As Integer, ByVal EFT As Double) As BravaTo.clsFluid
        Dim c As New BravaTo.clsFluid
        c.DataFilePath = IO.Path.GetDirectoryName(GetType(BravaTo.clsFluid).Assembly.Location)
        c.ExecutionMode = Mode
        c.FluidType = FluidType : c.PctGlycol = PctGlycol
        c.TubeOD = 5 : c.FIN_TYPE = "W" : c.FPI = 10 : c.Rows = 4 : c.Circuits = 16
        c.FinHeight = 24 : c.FinLength = 48
        c.TubeMatl = "CU" : c.TubeThickness = 0.02 : c.TubeSurface = "S" : c.FinMatl = "AL" : c.FinThickness = 0.0077
        c.Conn_Tube = "L" : c.SameEnd = True : c.FlowType = 1
        c.EDB = 80 : c.EWB = 67 : c.EFT = EFT : c.GPM = 20
        c.CFMT = "S" : c.CFM = 4000 : c.ALTD = 0
        Return c
    End Function

    <Theory>
    <InlineData(0, 0, 45.0, 1.0)>
    <InlineData(-1, 0, 45.0, 1.0)>
    <InlineData(1, 30, 20.0, 0.91)>
    <InlineData(2, 30, 20.0, 0.94)>
    Public Sub Rate_GivesCapacityLeavingAirAndLeavingFluid(ByVal FluidType As Integer, ByVal PctGlycol As Integer, ByVal EFT As Double, ByVal HeatPerLbF As Double)
        Dim c = NewFluid("R", FluidType, PctGlycol, EFT)
        Assert.Equal(0, c.Execute())
        ' Fluid coil results are read at index 1.
        Dim Q As Double = c.OutQcoil(1), LDB As Double = c.OutLDB(1)
        Assert.InRange(Q, 80000, 130000)
        Assert.InRange(LDB, 55, 66)
        Assert.InRange(c.OutLWB(1), 52, LDB)
        Assert.InRange(AirSideHeat(4000, LDB, c.OutLWB(1)) / Q, 0.97, 1.03)
        Assert.InRange(c.OutQSCoil(1) / (1.08 * 4000 * (80 - LDB)), 0.95, 1.05)
        ' The fluid takes up the coil load: gpm x 8.33 lb/gal x 60 x specific gravity-weighted cp.
        Assert.InRange((c.OutLFT(1) - EFT) * 500 * 20 * HeatPerLbF / Q, 0.97, 1.03)
        Assert.InRange(c.OutFluidPD(1), 1, 10)
    End Sub

    <Theory>
    <InlineData(0, 0)>
    <InlineData(1, 30)>
    <InlineData(2, 30)>
    Public Sub Selection_FindsTheSmallestCoilForTheTarget(ByVal FluidType As Integer, ByVal PctGlycol As Integer)
        Dim c = NewFluid("S", FluidType, PctGlycol, 45)
        ' Zero rows, fins per inch and circuits leave them to the selection.
        c.Rows = 0 : c.FPI = 0 : c.Circuits = 0
        c.TargetCapacity = 90000
        Assert.Equal(0, c.Execute())
        Assert.True(c.OutQcoil(1) >= 90000, OutErrorsText(c))
        Assert.True(c.OutQcoil(2) < 90000)
        Assert.InRange(c.OutRows(1), 1, 12)
        Assert.InRange(c.OutFPI(1), 4, 16)
    End Sub

    <Fact>
    Public Sub Parameters_WrittenBackRateTheSameCoil()
        Dim c = NewFluid("R", 1, 30, 20)
        Assert.Equal(0, c.Execute())
        Dim c2 As New BravaTo.clsFluid
        ' The fluid type, glycol percent and entering temperature must survive the copy through
        ' Parameters.
        c2.Parameters = c.Parameters
        Assert.Equal(1, c2.FluidType)
        Assert.Equal(30, c2.PctGlycol)
        Assert.Equal(20, c2.EFT)
        Assert.Equal(0, c2.Execute())
        Assert.InRange(c2.OutQcoil(1) / c.OutQcoil(1), 0.999999, 1.000001)
    End Sub

    <Fact>
    Public Sub FluidAtItsFreezingPoint_IsRefused()
        ' 10 % ethylene glycol freezes near 25 F.
        Dim c = NewFluid("R", 1, 10, 20)
        ' Any nonzero code passes; only the freezing-point message is pinned.
        Assert.NotEqual(0, c.Execute())
        Assert.Contains("at or below the freezing point", OutErrorsText(c))
    End Sub

End Class
