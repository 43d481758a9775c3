''' <summary>
''' clsCondenser's option lists, its Parameters string and the checks of VerifyInputs, on the coil
''' of CondenserTests.
''' </summary>
Public Class CondenserInputTests

    <Fact>
    Public Sub ValidLists_OfferTheDataFileOptions()
        Dim c = CondenserTests.NewCondenser("R")
        ' 72 tubes with same-end connections: 6 circuits of 12 tubes, but not 8 of 9 (odd).
        Dim circuits As System.Collections.ArrayList = c.ValidCircuits
        Assert.Equal(c.ValidCircuits_Count, circuits.Count)
        Assert.True(circuits.Contains("6"), String.Join(",", circuits.ToArray))
        Assert.False(circuits.Contains("8"), String.Join(",", circuits.ToArray))
        ' Four subcooling tubes form 1 or 2 circuits; the list reads its 1-based Collection.
        c.ScTubes = 4
        Assert.Equal(2, c.ValidScCircuits_Count)
        Assert.Equal(New Object() {"1", "2"}, c.ValidScCircuits.ToArray)
        ' The indexed form reads the Collection as built, largest count first.
        Assert.Equal(1, c.ValidScCircuits(2))
        Assert.True(c.ValidRefrigerants.Contains(410))
        Assert.True(c.ValidConnectionMaterials.Contains("L"))
        Assert.True(c.ValidConnections.Contains("7/8"))
        Assert.Contains("3S (", String.Join("|", c.ValidFinSurfaces.ToArray))
    End Sub

    <Fact>
    Public Sub Parameters_RestoreTheCoilAndItsRating()
        Dim c = CondenserTests.NewCondenser("R")
        c.ScCircuits = 3 : c.ScTubes = 4 : c.HotGasHeaderLength = 30
        Assert.Equal(0, c.Execute())
        Dim saved As String = c.Parameters

        Dim r As New BravaTo.clsCondenser
        r.Parameters = saved
        Assert.Equal(3, r.Rows)
        Assert.Equal(12, r.FPI)
        Assert.Equal(6, r.Circuits)
        Assert.Equal(3, r.ScCircuits)
        Assert.Equal(4.0, r.ScTubes)
        Assert.Equal(30.0, r.HotGasHeaderLength)
        Assert.Equal("R410A.MIX", r.RefFileName)
        Assert.Equal(c.Qcoil, r.Qcoil, 6)
        Assert.Equal(0, r.Execute())
        Assert.Equal(c.OutQcoil(1), r.OutQcoil(1), 6)
    End Sub

    ''' <summary>One input out of range, the code VerifyInputs reports for it, and Execute's -1.</summary>
    <Theory>
    <InlineData("FinHeight", 24.5, 18110)>
    <InlineData("FinHeight", 25, 18111)>
    <InlineData("Rows", 20, 18112)>
    <InlineData("Rows", 2, 18114)>
    <InlineData("Tubes", 13, 18117)>
    <InlineData("Tubes", 10, 18118)>
    <InlineData("Circuits", 8, 18119)>
    <InlineData("FIN_TYPE", "Z", 18120)>
    <InlineData("Conn_Tube", "K", 18121)>
    <InlineData("FPI", 20, 18124)>
    <InlineData("FinLength", 300, 18126)>
    <InlineData("CFM", 10000, 18201)>
    <InlineData("ALTD", 25000, 18202)>
    <InlineData("EDB", 125, 18203)>
    <InlineData("CondTemp", 60, 18205)>
    <InlineData("VaporTemp", 110, 18206)>
    <InlineData("TubeThickness", 0.013, 18207)>
    <InlineData("FinThickness", 0.005, 18208)>
    <InlineData("EDB", -30, 18209)>
    Public Sub VerifyInputs_ReportsTheInputOutOfRange(ByVal Name As String, ByVal Value As Object, ByVal Code As Integer)
        Dim c = CondenserTests.NewCondenser("R")
        CallByName(c, Name, CallType.Let, Value)
        Assert.Equal(-1, c.Execute())
        Assert.Contains(Code & " - ", OutErrorsText(c))
    End Sub

    <Fact>
    Public Sub VerifyInputs_CrossflowTakesAtMostThreeRows()
        Dim c = CondenserTests.NewCondenser("R")
        c.FlowType = 0 : c.Rows = 4
        Assert.False(c.VerifyInputs())
        Assert.Contains("18113 - ", OutErrorsText(c))
    End Sub

    <Fact>
    Public Sub VerifyInputs_RefusesAnUnknownRefrigerant()
        Dim c = CondenserTests.NewCondenser("R")
        c.RefFileName = "R999.FLD"
        c.Ref = 999
        Assert.False(c.VerifyInputs())
        Assert.Contains("18122 - ", OutErrorsText(c))
        Assert.Contains("17108 - ", OutErrorsText(c))
    End Sub

    <Fact>
    Public Sub VerifyInputs_SelectionNeedsOneTarget()
        Dim c = CondenserTests.NewCondenser("S")
        c.TargetCapacity = 50000 : c.TargetLDB = 110
        Assert.False(c.VerifyInputs())
        Assert.Contains("18204 - Error - Both Target", OutErrorsText(c))
        ' A target leaving air at the entering air temperature asks for no capacity.
        c.TargetCapacity = 0 : c.TargetLDB = 95
        Assert.False(c.VerifyInputs())
        Assert.Contains("18204 - Invalid Requested Capacity", OutErrorsText(c))
    End Sub

    <Fact>
    Public Sub NoLimits_RatesPastTheInputChecks()
        Dim c = CondenserTests.NewCondenser("R")
        c.FPI = 20
        c.ClearLimits(True)
        Dim rc As Integer = c.Execute()
        ' The limits are shared by every coil in the process; put them back.
        c.ClearLimits(False)
        Assert.Equal(0, rc)
        Assert.InRange(c.OutQcoil(1), 40000, 120000)
    End Sub

End Class
