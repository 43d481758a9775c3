''' <summary>
''' clsEvap as CoilEngine drives it: a 30 x 48 in., 4-row, 12 FPI, 5/8 in. coil with R-410A at 45 F
''' suction, 10 F superheat and 5000 scfm of 80/67 F air.
''' </summary>
Public Class EvapTests

    ''' <summary>
    ''' Callers change fields on the returned coil and then call Execute. DataFilePath is the folder
    ''' of the assembly that holds clsEvap, so the refrigerant and surface data files must be copied
    ''' beside that assembly.
    ''' </summary>
    Private Shared Function NewEvap(ByVal Mode As String) As BravaTo.clsEvap
        Dim c As New BravaTo.clsEvap
        c.DataFilePath = IO.Path.GetDirectoryName(GetType(BravaTo.clsEvap).Assembly.Location)
        c.RefFileName = "R410A.MIX"
        c.ExecutionMode = Mode
        c.TubeOD = 5 : c.FIN_TYPE = "W" : c.FPI = 12 : c.Rows = 4 : c.Circuits = 10
        c.FinHeight = 30 : c.FinLength = 48
        c.TubeMatl = "CU" : c.TubeThickness = 0.016 : c.FinMatl = "AL" : c.FinThickness = 0.0077
        c.Conn_Tube = "L" : c.SameEnd = True : c.FlowType = 1
        c.Trss = 45 : c.SUPHT = 10 : c.Trliq = 100
        c.EDB = 80 : c.EWB = 67
        c.CFMT = "S" : c.CFM = 5000 : c.ALTD = 0
        Return c
    End Function

    <Fact>
    Public Sub Rate_GivesCapacityAndLeavingAir()
        Dim c = NewEvap("R")
        Assert.Equal(0, c.Execute())
        ' Results are read at index 0. In the split test, index 0 holds the sum of the split
        ' entries 1 and 2, so index 0 is the whole-coil figure.
        Dim Q As Double = c.OutQcoil(0), QS As Double = c.OutQSCoil(0), LDB As Double = c.OutLDB(0)
        Assert.InRange(Q, 130000, 220000)
        Assert.InRange(LDB, 52, 62)
        Assert.InRange(c.OutLWB(0), 50, LDB)
        ' The bounds 0.97 to 1.03 require the air-side heat worked from 5000 scfm and the leaving
        ' dry and wet bulbs to match the coil total within 3 %.
        Assert.InRange(AirSideHeat(5000, LDB, c.OutLWB(0)) / Q, 0.97, 1.03)
        ' Sensible heat agrees with the air temperature drop (1.08 Btu/h per scfm F).
        Assert.InRange(QS / (1.08 * 5000 * (80 - LDB)), 0.95, 1.05)
        ' This keeps the sensible heat ratio between 0.6 and 1.
        Assert.InRange(QS, 0.6 * Q, Q)
        Assert.InRange(c.OutAPD(0), 0.5, 1.5)
        Assert.InRange(c.OutDelPrCoil(0), 0.2, 10)
        ' The second argument is the failure message, so a failed certification shows the coil's
        ' error list.
        Assert.True(c.IsAHRI410Certified, OutErrorsText(c))
    End Sub

    <Theory>
    <InlineData(6)>
    <InlineData(8)>
    Public Sub HeaderTemperatureLoss_StepsUpTheHeaderAndRatesAgain(ByVal Rows As Integer)
        ' Six rows lose more than the allowed suction temperature in the first header, so the
        ' rating runs again from the first estimate with the next size up. Eight rows also rate
        ' where the surface turns from wet/dry to all wet, changing regime on every pass.
        Dim c = NewEvap("R")
        c.Rows = Rows
        Assert.Equal(0, c.Execute())
        Assert.InRange(AirSideHeat(5000, c.OutLDB(0), c.OutLWB(0)) / c.OutQcoil(0), 0.97, 1.03)
    End Sub

    <Fact>
    Public Sub HeaderTemperatureLoss_IsTheSaturationDropAcrossTheHeader()
        Dim c = NewEvap("R")
        Assert.Equal(0, c.Execute())
        Dim f As New BravaTo.clsNISTFluid
        f.FluidName = "R410A.MIX"
        ' The expected value is the saturation temperature at the 45 F saturation pressure plus
        ' the reported header pressure loss, less 45. For example, a sum that saturates at 46.2 F
        ' expects 1.2 F. The values are compared rounded to 2 decimals.
        Dim Expected As Double = f.VaporSatTemperature(f.VaporSatPressure(45) + c.OutHdrPressLoss(0)) - 45
        Assert.Equal(Expected, c.OutHdrTempLoss(0), 2)
    End Sub

    <Fact>
    Public Sub HeaderSize_UnknownConnectionEndsAndALargeCoilFallsBackToTheLargest()
        Dim c = NewEvap("R")
        c.ConnectionSize = "NONE"
        ' Running on a task and waiting at most 60 s makes a rating that never returns fail the
        ' test instead of hanging it. Wait returns False on timeout.
        Dim Rated = Threading.Tasks.Task.Run(Function() c.Execute())
        Assert.True(Rated.Wait(60000))
        Assert.Equal(17019, Rated.Result)
        c = NewEvap("R")
        ' A 72 x 180 in., 6-row, 48-circuit coil at 45000 scfm must still rate with code 0.
        c.FinHeight = 72 : c.FinLength = 180 : c.Rows = 6 : c.Circuits = 48 : c.CFM = 45000
        Assert.Equal(0, c.Execute())
    End Sub

    <Fact>
    Public Sub SplitCircuits_RatesEachSplitAndSumsThem()
        Dim c = NewEvap("C")
        ' The two split entries must give 4 and 6 circuits, which add up to the 10 circuits
        ' NewEvap sets.
        c.CircuitSplit(1) = "U04"
        c.CircuitSplit(2) = "U06"
        Assert.Equal(0, c.Execute())
        Assert.Equal(4, c.OutNCirc(1))
        Assert.Equal(6, c.OutNCirc(2))
        Assert.Equal(10, c.OutNCirc(0))
        ' Four circuits of ten against six gives a ratio of 0.667, which these capacity-ratio
        ' bounds bracket.
        Assert.InRange(c.OutQcoil(1) / c.OutQcoil(2), 0.6, 0.73)
        Assert.InRange((c.OutQcoil(1) + c.OutQcoil(2)) / c.OutQcoil(0), 0.999999, 1.000001)
        Assert.InRange(c.OutQcoil(0), 130000, 220000)
    End Sub

    <Fact>
    Public Sub AhriPoint_RatesAtStandardAirAndGivenCapacity()
        Dim c = NewEvap("P")
        ' The zeroed air conditions and the 2000 ft altitude must be replaced by Execute. The 30 x
        ' 48 in. face is 1440 in2, or 10 ft2, so 500 fpm gives the 5000 SCFM checked below.
        c.EDB = 0 : c.EWB = 0 : c.ALTD = 2000 : c.CFM = 4000
        c.TargetCapacity = 100000
        Assert.Equal(0, c.Execute())
        ' 500 fpm over 10 ft2 at sea level, 80/67 F entering air.
        Assert.Equal(80, c.EDB)
        Assert.Equal(67, c.EWB)
        Assert.Equal(0, c.ALTD)
        Assert.Equal(5000, c.SCFM, 6)
        Dim DelP100 As Double = c.OutDelPrCoil(0)
        Assert.InRange(DelP100, 0.1, 5)
        ' Raising the target by a factor of 1.5 must raise the coil pressure drop by 1.5 to 4
        ' times the 100000 Btu/h figure.
        c.TargetCapacity = 150000
        Assert.Equal(0, c.Execute())
        Assert.InRange(c.OutDelPrCoil(0), 1.5 * DelP100, 4 * DelP100)
    End Sub

    <Fact>
    Public Sub Selection_FindsTheSmallestCoilForTheTarget()
        Dim c = NewEvap("S")
        ' Zero rows, fins per inch and circuits leave them for the selection to choose.
        c.Rows = 0 : c.FPI = 0 : c.Circuits = 0
        c.TargetCapacity = 100000
        Assert.Equal(0, c.Execute())
        Assert.True(c.OutQcoil(1) >= 100000, OutErrorsText(c))
        ' Entry 2 must fall short of the target while entry 1 meets it.
        Assert.True(c.OutQcoil(2) < 100000)
        Assert.InRange(c.OutRows(1), 1, 12)
        Assert.InRange(c.OutFPI(1), 4, 16)
    End Sub

    <Fact>
    Public Sub Parameters_WrittenBackRateTheSameCoil()
        Dim c = NewEvap("R")
        Assert.Equal(0, c.Execute())
        Dim c2 As New BravaTo.clsEvap
        ' c2 gets no other setup, so everything Execute needs, the data folder included, has to
        ' travel through Parameters.
        c2.Parameters = c.Parameters
        Assert.Equal("R410A.MIX", c2.RefFileName)
        Assert.Equal(12, c2.FPI)
        Assert.Equal(4, c2.Rows)
        Assert.Equal(0, c2.Execute())
        Assert.InRange(c2.OutQcoil(0) / c.OutQcoil(0), 0.999999, 1.000001)
    End Sub

    <Fact>
    Public Sub InputOutsideTheLimits_IsRefused()
        Dim c = NewEvap("R")
        c.FPI = 20
        Assert.Equal(-1, c.Execute())
        ' The message must match exactly, including the padded spaces around the limits.
        Assert.Contains("Fins per inch (20 FPI) is outside of the range of   4 thru  16", OutErrorsText(c))
    End Sub

    <Fact>
    Public Sub MissingDataFiles_FindNoSurface()
        ' CreateDirectory does nothing if the folder is already there, so reruns reuse the same
        ' empty folder.
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "BravaToNoData")
        IO.Directory.CreateDirectory(Folder)
        Dim c = NewEvap("R")
        c.DataFilePath = Folder
        ' The read failure is already listed once DataFilePath is assigned, before Execute runs.
        Assert.Contains("Failed to read Datafiles in folder:[" & Folder & "]", OutErrorsText(c))
        Assert.Equal(17007, c.Execute())
        Assert.Contains("Cannot find the fin surface", OutErrorsText(c))
    End Sub

    <Fact>
    Public Sub UnknownRefrigerant_IsRefused()
        Dim c = NewEvap("R")
        c.RefFileName = "R999.FLD"
        ' A refrigerant file name that is not recognised leaves Ref at 0.
        Assert.Equal(0, c.Ref)
        Assert.Equal(-1, c.Execute())
        Assert.Contains("Illegal Refrigerant", OutErrorsText(c))
    End Sub

End Class
