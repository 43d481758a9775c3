''' <summary>DX evaporator and air-cooled condenser, set up as NortaTec's AssignToDXClass and
''' AssignToCXClass do; refrigerant properties come from the Nist7 stand-in.</summary>
Public Class RefrigerantCoilTests

    ''' <summary>A 24 x 48 in, 10 FPI, 5/8 in R-410A evaporator at 4000 cfm, 80/67 °F, 45 °F suction.</summary>
    Friend Shared Function NewDX(rows As Short) As DXCoilBuzz
        Dim c As New DXCoilBuzz
        c.ProgramLimits = True : c.EnableDebug = False : c.ReturnAllGoodCircuits = False
        c.CoilType = "DX" : c.RefrigType = "R-410A" : c.CoilQty = 1 : c.FinH = 24 : c.FinL = 48 : c.NumRows = rows
        c.TubeDiam = "5/8" : c.FPI = 10 : c.FinMaterial = "AL" : c.FinThickness = 0.006 : c.TubeWallThick = 0.02
        c.CalcSCFM = True : c.CFM = 4000 : c.BP = 29.921 : c.EDB = 80 : c.EWB = 67
        c.SuperHeat = 10 : c.SuctionTemp = 45 : c.LiquidTemp = 100
        c.CircuitRatio = 0 : c.DesiredCircuitRatio = 0
        c.TubeEnhancement = "SMOOTH" : c.FinType = "CORRUGATED" : c.Manufacturer = "DORTATRO" : c.Company = ""
        c.Hand = "RIGHT" : c.ConnectSize = 2 : c.CircuitingType = "Intertwine Split (50/50)"
        ' All four DXCircuitPercent slots start at 0. The 50 that DXRatingAndCircuitSplit reads
        ' back from slot 1 is therefore set during Rating, not by this setup.
        For i As Integer = 1 To 4
            c.DXCircuitPercent(i) = 0
        Next
        c.WebApp = False
        Return c
    End Function

    ''' <summary>A 36 x 72 in, 3-row, 12 FPI, 1/2 in R-410A condenser at 8000 cfm, 95 °F air, 125 °F condensing.</summary>
    Friend Shared Function NewCX() As CXCoilBuzz
        Dim c As New CXCoilBuzz
        c.ProgramLimits = True : c.EnableDebug = False : c.ReturnAllGoodCircuits = False
        c.CoilType = "CX" : c.RefrigType = "R-410A" : c.CoilQty = 1 : c.FinH = 36 : c.FinL = 72 : c.NumRows = 3
        c.TubeDiam = "1/2" : c.FPI = 12 : c.FinMaterial = "AL" : c.FinThickness = 0.006 : c.TubeWallThick = 0.016
        c.CalcSCFM = True : c.CFM = 8000 : c.BP = 29.921 : c.EDB = 95 : c.VaporTemp = 180 : c.CondTemp = 125
        c.CircuitRatio = 0 : c.DesiredCircuitRatio = 0
        c.TubeEnhancement = "SMOOTH" : c.FinType = "CORRUGATED" : c.Manufacturer = "DORTATRO"
        ' distributor feeds split by the given percentages
        c.Hand = "RIGHT" : c.ConnectNum = 1 : c.ConnectSize = 4 : c.CircuitingType = "Face Split (1 to 4)"
        ' Feeds 1 and 2 each get half the circuits and feeds 3 and 4 get none.
        ' CXRatingAndCircuitSplit reads this back as 2, 2 and 0 circuits.
        c.CXCircuitPercent(1) = 50 : c.CXCircuitPercent(2) = 50 : c.CXCircuitPercent(3) = 0 : c.CXCircuitPercent(4) = 0
        Return c
    End Function

    <Fact>
    Public Sub DXRatingAndCircuitSplit()
        Dim c As DXCoilBuzz = NewDX(3)
        c.Rating()
        Assert.Equal(0, Len(c.ValidCircuitNotice))
        Assert.True(c.GoodCircuits > 0)
        Assert.InRange(c.GetQT, 105000.0F, 125000.0F)
        ' The lower end of the sensible range is fixed, and the upper end is QT itself, so the
        ' sensible part may never exceed the total.
        Assert.InRange(c.GetQs, 75000.0F, c.GetQT)
        Assert.InRange(c.GetLDB, 56.0F, 63.0F)
        ' four circuits split over two distributor feeds
        Assert.Equal(4.0F, c.NumberOfCircuits)
        Assert.Equal(0, Len(c.CircuitSplitError))
        Assert.Equal(50.0F, CSng(c.DXCircuitPercent(1)))
        ' Four circuits at 50 percent give each feed 4 × 0.5 = 2, so the first CircuitTable column
        ' reads 2 for feed 1 and for feed 2.
        Assert.Equal(2.0F, c.CircuitTable(1, 1))
        Assert.Equal(2.0F, c.CircuitTable(2, 1))
    End Sub

    <Fact>
    Public Sub DXSelection()
        Dim c As DXCoilBuzz = NewDX(2)
        ' The coil starts with 2 rows at 14 FPI, which falls short of 100000, and the test expects
        ' Selection to stop at 3 rows. With no circuit splits, every circuit sits on the first
        ' feed, which is why the last assertion compares CircuitTable(1, 1) with NumberOfCircuits.
        c.FPI = 14 : c.ConnectSize = 1 : c.CircuitingType = "No Circuit Splits" : c.DesiredQt = 100000
        c.Selection()
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.True(c.CoilDoesDuty)
        Assert.Equal(3S, c.NumRows)
        Assert.True(c.GetQT >= 100000)
        Assert.Equal(c.NumberOfCircuits, c.CircuitTable(1, 1))
    End Sub

    <Fact>
    Public Sub DXRatingWithNoAllSensibleCircuit()
        Dim c As DXCoilBuzz = NewDX(1)
        c.FinH = 12 : c.EWB = 0
        ' Rating runs on a pool task with a 60 s wait, so a search that never ends fails the test
        ' instead of hanging the run. A 12 in, 1-row coil with EWB 0 is the case expected to yield
        ' no all-sensible circuit.
        Assert.True(Threading.Tasks.Task.Run(Sub() c.Rating()).Wait(60000))
        Assert.Equal("No ALL Sensible Circuits were found for this coil.", c.ValidCircuitNotice)
    End Sub

    <Fact>
    Public Sub CXRatingAndCircuitSplit()
        Dim c As CXCoilBuzz = NewCX()
        c.Rating()
        Assert.Equal(0, Len(c.ValidCircuitNotice))
        Assert.True(c.GoodCircuits > 0)
        ' As a worked check, 8000 × 530 / 555 is about 7640 scfm. A leaving temperature of 115 °F
        ' would give 1.0845 × 7640 × 20, about 165700 Btu/h, inside this total range.
        Assert.InRange(c.GetQT, 150000.0F, 185000.0F)
        ' all of it sensible: 8000 cfm of 95 °F air is 8000 * 530 / 555 scfm, warmed at 1.0845 Btu/h per scfm and degree
        Assert.InRange(c.GetQs / (1.0845 * 8000 * 530 / 555 * (c.GetLDB - 95)), 0.98, 1.02)
        ' bubble point below condensing by the tube pressure drop and the blend's glide
        Assert.InRange(c.BubbleTemp, 118.0F, 125.0F)
        ' CXCircuitSplits is called directly before the table is read. With the 50/50/0/0 split
        ' from NewCX, four circuits give 2, 2 and 0 on feeds 1 to 3.
        c.CXCircuitSplits()
        Assert.Equal(4.0F, c.NumberOfCircuits)
        Assert.Equal(50.0F, CSng(c.CXCircuitPercent(2)))
        Assert.Equal(2.0F, c.CircuitTable(1, 1))
        Assert.Equal(2.0F, c.CircuitTable(2, 1))
        Assert.Equal(0.0F, c.CircuitTable(3, 1))
    End Sub

    <Fact>
    Public Sub CXSelection()
        Dim c As CXCoilBuzz = NewCX()
        ' Two rows at 14 FPI fall short of 150000, and Selection is expected to end at 3 rows with
        ' the duty met.
        c.NumRows = 2 : c.FPI = 14 : c.DesiredQt = 150000
        c.Selection()
        Assert.Equal(0, Len(c.SelectionNotice))
        Assert.True(c.CoilDoesDuty)
        Assert.Equal(3S, c.NumRows)
        Assert.True(c.GetQT >= 150000)
    End Sub

    <Fact>
    Public Sub CXSelectionKeepsRows()
        Dim c As CXCoilBuzz = NewCX()
        ' On the shorter 24 in face, the smaller 104000 duty is met by lowering FPI below 14 while
        ' NumRows stays at 2, which is the other way Selection can reach a duty.
        c.FinH = 24 : c.NumRows = 2 : c.FPI = 14 : c.DesiredQt = 104000
        c.Selection()
        Assert.True(c.CoilDoesDuty)
        Assert.Equal(2S, c.NumRows)
        Assert.True(c.FPI < 14)
        Assert.True(c.GetQT >= 104000)
    End Sub
End Class
