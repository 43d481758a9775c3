''' <summary>
''' clsCondenser in each execution mode: a 24 x 48 in., 3-row, 12 FPI, 3/8 in. coil with 6 circuits
''' condensing R-410A at 120 F from 170 F hot gas with 4000 scfm of 95 F air.
''' </summary>
Public Class CondenserTests

    Friend Shared Function NewCondenser(ByVal Mode As String) As BravaTo.clsCondenser
        Dim c As New BravaTo.clsCondenser
        c.DataFilePath = IO.Path.GetDirectoryName(GetType(BravaTo.clsCondenser).Assembly.Location)
        c.RefFileName = "R410A.MIX"
        c.Ref = 410
        c.ExecutionMode = Mode
        c.TubeMatl = "CU" : c.TubeThickness = 0.014 : c.FinMatl = "AL" : c.FinThickness = 0.0057
        c.TubeOD = 3 : c.FIN_TYPE = "S" : c.FPI = 12 : c.Rows = 3 : c.Circuits = 6
        c.FinHeight = 24 : c.FinLength = 48
        c.Conn_Tube = "L" : c.SameEnd = True : c.FlowType = 1
        c.EDB = 95 : c.CondTemp = 120 : c.VaporTemp = 170
        c.CFMT = "S" : c.CFM = 4000 : c.ALTD = 0
        Return c
    End Function

    ''' <summary>Refrigerant enthalpy drop from the hot gas to the given leaving temperature, Btu/lb.</summary>
    Private Shared Function EnthalpyDrop(ByVal Tleaving As Double) As Double
        Dim f As New BravaTo.clsNISTFluid
        f.FluidName = "R410A.MIX"
        Return f.SuperheatedEnthalpy(170, f.VaporSatPressure(120)) - f.LiquidEnthalpy(Tleaving)
    End Function

    <Fact>
    Public Sub Rate_HeatRejectedByRefrigerantReachesTheAir()
        Dim c = NewCondenser("R")
        Assert.Equal(0, c.Execute())
        Dim Q As Double = c.OutQcoil(1)
        Assert.InRange(Q, 40000, 90000)
        ' Refrigerant side and air side agree: Wr x enthalpy drop, and 1.0935 Btu/h per scfm F.
        Assert.InRange(c.OutWr(1) * EnthalpyDrop(c.OutTrq10(1)) / Q, 0.97, 1.03)
        Assert.InRange((c.OutLDB(1) - 95) * 1.0935 * 4000 / Q, 0.99, 1.01)
        ' With no subcooling tubes the liquid leaves saturated, below 120 F by the pressure drop.
        Assert.Equal(0, c.OutAmtSubcooling(1), 3)
        Assert.InRange(c.OutTrq20(1), 115, 120)
        Assert.InRange(c.OutDelPrCoil(1), 0.5, 10)
        Assert.InRange(c.OutAPD(1), 0.1, 1.0)
        Assert.InRange(c.OutrQdsQcds(1), 0.1, 0.3)
        ' Operating charge below a coil full of liquid (liquid density 40 to 80 lb/ft3).
        Assert.InRange(c.OutCoilRefCharge(1), 0.5, c.OutTotalRefCharge(1))
        Assert.InRange(c.OutFloodRefCharge(1) / (c.OutCoilVolume(1) / 1728), 40, 80)
        Assert.InRange(c.OutTotalRefCharge(1), 0, c.OutFloodRefCharge(1))
        Assert.True(c.ValidConnections.Contains(c.OutConnHG(1)), c.OutConnHG(1))
        Assert.True(c.ValidConnections.Contains(c.OutConnLL(1)), c.OutConnLL(1))
        Assert.True(c.ValidConnections.Contains(c.OutConnDL(1)), c.OutConnDL(1))
        Assert.InRange(c.OutConnHGFPM(1, 0), 1000, 4000)
    End Sub

    <Fact>
    Public Sub RatePressureDrop_RefrigerantFlowCarriesTheTargetCapacity()
        Dim c = NewCondenser("P")
        c.TargetCapacity = 50000
        Assert.Equal(0, c.Execute())
        ' The flow is the capacity over hot gas to saturated liquid; the coil, larger than needed,
        ' floods its last tubes and subcools.
        Assert.InRange(c.OutWr(1) * EnthalpyDrop(120 - c.OutGLIDEi(1)), 49500, 50500)
        Assert.InRange(c.OutQcoil(1), 50000, 70000)
        Assert.InRange(c.OutAmtSubcooling(1), 2, 25)
        Assert.InRange(c.OutDelPrCoil(1), 0.3, 5)
    End Sub

    <Fact>
    Public Sub LeavingTemperature_SubcoolingTubesReachTheTarget()
        Dim c = NewCondenser("L")
        c.TargetLRT = 105
        Assert.Equal(0, c.Execute())
        Assert.InRange(c.OutTrq10(1), 104.95, 105.05)
        Assert.InRange(c.FloodedTubes, 1, 36)
        Assert.InRange(c.Qsub, 2000, 15000)
        Assert.InRange(c.OutQcoil(1), 40000, 70000)
        ' Liquid leaving colder than the target without subcooling tubes can't be brought up to it.
        c = NewCondenser("L")
        c.TargetLRT = 125
        Assert.Equal(18130, c.Execute())
    End Sub

    <Fact>
    Public Sub Selection_FindsACoilForTheCapacity()
        Dim c = NewCondenser("S")
        c.TargetCapacity = 50000
        c.Rows = 0 : c.FPI = 0 : c.Circuits = 0
        Assert.Equal(0, c.Execute())
        Assert.InRange(c.OutQcoil(1), 50000, 80000)
        Assert.InRange(c.OutRows(1), 1, 6)
        Assert.InRange(c.OutFPI(1), 4, 16)
        Assert.True(c.OutNCirc(1) > 0)
    End Sub

    <Fact>
    Public Sub Reclaim_TakesPartOfTheSystemHeat()
        Dim c = NewCondenser("C")
        c.Rows = 2 : c.FlowType = 0
        c.THR = 80000 : c.TargetLoadPct = 40
        Assert.Equal(0, c.Execute())
        ' The system flow carries the heat of rejection; the reclaim coil condenses part of it.
        Assert.InRange(c.OutWr(1) * EnthalpyDrop(120 - c.OutGLIDEi(1)), 79000, 81000)
        Assert.InRange(c.OutQcoil(1), 20000, 70000)
        Assert.InRange(c.PCQual, 0.2, 0.8)
    End Sub

    <Fact>
    Public Sub Reclaim_RefusesToCondenseAlmostAllTheVapor()
        Dim c = NewCondenser("C")
        c.Rows = 2 : c.FlowType = 0
        c.THR = 45000 : c.TargetLoadPct = 40
        Assert.Equal(10010, c.Execute())
    End Sub

    <Fact>
    Public Sub Desuperheater_SelectsRowsAndFinsForTheGas()
        Dim c = NewCondenser("D")
        c.CFM = 1600 : c.Wr = 3000 : c.VaporTemp = 220
        Assert.Equal(0, c.Execute())
        ' Gas cools toward, but stays above, the condensing temperature; the air takes the heat.
        Assert.InRange(c.OutRTLDS(1), 120, 220)
        Assert.InRange(c.OutQcoil(1) / (3000 * (220 - c.OutRTLDS(1))), 0.2, 0.45)
        Assert.InRange((c.OutLDB(1) - 95) * 1.0935 * 1600 / c.OutQcoil(1), 0.99, 1.01)
        Assert.InRange(c.OutRows(1), 1, 6)
        Assert.True(c.ValidConnections.Contains(c.OutConnHG(1)), c.OutConnHG(1))
        ' Gas too much for any circuiting of up to 6 rows: no coil is rated.
        c.Wr = 30000
        Assert.Equal(18200, c.Execute())
    End Sub

    <Fact>
    Public Sub Reheat_RejectsTheSuperheatToTheAir()
        Dim c = NewCondenser("H")
        c.CFM = 1600 : c.Wr = 3000 : c.VaporTemp = 220
        Assert.Equal(0, c.Execute())
        Assert.InRange(c.OutQcoil(1), 30000, 150000)
        Assert.InRange(c.OutLDB(1), 100, 180)
        Assert.InRange(c.OutRows(1), 1, 6)
        c.Wr = 30000
        Assert.Equal(18220, c.Execute())
    End Sub

    <Fact>
    Public Sub SubcoolingCircuits_CoolTheLiquidBelowSaturation()
        Dim c = NewCondenser("R")
        c.ScCircuits = 3 : c.ScTubes = 4
        Assert.Equal(0, c.Execute())
        Assert.Equal(12, c.Ntsc, 6)
        Assert.InRange(c.OutAmtSubcooling(1), 3, 20)
        Assert.InRange(c.Qsub, 1000, 10000)
        Assert.Equal(c.OutQcoil(1), c.OutQcds(1) + c.Qsub, 3)
        Assert.InRange(c.DelPrsc, 0.0001, c.OutDelPrCoil(1))
    End Sub

    <Fact>
    Public Sub FewerCircuits_RaisePressureDropAndLowerTheLiquidTemperature()
        Dim few = NewCondenser("R"), many = NewCondenser("R")
        few.Circuits = 4
        many.Circuits = 12
        Assert.Equal(0, few.Execute())
        Assert.Equal(0, many.Execute())
        Assert.True(few.OutDelPrCoil(1) > 5 * many.OutDelPrCoil(1))
        Assert.True(few.OutTrq20(1) < many.OutTrq20(1))
    End Sub

    <Fact>
    Public Sub MaxRefrigerantPressureDrop_IsEnforced()
        Dim c = NewCondenser("R")
        c.MaxRefPd = 1.0
        Assert.Equal(10001, c.Execute())
        Assert.Contains("10001", OutErrorsText(c))
    End Sub

End Class
