''' <summary>
''' Checks clsBrine's liquid properties at 60 °F for water and, at 30 percent glycol, for glycol
''' fluid numbers 1 and 2, along with each fluid's freezing point.
''' </summary>
Public Class BrineTests

    <Fact>
    Public Sub Water_LiquidProperties()
        Dim b As New BravaTo.clsBrine
        ' Water is FluidNumber 0 in clsBrine, whereas clsNISTFluid takes -1 for water.
        b.FluidNumber = 0
        Assert.Equal(62.36, b.LiquidDensity(60), 2)
        Assert.Equal(2.71, b.LiquidViscosity(60), 2)
        Assert.Equal(1.0, b.LiquidSpecificHeat(60), 2)
        Assert.Equal(0.34, b.LiquidConductivity(60), 2)
        Assert.Equal(28.1, b.LiquidEnthalpy(60), 1)
        Assert.Equal(32, b.FreezingPoint, 0)
    End Sub

    <Theory>
    <InlineData(1, 3.6, 65.4, 0.9)>
    <InlineData(2, 8.4, 64.4, 0.94)>
    Public Sub Glycol_FreezingPointAndProperties(ByVal FluidNumber As Integer, ByVal Freezing As Double, ByVal Density As Double, ByVal SpecificHeat As Double)
        Dim b As New BravaTo.clsBrine
        b.FluidNumber = FluidNumber
        b.GlycolPercent = 30
        ' The last argument rounds both values to that many decimals, so an expected 3.6 accepts
        ' roughly 3.55 to 3.65.
        Assert.Equal(Freezing, b.FreezingPoint, 1)
        Assert.Equal(Density, b.LiquidDensity(60), 1)
        Assert.Equal(SpecificHeat, b.LiquidSpecificHeat(60), 1)
        ' Glycol is more viscous than water, the more so the colder it is.
        Assert.InRange(b.LiquidViscosity(60), 4, 15)
        Assert.True(b.LiquidViscosity(30) > b.LiquidViscosity(60))
    End Sub

End Class
