' Rates a finned-tube coil that exchanges heat between moist air and a liquid in the tubes, and
' returns an integer status with results written back through ByRef arguments. RateFluid finds the
' tube count, areas, air-side and fin resistances and entering air state. It then starts from a
' capacity guess and loops until that estimate matches the capacity computed for a dry, wet or
' partly wet coil, and finally fills in leaving air and fluid states, pressure drops and volume.
' ARIInternalHTCoef and dblTubeSurfaceMultiplier feed the tube-side coefficient.
' CalcFluidPressureDrop, CalcFluidHdrPressureDrop and FindHeaderSize give tube and header pressure
' drop, and CalcFluidVolume gives the contained gallons. The module fields JfzMultiplier and
' FFactMultiplier are shared state: RateFluid must set them before the heat-transfer and
' pressure-drop calls that read them.
Option Strict Off
Option Explicit On

Module Fluid

    ' For the mfg application or a DLL run in the fully developed regime use 1.
    Private JfzMultiplier As Double = 1.0#
    ''' <summary>
    ''' Read by CalcFluidPressureDrop as a friction-factor multiplier. RateFluid resets it to
    ''' FFactMult times the tube-surface friction factor right before each pressure-drop call, so a
    ''' direct outside call to CalcFluidPressureDrop uses whatever value was left here last.
    ''' </summary>
    Private FFactMultiplier As Double = 1.0#

    ' Execution Modes:   (ExecMode)
    ' B - AHRI Rating 
    ' S - Simulation 
    ' U - Based on Qest, UA, or Delta T - Entering air temp and Flow Rate rating method.

    Public Function RateFluid( _
                ByRef ExecutionMode As String, _
                ByRef FlowType As Integer, _
                ByRef theFluid As Object, _
                ByRef TubeOD As Integer, _
                ByRef finSur As String, _
                ByRef fpi As Integer, _
                ByRef Rows As Integer, _
                ByRef FH As Double, _
                ByRef FL As Double, _
                ByRef Ncirc As Integer, _
                ByRef NTubes As Integer, _
                ByRef DropT As Integer, _
                ByRef connectionEnd As Integer, _
                ByRef IFF As Double, _
                ByRef OFF As Double, _
                ByRef Sr As Double, _
                ByRef Sf As Double, _
                ByRef Dot As Double, _
                ByRef Dit As Double, _
                ByRef RBE As Double, _
                ByRef strTubeSurface As String, _
                ByRef MaxFPD As Double, _
                ByRef MaxFluidVelocity As Double, _
                ByRef Kt As Double, _
                ByRef Yf As Double, _
                ByRef Kf As Double, _
                ByRef Altitude As Double, _
                ByRef CFMsa As Double, _
                ByRef Ta1db As Double, _
                ByRef Ta1wb As Double, _
                ByRef Tfz1 As Double, _
                ByRef Tfz2 As Double, _
                ByRef GPM As Double, _
                ByRef CapacityMult As Double, _
                ByRef JfzMult As Double, _
                ByRef FFactMult As Double, _
                ByRef ConnTube As String, _
                ByRef bUseOldARICalcs As Boolean, _
                ByRef Qcoil As Double, _
                ByRef QScoil As Double, _
                ByRef LDB As Double, _
                ByRef LWB As Double, _
                ByRef LFT As Double, _
                ByRef DegWt As Double, _
                ByRef MoistAir As Double, _
                ByRef FluidVel As Double, _
                ByRef FPD As Double, _
                ByRef Gallons As Double, _
                ByRef ConnSize As String, _
                ByRef ConnNumber As Long, _
                ByRef Re As Double, _
                ByRef Wfzt As Double, _
                ByRef EFFfz As Double, _
                ByRef CRR As Double, _
                ByRef VfzConn As Double, _
                ByRef Twallfreeze As Double, _
                ByRef Tcollar2 As Double, _
                ByRef APD As Double, _
                ByRef FluidPDTubesRB As Double, _
                ByRef FluidPDHeadersConnections As Double, _
                ByRef FluidSideThermalResistance As Double, _
                ByRef TubeWallThermalResistance As Double, _
                ByRef FinThermalResistance As Double, _
                ByRef FinEfficiency As Double _
            ) As Integer

        ' Surface areas per face area and row
        Dim AreaD As Double
        Dim Ao As Double              ' Exterior surface area
        Dim Ap As Double              ' Primary (tube) surface area
        Dim Af As Double              ' Fin surface area
        Dim AoAi As Double            ' Exterior / inside area ratio
        ' Fraction of the exterior area that is fin; surface efficiency is formed as 1 -
        ' FinAreaRatio * (1 - FinEff), so only the fin share is derated.
        Dim FinAreaRatio As Double

        ' Fin calculation results
        Dim FinRes As Double
        Dim FinEff As Double
        Dim FinParam3 As Double
        Dim FinParam4 As Double
        Dim FinParam5 As Double
        Dim FinParam6 As Double

        Dim WaterRemoved As Double
        Dim TdbOut As Double
        Dim SurfEffDry As Double
        Dim SurfEffWet As Double
        Dim HiFluid As Double
        Dim EnthOut As Double
        Dim RAirWet As Double
        Dim ReFluid As Double
        Dim RFinDry As Double
        Dim RFinWet As Double
        Dim RTotalDry As Double
        Dim TdbBoundary As Double
        Dim TSurfWet As Double
        Dim QDry As Double
        Dim QWet As Double
        Dim EnthBoundary As Double
        Dim HSurfIn As Double
        Dim HSurfBnd As Double
        Dim TSurfIn As Double
        Dim TSurfBnd As Double
        Dim bAllWet As Boolean
        Dim bAllDry As Boolean
        Dim bPartWet As Boolean
        Dim TdbLeaving As Double
        Dim TwbLeaving As Double
        Dim ResRatio As Double
        Dim RowsWet As Double
        Dim RowsDry As Double
        Dim AreaWet As Double
        Dim AreaDry As Double
        Dim AreaCoil As Double
        Dim QCondensate As Double
        Dim QestNegLog As Double
        Dim EffCalc As Double
        Dim NtuPrevA As Double
        Dim NtuPrevB As Double
        Dim EnthRatio As Double
        Dim EnthEff As Double

        ' Value returned by procedure
        Dim bError As Boolean
        ' Set to 1E-6 below and multiplied by a diameter ratio inside every tube-side resistance
        ' sum, alongside the inside fouling IFF.
        Dim TN As Double
        Dim FaceArea As Double
        Dim HoAir As Double
        Dim HoWet As Double
        Dim MaxTubes As Integer
        Dim TotalTubes As Double
        Dim TubesPerRow As Double
        Dim NtuDry As Double
        Dim NtuWet As Double
        Dim Qcalc As Double
        Dim QestHigh As Double
        Dim Qmax As Double
        Dim Qest As Double
        Dim QestLast As Double
        Dim RTubeWall As Double
        Dim UoArea As Double
        Dim FaceVel As Double
        Dim FaceVelApd As Double
        Dim FaceVelStd As Double
        Dim bTubesGiven As Boolean
        Dim PctFinStr As Double
        Dim FinBaseThk As Double
        Dim CoilDepth As Double
        Dim CoilAreaRows As Double
        Dim WaterFilmThk As Double
        Dim WaterCond As Double
        Dim strConnSize As String
        Dim lngConnNumber As Long
        Dim iOpt As Integer
        Dim UnusedTubes As Integer
        Dim FlowArea As Double
        Dim EnthSlope As Double
        Dim CpFluid As Double
        Dim MassFlux As Double
        Dim EnthIn As Double
        Dim EnthAvg As Double
        Dim HSurfAvg As Double
        Dim LDratio As Double
        Dim SatSlope As Double
        Dim MuFluid As Double
        Dim KFluid As Double
        Dim RhoFluid As Double
        Dim ViscCorr As Double
        Dim Prandtl As Double
        Dim TdbIn As Double
        Dim TdpIn As Double
        Dim EnthSatDp As Double
        Dim TFluidAvg As Double
        Dim TWallFluid As Double
        Dim AirDensity As Double
        Dim CRRLatent As Double
        Dim RWetSurf As Double
        Dim EnthSatFluidIn As Double
        Dim EnthSurfEff As Double
        Dim LMED As Double
        Dim RAir As Double
        Dim RAirFin As Double
        Dim TSurfEff As Double
        Dim FluidVelocity As Double
        Dim CoilPu As Double
        Dim TubeWall As Double
        Dim FinCount As Double
        Dim WInGr As Double
        Dim WInLb As Double
        Dim WOutGr As Double
        Dim WOutLb As Double
        Dim WSat As Double
        Dim TwbSat As Double
        ' 0 for an all-dry coil, 1 for partly wet and 2 for all wet, matching the three Boolean
        ' flags set in the loop.
        Dim WetState As Integer
        Dim bConverged As Boolean
        Dim DeltaTEff As Double
        Dim ConvA As Double
        Dim ConvB As Double
        ' Pass counter that GlobalSubs.Converge advances; the main loop stops once it reaches 50
        ' and the final results are only kept when it stays below 50.
        Dim XLoop As Integer
        ' Counts passes where the estimate was forced (clamped, halved or redirected) rather than
        ' converged normally; over 30 ends the loop and over 28 turns the result into status 12.
        Dim XLoopForced As Integer
        Dim TFluidBnd As Double
        Dim CpAirIn As Double
        Dim CpAirOut As Double
        Dim CpAirAvg As Double
        Dim RTotalBnd As Double
        Dim UoBnd As Double
        Dim NtuBnd As Double
        Dim EffBnd As Double
        Dim CRRBnd As Double
        Dim DeltaTMax As Double
        Dim DeltaTFluid As Double
        Dim WfztNtu As Double
        Dim EnthFluidIn As Double
        Dim EnthFluidAir As Double
        Dim TProp As Double
        Dim strMsg As String = ""

        ' Default subroutine return value to zero
        RateFluid = 0 ' Indicates Normal Return
        ' Status codes set below: 0 normal, -1 more rows needed in simulation, 4 unknown FlowType,
        ' 5 row count not allowed for FlowType, 6 circuit count not valid, 12 no convergence, 13
        ' pressure drop over limit, 14 velocity over limit, 17 zero air-side coefficient, 21
        ' required capacity above maximum, 22 Reynolds number too low, -28 iteration abort, 20000
        ' and up for exceptions.
        bError = False

        ' A maximum velocity of exactly 9999 sets bError, which in this routine switches off the
        ' FlowType row check, the velocity and pressure-drop limits and the low-Reynolds check
        ' rather than reporting an error.
        If MaxFluidVelocity = 9999 Then
            bError = True
        End If

        Dim bFreezingSim As Boolean
        Dim bNoWetBulb As Boolean
        Dim JfzCapMult As Double ' If the entering fluid is warmer than the entering tdb then this is a freezing simulation.
        ' Fluid warmer than the entering air makes a heating (freezing-protection) run. JfzCapMult
        ' = -1 flips the sign of every temperature difference so capacity stays positive; with
        ' Tfz1 = 120 and Ta1db = 70, Wfzt * Cp * (-1) * (70 - 120) is positive.
        If Tfz1 > Ta1db Then
            bFreezingSim = True
            JfzCapMult = -1.0#
        Else
            bFreezingSim = False
            JfzCapMult = 1.0#
        End If

        TN = 0.000001

        ' Outputs start at sentinel values (-1, 9999, 0) so a caller can tell they were not
        ' computed when the function exits early with a status code.
        LDB = -1
        APD = -1
        DegWt = -1
        Twallfreeze = 9999
        Tcollar2 = 9999
        VfzConn = -1
        FluidPDTubesRB = 0.0#
        FluidPDHeadersConnections = 0.0#
        FluidSideThermalResistance = 0.0#
        TubeWallThermalResistance = 0.0#
        FinThermalResistance = 0.0#
        FinEfficiency = 0.0#

        Dim Tfzcoeff As Double
        ' Both branches load JfzMultiplier the same way; only the Reynolds floor differs, 500 for
        ' fluid numbers 1 and 2 and 1500 for any other fluid, and a tube Reynolds number below it
        ' gives status 22.
        If theFluid.FluidNumber = 1 Or theFluid.FluidNumber = 2 Then
            JfzMultiplier = JfzMult 'Can chg based on Vfz
            Tfzcoeff = 500.0
        Else
            JfzMultiplier = JfzMult 'Can chg based on Vfz
            Tfzcoeff = 1500.0
        End If
        FFactMultiplier = FFactMult

        Dim CapMult As Double
        ' A capacity multiplier outside 0.8 to 1.2 is ignored and treated as 1, which makes the
        ' air-side derating below and the simulation row estimate neutral.
        If CapacityMult < 0.8 Or CapacityMult > 1.2 Then
            CapMult = 1
        Else
            CapMult = CapacityMult
        End If

        Dim bUseFlow As Boolean
        bUseFlow = False
        ' A nonzero GPM fixes the flow and the leaving fluid temperature is solved for; zero GPM
        ' means the flow is solved for from the leaving temperature Tfz2.
        If GPM <> 0 Then bUseFlow = True

        Try
            If Not bError Then
                ' FlowType 0 allows at most 3 rows, 1 needs at least 3 and 2 needs exactly 2; a
                ' mismatch returns 5 and any other FlowType returns 4.
                Select Case FlowType
                    Case 0
                        If Rows > 3 Then
                            RateFluid = 5
                            Exit Function
                        End If
                    Case 1
                        If Rows < 3 Then
                            RateFluid = 5
                            Exit Function
                        End If
                    Case 2
                        If Rows <> 2 Then
                            RateFluid = 5
                            Exit Function
                        End If
                    Case Else
                        RateFluid = 4
                        Exit Function
                End Select
            End If

            bTubesGiven = False
            ' A nonzero NTubes means the caller fixed the tubes per circuit, so the circuit count
            ' is checked only against the tube capacity of the face instead of against the valid
            ' circuit options.
            If NTubes <> 0 Then
                bTubesGiven = True
            End If

            ' Face area of the coil ft^2
            FaceArea = FH * FL / 144
            FaceVel = CFMsa / FaceArea
            HoAir = FinTubeCalcs.CalcHT(TubeOD, finSur, fpi, Rows, FaceVel, True)
            ' Derates the air-side coefficient when CapMult is below 1 and raises it when above.
            ' For Rows = 4, fpi = 12 and CapMult = 0.9 the factor is 1 - 4 * 0.723 * 1.116 * 0.1,
            ' about 0.68.
            HoAir *= 1 - 4 * (Rows / 6) ^ 0.8 * (fpi / 10) ^ 0.6 * (1 - CapMult)
            ' A zero coefficient returns 17. A value below 1 is taken as a resistance and
            ' inverted, so CalcHT may hand back either form.
            If HoAir <> 0 Then
                If HoAir < 1 Then
                    HoAir = 1 / HoAir
                End If
            Else
                RateFluid = 17
                Exit Function
            End If
            ' Adds the outside fouling OFF in series with the clean air-side resistance.
            HoAir = 1 / (1 / HoAir + OFF)
            ' Tubes per row is the fin height over the tube spacing; CInt rounds the
            ' row-times-tube product to the nearest integer, so fractional tube counts round
            ' rather than truncate.
            TubesPerRow = FH / Sf
            MaxTubes = CInt(Rows * TubesPerRow)
            ' Preset to 6 so that an Ncirc not found among the valid options, or fixed tubes that
            ' exceed MaxTubes, leaves 6 as the returned status.
            RateFluid = 6

            If Not bTubesGiven Then
                UnusedTubes = 0
                TotalTubes = MaxTubes
                ' Fills Globals_Calcs.NcircArray with the allowed circuit counts and searches it
                ' for Ncirc. A match gets its unused tubes for Int(MaxTubes / Ncirc) tubes per
                ' circuit; for example MaxTubes = 48 and Ncirc = 8 gives 6 tubes per circuit.
                Globals_Calcs.numCirOptions = MfgSubs.ValidCircuitOptionsCalsatra(Rows, MaxTubes, Globals_Calcs.NcircArray, connectionEnd, 0)
                For iOpt = 1 To Globals_Calcs.numCirOptions
                    If Ncirc = Globals_Calcs.NcircArray(iOpt) Then
                        MfgSubs.ValidCalsatraCircuit(CInt(Int(MaxTubes / Ncirc)), Rows, MaxTubes, Nothing, UnusedTubes)
                        RateFluid = 0
                        Exit For
                    End If
                Next
                TotalTubes -= UnusedTubes
            Else
                ' With fixed tubes the total is simply Ncirc * NTubes, and it must fit the face; 8
                ' circuits of 7 tubes on a 48-tube face exits with the preset 6.
                If Ncirc * NTubes > MaxTubes Then
                    Exit Function
                End If
                TotalTubes = Ncirc * NTubes
                RateFluid = 0
            End If
            If RateFluid <> 0 Then
                Exit Function
            End If

            ' Fin-record values are read from the shared FinTubeCalcs.HtAPDRecord1 after the
            ' CalcHT call; a zero fin base thickness falls back to 0.006.
            PctFinStr = FinTubeCalcs.HtAPDRecord1.coil_pct_fin_str
            CoilPu = FinTubeCalcs.HtAPDRecord1.coil_pu
            FinBaseThk = FinTubeCalcs.HtAPDRecord1.yfin_base
            If FinBaseThk = 0 Then
                FinBaseThk = 0.006
            End If
            ' Coil depth is the row pitch times rows, enlarged by the PctFinStr percentage.
            CoilDepth = Rows * Sr * (1 + PctFinStr / 100)
            RAirFin = 1 / HoAir
            CoilAreaRows = FaceArea * Rows
            TubeWall = (Dot - Dit) / 2
            FinCount = FL * fpi
            FinTubeCalcs.Calc_SurfArea(Rows, TotalTubes, Dit, TubeWall, FL, FinCount, FH, Yf, Sr, Sf, CoilPu, PctFinStr, FaceArea, Af, Ap, Ao, AoAi, Dot, AreaD, CoilDepth)
            ' Dividing by face area times rows makes every area a per-face-area, per-row value;
            ' the loop multiplies back by Rows * FaceArea (AreaCoil) to get totals.
            AreaD /= CoilAreaRows
            Ao /= CoilAreaRows
            Af /= CoilAreaRows
            Ap /= CoilAreaRows
            FinAreaRatio = Af / Ao
            ' Air-pressure-drop velocity: the face velocity scaled by fin and primary area weights
            ' of the free-gap ratio with FinBaseThk in place of the fin thickness Yf. It is used
            ' only for CalcAPD at the end.
            FaceVelApd = FaceVel * (Af * (1 - fpi * FinBaseThk) / (1 - fpi * Yf) + Ap * (Sf - (Dot + 2 * FinBaseThk)) / (Sf - (Dot + 2 * Yf))) / Ao
            ' Total inside flow area of Ncirc tubes in square feet, with 0.7853975 as pi/4 and the
            ' inch diameter squared divided by 144.
            FlowArea = 0.7853975 * Dit ^ 2 / 144 * Ncirc
            LDratio = FL / Dit
            FaceVelStd = CFMsa / FaceArea

            ' Entering air conditions
            TdpIn = 0
            ' Saturation humidity at the entering dry bulb, capped at 3.85 or else halved, becomes
            ' the fallback moisture used when no wet bulb is given for a heating run or the given
            ' wet bulb is below the matching TwbSat.
            WSat = Globals_Calcs.MelneNia.HDHumidityRatio_DB_WB(Ta1db, Ta1db, Altitude)
            If WSat >= 3.85 Then
                WSat = 3.85
            Else
                WSat *= 0.5
            End If
            TwbSat = Globals_Calcs.MelneNia.HDWetBulb(Ta1db, WSat, Altitude)
            bNoWetBulb = False
            ' And binds tighter than Or here, so the fallback applies for (heating run with Ta1wb
            ' = 0) or for any Ta1wb below TwbSat; only the first case later forces the leaving wet
            ' bulb to 0.
            If bFreezingSim And Ta1wb = 0 Or Ta1wb < TwbSat Then
                WInGr = WSat
                If bFreezingSim And Ta1wb = 0 Then
                    bNoWetBulb = True
                End If
                Ta1wb = TwbSat
            End If
            ' Grains are divided by 7000 to give pounds of water per pound of dry air.
            WInGr = Globals_Calcs.MelneNia.HDHumidityRatio_DB_WB(Ta1db, Ta1wb, Altitude)
            WInLb = WInGr / 7000
            EnthIn = Globals_Calcs.MelneNia.HDEnthalpy(Ta1db, WInGr, Altitude)
            ' Air density is fixed at 0.075 regardless of Altitude; every 60 * AirDensity * CFM /
            ' (1 + W) term below is the dry-air mass flow per hour.
            AirDensity = 0.075
            TdpIn = Globals_Calcs.MelneNia.HDDewPoint(WInGr, Altitude)
            EnthSatDp = Globals_Calcs.SatEnthalpy(TdpIn, Altitude)
            CpAirIn = GlobalSubs.calcHDSpecificHeat(Ta1db, Ta1wb, Altitude)
            ' The leaving-air specific heat starts halfway between the entering value and 0.24;
            ' the wet branch of the loop replaces it once a leaving state exists.
            CpAirOut = 0.24 + (CpAirIn - 0.24) / 2
            CpAirAvg = (CpAirIn + CpAirOut) / 2

            ' Fin efficiency is first computed with the dry air-side resistance; the wet branch
            ' calls Calc_FinEff again with the wet resistance, which overwrites FinRes and FinEff.
            FinTubeCalcs.Calc_FinEff(Dot, Dit, FH, TotalTubes, Yf, RAirFin, Kf, Ao, Af, Kt, CoilDepth, Ap, AoAi, FinRes, FinEff, FinParam3, FinParam4, FinParam5, FinParam6)
            SurfEffDry = 1 - FinAreaRatio * (1 - FinEff)
            ' Cylindrical wall conduction, ln(Dot / Dit) over the tube conductivity, referred to
            ' the outside area through AoAi.
            RTubeWall = AoAi * Dit / (24 * Kt) * Math.Log(Dot / Dit)
            TdbIn = Ta1db
            RAir = 1 / HoAir
            ' Written so that RAir + RFinDry equals RAir / SurfEffDry, folding the fin loss into
            ' an extra series resistance.
            RFinDry = (1 - SurfEffDry) / SurfEffDry * RAir

            ' Fluid flow and leaving fluid temperature estimate
            If bUseFlow Then
                ' Known flow: mass flow per hour from GPM and density at the inlet temperature,
                ' then air-to-fluid capacity ratios for sensible (CRR) and enthalpy (CRRLatent)
                ' driving forces.
                Wfzt = GPM * 60 * 0.13368055555555555 * theFluid.LiquidDensity(Tfz1)
                CRR = 60 * AirDensity * (CFMsa / (1 + WInLb)) * CpAirIn / (Wfzt * theFluid.LiquidSpecificHeat(Tfz1))
                CRRLatent = 60 * AirDensity * (CFMsa / (1 + WInLb)) / (Wfzt * theFluid.LiquidSpecificHeat(Tfz1))
                ' Sets the first leaving-temperature guess from the smaller capacity side. Cooling
                ' with Ta1db = 80, Tfz1 = 45 and CRR = 0.5 gives DeltaTMax = 0.5 * 35 - 0.1 =
                ' 17.4, capped at 10, so Tfz2 starts at 55.
                If bFreezingSim Then
                    If CRR <= 1 Then
                        DeltaTMax = CRR * (Tfz1 - Ta1db) - 0.1
                    Else
                        DeltaTMax = 1 / CRR * (Tfz1 - Ta1db) - 0.1
                    End If
                    DeltaTFluid = Math.Min(20, DeltaTMax)
                Else
                    If CRR <= 1 Then
                        DeltaTMax = CRR * (Ta1db - Tfz1) - 0.1
                    Else
                        DeltaTMax = 1 / CRR * (Ta1db - Tfz1) - 0.1
                    End If
                    EnthSatFluidIn = Globals_Calcs.SatEnthalpy(Tfz1, Altitude)
                    ' For cooling the limit may also come from the enthalpy difference to
                    ' saturation at the fluid inlet, but never beyond 0.1 degree short of the full
                    ' air-to-fluid difference.
                    DeltaTMax = Math.Max(DeltaTMax, Math.Min(Ta1db - Tfz1 - 0.1, CRRLatent * (EnthIn - EnthSatFluidIn)))
                    DeltaTFluid = Math.Min(10, DeltaTMax)
                End If
                Tfz2 = Tfz1 + JfzCapMult * DeltaTFluid
            Else
                ' Unknown flow: a missing Tfz2 defaults to 20 degrees below the inlet for heating
                ' or 10 above for cooling.
                If bFreezingSim Then
                    If Tfz2 = 0 Then
                        Tfz2 = Tfz1 - 20
                    End If
                    EFFfz = (Tfz1 - Tfz2) / (Tfz1 - TdbIn)
                Else
                    If Tfz2 = 0 Then
                        Tfz2 = Tfz1 + 10
                    End If
                    EFFfz = (Tfz2 - Tfz1) / (TdbIn - Tfz1)
                End If
                ' A first NTU estimate from a rough overall coefficient: dew point below the fluid
                ' inlet means a dry coil; otherwise the wet form drops the air specific heat and
                ' takes 80 percent.
                If TdpIn < Tfz1 Then
                    UoArea = Ao / (FinRes + AoAi / 300)
                    NtuDry = UoArea * Rows / (4.5 * (FaceVel / (1 + WInLb)) * CpAirIn)
                Else
                    UoArea = Ao / (CpAirIn * FinRes / 0.8 + 1 * AoAi / 300)
                    NtuDry = UoArea * Rows / (4.5 * (FaceVel / (1 + WInLb)))
                    NtuDry *= 0.8
                End If
                EFFfz = 1 - 2.718281828 ^ (-NtuDry)
                CpFluid = theFluid.LiquidSpecificHeat((Tfz2 + Tfz1) / 2)
                ' Two flow estimates are averaged, one from the NTU-based effectiveness and one
                ' from an energy balance that leaves a one-degree approach at the air side; the
                ' result is capped at 4000 per circuit.
                WfztNtu = (1 - EFFfz) / EFFfz * UoArea * Rows * FaceArea / CpFluid
                If bFreezingSim Then
                    Wfzt = (Tfz1 - (TdbIn + 1)) * 60 * AirDensity * CpAirIn * (CFMsa / (1 + WInLb)) / (CpFluid * (Tfz1 - Tfz2))
                Else
                    Wfzt = (TdbIn - (Tfz1 + 1)) * 60 * AirDensity * CpAirIn * (CFMsa / (1 + WInLb)) / (CpFluid * (Tfz2 - Tfz1))
                End If
                Wfzt = (Wfzt + WfztNtu) / 2
                Wfzt = Math.Min(Wfzt, 4000 * Ncirc)
            End If

            TFluidAvg = (Tfz1 + Tfz2) / 2
            ' First tube-wall temperature guess, a quarter of the way from the average fluid
            ' temperature toward the entering air; the loop replaces it once the capacity is near
            ' convergence.
            TWallFluid = TFluidAvg + JfzCapMult * ((TdbIn - TFluidAvg) / 2) / 2
            If bFreezingSim Then
                ViscCorr = 1.02
            Else
                ViscCorr = 0.985
            End If
            WOutLb = WInLb
            Qest = 0
            ConvA = 0
            ConvB = 0
            XLoop = 0
            QestHigh = 0
            XLoopForced = 0

            EnthFluidIn = theFluid.LiquidEnthalpy(Tfz1)
            ' Fluid enthalpy evaluated at the entering air temperature, not below the fluid's
            ' triple point, bounds the heat the fluid could take up.
            EnthFluidAir = theFluid.LiquidEnthalpy(Math.Max(TdbIn, CDbl(theFluid.TriplePointTemperature)))
            TProp = (TdbIn + Tfz1) / 2
            TProp = Math.Max(TProp, CDbl(theFluid.FreezingPoint))
            CpFluid = theFluid.LiquidSpecificHeat(TProp)
            EnthSatFluidIn = Globals_Calcs.SatEnthalpy(Tfz1, Altitude)

            ' Maximum possible capacity
            If bUseFlow Then
                ' With known flow the upper bound is the fluid heated or cooled all the way to the
                ' entering air temperature.
                Qmax = Wfzt * CpFluid * JfzCapMult * (TdbIn - Tfz1)
            Else
                Qmax = 9999999.0
                Dim WfztRows As Double
                ' Without known flow Qmax starts as a large placeholder, and the flow is capped
                ' twice; the second cap scales with rows, so 3 rows allow Rows / (3 + Rows) = half
                ' of WfztMax.
                Dim WfztMax As Double = Qmax / (JfzCapMult * (Tfz2 - Tfz1) * CpFluid) * 0.98
                Wfzt = Math.Min(Wfzt, WfztMax)
                WfztRows = Rows / (3 + Rows) * WfztMax
                Wfzt = Math.Min(Wfzt, WfztRows)
            End If
            ' With a dew point above the leaving fluid temperature, the bound also comes from the
            ' air enthalpy drop to saturation at the fluid inlet; QCondensate is still zero here.
            ' Otherwise the sensible bound is scaled up by the DewFrac latent share.
            If TdpIn > Tfz2 Then
                Qmax = Math.Min(Qmax, 60 * AirDensity * (CFMsa / (1 + WInLb)) * JfzCapMult * (EnthIn - EnthSatFluidIn)) - QCondensate
            Else
                Dim DewFrac As Double = ((EnthIn - EnthSatFluidIn) / (CpAirIn * (TdbIn - Tfz1)) - 1) * (TdpIn - Tfz1) / (Tfz2 - Tfz1)
                Qmax = Math.Min(Qmax, (DewFrac + 1) * (60 * AirDensity * CpAirIn * (CFMsa / (1 + WInLb)) * JfzCapMult * (TdbIn - Tfz1)))
            End If

            ' Fluid properties at the average fluid temperature
            TProp = Math.Max(TFluidAvg, CDbl(theFluid.FreezingPoint))
            ' The fluid object's Temperature is set first and the properties are then read without
            ' an argument, so this order must stay.
            theFluid.Temperature = TProp
            RhoFluid = theFluid.LiquidDensity
            CpFluid = theFluid.LiquidSpecificHeat
            MuFluid = theFluid.LiquidViscosity
            KFluid = theFluid.LiquidConductivity
            If bUseFlow Then
                ' 8.0208333... equals 60 times 0.1336805..., so these two lines are exact inverses
                ' between GPM and hourly mass flow at the current density.
                Wfzt = GPM * 60 * 0.13368055555555555 * RhoFluid
            Else
                GPM = Wfzt / (8.020833333333334 * RhoFluid)
            End If

            ' Simulation - check the number of rows needed for the required capacity
            If ExecutionMode = "S" Then
                ' In simulation mode Qcoil arrives as the required capacity and is cleared to -1.
                ' A requirement above Qmax returns 21.
                Dim QReq As Double = Qcoil
                Qcoil = -1
                If QReq > Qmax Then
                    RateFluid = 21
                    Exit Function
                End If
                If QReq > 0 Then
                    Dim RowsReq As Double = 0
                    Dim DeltaT As Double = 0
                    If TdpIn < Tfz1 Then
                        DeltaT = JfzCapMult * (Ta1db - Tfz1)
                        ' Inverts an effectiveness relation for the NTU needed and converts it to
                        ' rows with a dry or wet overall coefficient, depending on whether the dew
                        ' point is below the fluid inlet.
                        Dim EffReq As Double = QReq / CapMult / (1.09 * CFMsa) / DeltaT
                        If EffReq < 1 Then
                            Dim NtuReq As Double = -Math.Log((1 - EffReq) * 1.1) / 1.1
                            Dim UoDry As Double = Ao / (1 / (SurfEffDry * HoAir) + AoAi / 600)
                            RowsReq = NtuReq * 1.09 * CFMsa / (UoDry * FaceArea)
                        End If
                    Else
                        Dim DeltaH As Double = JfzCapMult * (EnthIn - EnthSatFluidIn)
                        Dim EffReqWet As Double = QReq / CapMult / (4.5 * CFMsa) / DeltaH
                        If EffReqWet < 1 Then
                            Dim NtuReqWet As Double = -Math.Log((1 - EffReqWet) * 1.055) / 1.055
                            Dim UoWet As Double = Ao / (0.243 / (SurfEffDry * HoAir) + 0.6 * AoAi / 600)
                            RowsReq = NtuReqWet * 4.5 * CFMsa / (UoWet * FaceArea)
                        End If
                    End If
                    ' Only the integer part of the needed rows is compared. RowsReq = 4.3 with
                    ' Rows = 3 sets Rows to 5 and returns -1 so the caller can rerun, while Rows =
                    ' 4 is accepted.
                    If Rows < Int(RowsReq) Then
                        Rows = CInt(Int(RowsReq) + 1)
                        RateFluid = -1
                        Exit Function
                    End If
                End If
            End If

            ' Twice (TFluidAvg - Tfz1) equals Tfz2 - Tfz1, so the first estimate is the fluid-side
            ' heat at the guessed leaving temperature, cut to 70 percent for one or two rows.
            Qest = Wfzt * CpFluid * JfzCapMult * (2 * (TFluidAvg - Tfz1))
            If Rows <= 2 Then
                Qest = 0.7 * Qest
            End If
            Qcalc = 0
            ' The loop needs two matching passes. The first pass where Qest equals Qcalc sets
            ' bConverged, the next copies Qest into Qcalc and leaves at CheckConvergence, and 50
            ' counted passes end it regardless.
            bConverged = False

            ' Convergence loop
            While (Qest <> Qcalc Or Not bConverged) And XLoop < 50
                ' With fixed GPM the properties and mass flow are refreshed at each new average
                ' fluid temperature; with solved flow only GPM is updated from the latest Wfzt.
                If bUseFlow Then
                    TProp = Math.Max(TFluidAvg, CDbl(theFluid.FreezingPoint))
                    theFluid.Temperature = TProp
                    RhoFluid = theFluid.LiquidDensity
                    CpFluid = theFluid.LiquidSpecificHeat
                    MuFluid = theFluid.LiquidViscosity
                    KFluid = theFluid.LiquidConductivity
                    Wfzt = GPM * 60 * 0.13368055555555555 * RhoFluid
                Else
                    GPM = Wfzt / (8.020833333333334 * RhoFluid)
                End If

                ' The enthalpy form of the fluid-side bound is used when the product of the two
                ' fluid enthalpies exceeds 1, otherwise the specific-heat form.
                If EnthFluidIn * EnthFluidAir > 1 Then
                    Qmax = Wfzt * JfzCapMult * (EnthFluidAir - EnthFluidIn)
                Else
                    Qmax = Wfzt * CpFluid * JfzCapMult * (TdbIn - Tfz1)
                End If
                If TdpIn > Tfz1 Then
                    Qmax = Math.Min(Qmax, 60 * AirDensity * (CFMsa / (1 + WInLb)) * JfzCapMult * (EnthIn - EnthSatFluidIn)) - QCondensate
                Else
                    Dim DewFracLoop As Double = ((EnthIn - EnthSatFluidIn) / (CpAirIn * (TdbIn - Tfz1)) - 1) * (TdpIn - Tfz1) / (Tfz2 - Tfz1)
                    Qmax = Math.Min(Qmax, (DewFracLoop + 1) * (60 * AirDensity * CpAirIn * (CFMsa / (1 + WInLb)) * JfzCapMult * (TdbIn - Tfz1)))
                End If

                ' Mass flux per hour over the flow area and the diameter in feet give the tube
                ' Reynolds number; FluidVelocity converts GPM over the flow area to feet per
                ' second.
                MassFlux = Wfzt / FlowArea
                ReFluid = MassFlux * (Dit / 12) / MuFluid
                FluidVelocity = GPM / FlowArea * 0.0022280092592592594

                ' Fluid pressure drop and velocity limits
                If XLoop <= 2 Then
                    ' Pressure drop and limits are checked only while XLoop is 2 or less.
                    ' Connection size and count go through locals so the caller's ConnSize and
                    ' ConnNumber are written back only at the end.
                    strConnSize = ConnSize
                    lngConnNumber = ConnNumber
                    ' The module multiplier must be set before CalcFluidPressureDrop, which reads
                    ' it for the friction factor.
                    FFactMultiplier = FFactMult * dblTubeSurfaceMultiplier(strTubeSurface, 2, Dit, ReFluid)
                    FPD = CalcFluidPressureDrop(ReFluid, Dit, RBE, TotalTubes, Ncirc, FH, FL, FluidVelocity, GPM, Sf, ConnTube, strConnSize, lngConnNumber, VfzConn, FluidPDTubesRB, FluidPDHeadersConnections, Rows, connectionEnd)
                    FluidVel = FluidVelocity
                    Dim LimitMult As Double
                    ' A fixed flow that exceeds 1.2 times a limit fails at once. A solved flow is
                    ' allowed 2.2 times and fails only in simulation mode; for example MaxFPD = 10
                    ' and FPD = 25 exceeds 22 and gives 13, which other modes clear to 0 and
                    ' continue.
                    If bUseFlow Then
                        LimitMult = 1.2
                        If Not bError AndAlso FluidVel > MaxFluidVelocity Then
                            RateFluid = 14
                            Exit Function
                        End If
                        If FPD > MaxFPD * LimitMult Then
                            Re = ReFluid
                            RateFluid = 13
                            Exit Function
                        End If
                    Else
                        LimitMult = 2.2
                        If Not bError Then
                            If FluidVel > MaxFluidVelocity * LimitMult Then
                                RateFluid = 14
                                If ExecutionMode = "S" Then
                                    Exit Function
                                End If
                                RateFluid = 0
                            End If
                            If FPD > MaxFPD * LimitMult Then
                                RateFluid = 13
                                If ExecutionMode = "S" Then
                                    Exit Function
                                End If
                                RateFluid = 0
                            End If
                        End If
                    End If
                    ' The Reynolds number is reported even when the run stops with 22 for being
                    ' under the fluid's floor.
                    If ReFluid < Tfzcoeff Then
                        Re = ReFluid
                        If Not bError Then
                            RateFluid = 22
                            Exit Function
                        End If
                    End If
                End If

                ' Fluid side heat transfer coefficient
                If bUseOldARICalcs Then
                    ' Older correlation from average fluid temperature and velocity only; the
                    ' other branch uses h = j * G * cp / (Pr^(2/3) * ViscCorr).
                    HiFluid = 150 * (1 + 0.011 * TFluidAvg) * FluidVelocity ^ 0.8 / Dit ^ 0.2
                Else
                    ' The j-factor is scaled by the module JfzMultiplier and by the tube-surface
                    ' heat-transfer factor (type 1).
                    Dim JFactor As Double = ARIInternalHTCoef(ReFluid, LDratio) * JfzMultiplier * dblTubeSurfaceMultiplier(strTubeSurface, 1, Dit, ReFluid)
                    Prandtl = CpFluid * MuFluid / KFluid
                    HiFluid = JFactor * MassFlux * CpFluid / (Prandtl ^ (2 / 3) * ViscCorr)
                End If

                ' Determine the wet / dry state of the coil
                bAllWet = False
                ' Heating runs are always treated as all dry. For cooling, TFluidBnd is the fluid
                ' temperature where the outside surface reaches the entering dew point, found from
                ' the ratio of air resistance to the fin, wall and tube-side resistances.
                bAllDry = False
                bPartWet = False
                CRR = 60 * AirDensity * (CFMsa / (1 + WInLb)) * CpAirIn / (Wfzt * CpFluid)
                If bFreezingSim Then
                    TFluidBnd = Tfz2
                    bAllDry = True
                    WetState = 0
                Else
                    ResRatio = 1 / HoAir / (RFinDry + RTubeWall + AoAi * (1 / HiFluid + IFF + Dot / Dit * TN))
                    TFluidBnd = (Tfz2 + CRR * (TdpIn * (1 + ResRatio) - TdbIn)) / (1 + CRR * ResRatio)
                    ' A boundary at or above the leaving fluid temperature means all wet, at or
                    ' below the inlet means all dry (clamped to Tfz1), and anything strictly
                    ' between means partly wet.
                    If TFluidBnd >= Tfz2 Then
                        bAllWet = True
                        WetState = 2
                    ElseIf TFluidBnd <= Tfz1 Then
                        TFluidBnd = Tfz1
                        bAllDry = True
                        WetState = 0
                    ElseIf TFluidBnd > Tfz1 And TFluidBnd < Tfz2 Then
                        bPartWet = True
                        WetState = 1
                    End If
                End If

                ' Total exterior area, since Ao is per face area per row.
                AreaCoil = Ao * Rows * FaceArea
                If bAllWet Or bPartWet Then
                    If bAllWet Then
                        AreaWet = AreaCoil
                        AreaDry = 0
                        RowsWet = Rows
                        RowsDry = 0
                        QDry = 0
                        TFluidBnd = Tfz2
                        EnthBoundary = EnthIn
                    ElseIf bPartWet Then
                        ' Partly wet: the dry part carries the fluid from TFluidBnd to Tfz2, which
                        ' fixes QDry and the air dry bulb where the air reaches the wet part.
                        QDry = Wfzt * CpFluid * (Tfz2 - TFluidBnd)
                        TdbBoundary = TdbIn - QDry / (60 * AirDensity * (CFMsa / (1 + WInLb)) * CpAirIn)
                        CRRBnd = 60 * AirDensity * (CFMsa / (1 + WInLb)) * CpAirIn / (Wfzt * CpFluid)
                        EffBnd = (TdbIn - TdbBoundary) / (TdbIn - TFluidBnd)
                        ' An effectiveness of 1 or more, or a capacity ratio times effectiveness
                        ' above 1, cannot be met by any dry length, so the whole coil is taken as
                        ' dry.
                        If EffBnd >= 1 Or CRRBnd * EffBnd > 1 Then
                            RowsDry = Rows
                        Else
                            RTotalBnd = 1 / HoAir + RFinDry + RTubeWall + AoAi * (1 / HiFluid + IFF + Dit / Dot * TN)
                            UoBnd = Ao / RTotalBnd
                            ' Counterflow NTU for the dry section. A product CRRBnd * EffBnd of
                            ' exactly 1 still reaches here and shrinks Qest by up to 5 percent as
                            ' a forced pass instead.
                            NtuBnd = -1 / (1 - CRRBnd) * Math.Log((1 - EffBnd) / (1 - CRRBnd * EffBnd))
                            If CRRBnd * EffBnd >= 1 Then
                                Qest *= Math.Min(0.95, CDbl(IIf(CRRBnd > 1, 1 / (CRRBnd * EffBnd), CRRBnd * EffBnd)))
                                XLoopForced += 1
                                GoTo CheckConvergence
                            End If
                            ' For one or two rows the NTU comes from the crossflow relation
                            ' (FlowType 0), and a NaN from it forces a smaller Qest, or from
                            ' solving the FlowType 2 relation iteratively.
                            If Rows <= 2 Then
                                If FlowType = 0 Then
                                    Dim LogTerm As Double = Math.Log(1 - CRRBnd * EffBnd)
                                    NtuBnd = -Math.Log((CRRBnd + LogTerm) / CRRBnd)
                                    If Double.IsNaN(NtuBnd) Then
                                        Qest *= Math.Min(0.95, CDbl(IIf(CRRBnd > 1, 1 / (CRRBnd * EffBnd), CRRBnd * EffBnd)))
                                        XLoopForced += 1
                                        GoTo CheckConvergence
                                    End If
                                ElseIf FlowType = 2 Then
                                    Dim Yval As Double
                                    Dim NtuIter As Double = NtuBnd
                                    Dim IterA As Integer = 0
                                    ' Solves eff(NTU) = EffBnd: the first two steps scale NTU by
                                    ' the effectiveness ratio and later steps use a secant through
                                    ' the previous point. It stops within 0.1 percent or after 20
                                    ' steps.
                                    Do While Math.Abs(EffBnd - EffCalc) / EffBnd > 0.001 And IterA < 20
                                        Dim SlopeA As Double
                                        Dim EffPrev As Double = EffCalc
                                        Yval = CRRBnd * (1 - 2.718281828 ^ (-NtuIter / 2))
                                        EffCalc = 1 / CRRBnd * (1 - 2.718281828 ^ (-Yval) / (Math.Cosh(Yval) + 2.718281828 ^ (-NtuIter / 2) * Math.Sinh(Yval)))
                                        If IterA < 2 Then
                                            NtuPrevA = NtuIter
                                            NtuIter *= EffBnd / EffCalc
                                        Else
                                            SlopeA = (NtuIter - NtuPrevA) / (EffCalc - EffPrev)
                                            Dim InterceptA As Double = NtuIter - SlopeA * EffCalc
                                            NtuPrevA = NtuIter
                                            NtuIter = SlopeA * EffBnd + InterceptA
                                        End If
                                        IterA += 1
                                    Loop
                                    NtuBnd = NtuIter
                                End If
                            End If
                            ' The dry-section NTU converted to rows through the dry overall
                            ' coefficient and the air capacity per face area.
                            RowsDry = NtuBnd * 60 * AirDensity * CFMsa / (1 + WInLb) * CpAirIn / (UoBnd * FaceArea)
                        End If
                        ' When the dry section needs every row, the coil switches to all dry and
                        ' QDry is recomputed from the effectiveness of the full row count.
                        If RowsDry >= Rows Then
                            bPartWet = False
                            bAllDry = True
                            WetState = 0
                            RowsDry = Rows
                            RTotalBnd = 1 / HoAir + RFinDry + RTubeWall + AoAi * (1 / HiFluid + IFF + Dit / Dot * TN)
                            UoBnd = Ao / RTotalBnd
                            NtuBnd = RowsDry / (60 * AirDensity * CFMsa / (1 + WInLb) * CpAirIn / (UoBnd * FaceArea))
                            EffBnd = GlobalSubs.CalcHTEffectiveness(CType(FlowType, Globals_Calcs.eFlowTypes), CRRBnd, NtuBnd)
                            QDry = EffBnd * (60 * AirDensity * CFMsa / (1 + WInLb) * CpAirIn) * (Ta1db - Tfz1)
                            RTotalDry = RTotalBnd
                        End If
                        AreaDry = Ao * RowsDry * FaceArea
                        RowsWet = Rows - RowsDry
                        AreaWet = AreaCoil - AreaDry
                        ' Air enthalpy where it leaves the dry section and enters the wet section.
                        EnthBoundary = EnthIn - QDry / (60 * AirDensity * (CFMsa / (1 + WInLb)))
                    End If

                    CpAirAvg = (CpAirIn + CpAirOut) / 2
                    ' Wet section: the leaving air enthalpy follows from the current Qest. The wet
                    ' surface temperature is first solved only once, while TSurfWet is still zero,
                    ' and after that is carried from the previous pass.
                    If RowsWet <> 0 Then
                        EnthOut = EnthIn - Qest / (60 * AirDensity * (CFMsa / (1 + WInLb)))
                        EnthAvg = (EnthBoundary + EnthOut) / 2
                        TFluidAvg = (TFluidBnd + Tfz1) / 2
                        If TSurfWet = 0 Then
                            EnthSlope = 1 / (ResRatio * CpAirIn)
                            TSurfWet = TFluidAvg + 10
                            HSurfAvg = 0
                            GlobalSubs.TempEnthConverge(TFluidAvg, EnthAvg, EnthSlope, Altitude, TSurfWet, HSurfAvg, 0.0001)
                        End If
                        ' Change in saturated-air enthalpy over a one-degree span around the wet
                        ' surface temperature, used to put the wet coefficient on an enthalpy
                        ' basis.
                        SatSlope = Globals_Calcs.SatEnthalpy(TSurfWet + 0.5, Altitude) - Globals_Calcs.SatEnthalpy(TSurfWet - 0.5, Altitude)
                        HoWet = FinTubeCalcs.CalcHT(TubeOD, finSur, fpi, Rows, FaceVel, False)
                        HoWet *= 1 - 4 * (Rows / 6) ^ 0.8 * (fpi / 10) ^ 0.6 * (1 - CapMult)
                        If HoWet = 0 Then
                            RateFluid = 17
                            Exit Function
                        End If
                        RAirWet = 1 / HoWet
                        WaterFilmThk = 0.004
                        WaterCond = 0.34
                        ' Wet air-side coefficient: sensible resistance scaled by cp over the
                        ' saturation slope, plus conduction through a fixed water film and the
                        ' outside fouling.
                        HoWet = 1 / (CpAirIn / (SatSlope * HoWet) + WaterFilmThk / (12 * WaterCond) + OFF)
                        RAirFin = 1 / HoWet
                        ' Fin efficiency is recomputed with the wet resistance; this overwrites
                        ' FinRes and FinEff from the dry call.
                        FinTubeCalcs.Calc_FinEff(Dot, Dit, FH, TotalTubes, Yf, RAirFin, Kf, Ao, Af, Kt, CoilDepth, Ap, AoAi, FinRes, FinEff, FinParam3, FinParam4, FinParam5, FinParam6)
                        SurfEffWet = 1 - FinAreaRatio * (1 - FinEff)
                        RFinWet = (1 - SurfEffWet) / (SurfEffWet * HoWet)
                        RTubeWall = AoAi * Dit / (24 * Kt) * Math.Log(Dot / Dit)
                        RWetSurf = (RFinWet + RTubeWall + AoAi * (1 / HiFluid + IFF + Dot / Dit * TN)) / (CpAirAvg * RAirWet)
                        ' Surface state at both ends of the wet section: the boundary end against
                        ' the entering air, and the fluid-inlet end against the leaving air.
                        GlobalSubs.TempEnthConverge(TFluidBnd, EnthBoundary, RWetSurf, Altitude, TSurfBnd, HSurfBnd, 0.0001)
                        GlobalSubs.TempEnthConverge(Tfz1, EnthOut, RWetSurf, Altitude, TSurfIn, HSurfIn, 0.0001)
                        ' Enthalpy differences of opposite sign make the log mean undefined, so
                        ' Qest is pushed toward Qmax instead; landing on the same integer Qest as
                        ' the last such pass returns 12.
                        If (EnthBoundary - HSurfBnd) / (EnthOut - HSurfIn) < 0 Then
                            Dim QestNew As Double = 0.98 * ((Qest + QCondensate) * ((EnthIn - EnthSatFluidIn) / (EnthIn - EnthOut)) - QCondensate)
                            QestNew = (QestNew + Qmax) / 2
                            If Int(QestNegLog) = Int(Qest) Then
                                RateFluid = 12
                                Exit Function
                            End If
                            QestNegLog = Qest
                            Qest = QestNew
                            If Qest > Qmax Then
                                Qest = Qmax * 1.02
                            End If
                            QestLast = Qest
                            XLoopForced += 1
                            strMsg &= String.Format("PartWet MHD - Negative Log - XLoop={0}, OrigQest = {1}, Qest = {2}", GlobalSubs.RFormat(XLoopForced, 2, 0), GlobalSubs.RFormat(QestNegLog, 1, -1), GlobalSubs.RFormat(Qest, 1, -1))
                            GoTo CheckConvergence
                        End If

                        ' Log mean enthalpy difference
                        LMED = (EnthBoundary - HSurfBnd - (EnthOut - HSurfIn)) / Math.Log((EnthBoundary - HSurfBnd) / (EnthOut - HSurfIn))
                        ' LMED is the log mean of the air-to-surface enthalpy differences at the
                        ' two ends. For one or two rows it is multiplied by the ratio of
                        ' counterflow NTU to the NTU of the actual arrangement, so shallow coils
                        ' are not rated as pure counterflow.
                        If Rows <= 2 Then
                            Dim EnthSatTfz1 As Double = Globals_Calcs.SatEnthalpy(Tfz1, Altitude)
                            Dim EnthSatTfz2 As Double = Globals_Calcs.SatEnthalpy(Tfz2, Altitude)
                            Dim EnthSatBnd As Double = Globals_Calcs.SatEnthalpy(TFluidBnd, Altitude)
                            If bAllWet Then
                                EnthRatio = (EnthSatTfz2 - EnthSatTfz1) / (EnthIn - EnthOut)
                                EnthEff = (EnthIn - EnthOut) / (EnthIn - EnthSatTfz1)
                            ElseIf bPartWet Then
                                EnthRatio = (EnthSatBnd - EnthSatTfz1) / (EnthBoundary - EnthOut)
                                EnthEff = (EnthBoundary - EnthOut) / (EnthBoundary - EnthSatTfz1)
                            End If
                            ' Counterflow NTU from the enthalpy ratio and effectiveness, the
                            ' reference for the correction factor.
                            Dim NtuCounter As Double = -1 / (1 - EnthRatio) * Math.Log((1 - EnthEff) / (1 - EnthEff * EnthRatio))
                            If FlowType = 2 Then
                                Dim Yval2 As Double
                                Dim NtuIter2 As Double = NtuCounter
                                Dim EffIter As Double
                                Dim NtuFactor As Double
                                Dim IterB As Integer = 0
                                NtuIter2 = NtuCounter
                                EffIter = 1
                                ' The same two-step-then-secant solve as the dry section, on
                                ' enthalpy effectiveness, with a 0.2 percent tolerance and at most
                                ' 20 steps.
                                Do While Math.Abs(EnthEff - EffIter) / EnthEff > 0.002 And IterB < 20
                                    Dim SlopeB As Double
                                    Dim EffPrevB As Double = EffIter
                                    Yval2 = EnthRatio * (1 - 2.718281828 ^ (-NtuIter2 / 2))
                                    EffIter = 1 / EnthRatio * (1 - 2.718281828 ^ (-Yval2) / (Math.Cosh(Yval2) + 2.718281828 ^ (-NtuIter2 / 2) * Math.Sinh(Yval2)))
                                    If IterB < 2 Then
                                        NtuPrevB = NtuIter2
                                        NtuIter2 *= EnthEff / EffIter
                                    Else
                                        SlopeB = (NtuIter2 - NtuPrevB) / (EffIter - EffPrevB)
                                        Dim InterceptB As Double = NtuIter2 - SlopeB * EffIter
                                        NtuPrevB = NtuIter2
                                        NtuIter2 = SlopeB * EnthEff + InterceptB
                                    End If
                                    IterB += 1
                                Loop
                                NtuFactor = NtuCounter / NtuIter2
                                LMED *= NtuFactor
                            ElseIf FlowType = 0 Then
                                Dim NtuCross As Double = -Math.Log((EnthRatio + Math.Log(1 - EnthRatio * EnthEff)) / EnthRatio)
                                Dim NtuFactorCross As Double = NtuCounter / NtuCross
                                LMED *= NtuFactorCross
                            End If
                        End If

                        ' Wet capacity from the corrected log mean over the wet rows.
                        QWet = LMED * FaceArea * RowsWet * Ao / (RAirWet * CpAirAvg)
                        If bAllWet Then
                            TSurfWet = (TSurfBnd + TSurfIn) / 2
                        Else
                            TSurfWet = (TdbIn - RAir / (RAir + RFinDry + RTubeWall + AoAi * (1 / HiFluid + IFF + Dot / Dit * TN)) * (TdbIn - Tfz2) + TSurfIn) / 2
                        End If
                        ' Sensible heat of the condensate above 32 degrees is subtracted. WOutLb
                        ' is from the previous pass and starts at WInLb, so this is zero on the
                        ' first wet pass, and negative values are clamped to zero.
                        QCondensate = 60 * AirDensity * (CFMsa / (1 + WInLb)) * (WInLb - WOutLb) * (TSurfWet - 32)
                        If QCondensate < 0 Then
                            QCondensate = 0
                        End If
                        QWet -= QCondensate
                    Else
                        QWet = 0
                    End If
                    ' Qcalc is the pass result that Converge compares with the estimate Qest.
                    Qcalc = QWet + QDry
                    If bAllWet Then
                        TdbBoundary = TdbIn
                        EnthBoundary = EnthIn
                        RowsWet = Rows
                    End If
                ElseIf bAllDry Then
                    AreaWet = 0
                    AreaDry = AreaCoil
                    RTotalDry = 1 / HoAir + RFinDry + RTubeWall + AoAi * (1 / HiFluid + IFF + Dit / Dot * TN)
                    UoArea = Ao / RTotalDry
                    ' All dry: overall coefficient, NTU over all rows and the effectiveness for
                    ' this FlowType give the sensible capacity.
                    NtuDry = UoArea * Rows / (60 * AirDensity * FaceVelStd * CpAirIn)
                    DeltaTEff = GlobalSubs.CalcHTEffectiveness(CType(FlowType, Globals_Calcs.eFlowTypes), CRR, NtuDry) * JfzCapMult * (TdbIn - Tfz1)
                    Qcalc = 60 * AirDensity * (CFMsa / (1 + WInLb)) * CpAirIn * DeltaTEff
                End If

                ' An estimate above the bound plus condensate is pulled back, by 2 percent per
                ' pass counted so far (XLoop = 3 gives 0.92 * Qmax), or to the midpoint with an
                ' earlier QestHigh; XLoop is then held at 1 or less.
                If Qest > Qmax + QCondensate Then
                    Qest = Qmax * (1 - 0.02 * (XLoop + XLoopForced + 1))
                    If QestHigh > 0 Then
                        Qest = (QestHigh + Qmax) / 2
                    End If
                    XLoopForced += 1
                    XLoop = Math.Min(XLoop, 1)
                End If

                ' Converge updates Qest from Qcalc using ConvA and ConvB as its carried state. A
                ' result below zero or above Qmax restores that state and retries once from the
                ' last estimate or 98 percent of Qmax.
                If Not bConverged Then
                    QestLast = Qest
                    Dim QcalcSave As Double = Qcalc
                    Dim ConvASave As Double = ConvA
                    Dim ConvBSave As Double = ConvB
                    Dim bRetried As Boolean = False
                    Do
                        GlobalSubs.Converge(Qest, Qcalc, ConvA, ConvB, XLoop, 0.001, 0.05)
                        If (Qest < 0 Or Qest > Qmax) And Not bRetried Then
                            bRetried = True
                            If Qest < 0 Then
                                strMsg &= String.Format("NEGATIVE Qest - Forced Averaging... - Bad Qest was = {0}", GlobalSubs.RFormat(Qest, 1, -1))
                                Qest = QestLast
                            Else
                                strMsg &= String.Format("Qest > QMax - Attempt Retry... - Bad Qest was = {0}", GlobalSubs.RFormat(Qest, 1, -1))
                                Qest = Qmax * 0.98
                            End If
                            Qcalc = QcalcSave
                            ConvA = ConvASave
                            ConvB = ConvBSave
                            XLoop = -(XLoop - 1)
                        Else
                            Exit Do
                        End If
                    Loop
                Else
                    ' Once converged, Qcalc is set equal to Qest so the check below ends the loop
                    ' on this pass.
                    Qcalc = Qest
                End If
                strMsg = ""

CheckConvergence:
                ' Forced passes jump here past Converge. Leaving the loop needs a match on a pass
                ' that starts already converged; the first match only sets the flag.
                If Qest = Qcalc Or XLoop > 50 Or XLoopForced > 30 Then
                    If bConverged Then
                        Exit While
                    End If
                    bConverged = True
                End If
                ' An XLoop of 9999 or more coming back from Converge records -28 and sets XLoop to
                ' 49, just under the 50-pass limit.
                If XLoop >= 9999 Then
                    RateFluid = -28
                    XLoop = 49
                End If

                ' Leaving air conditions
                If bAllWet Or bPartWet And AreaWet <> 0 Then
                    ' Leaving air for a wet coil: the surface enthalpy seen by the air, clamped to
                    ' saturation at the entering dew point, then an exponential approach of dry
                    ' bulb over NtuWet.
                    DegWt = AreaWet / AreaCoil
                    NtuWet = Ao * RowsWet * FaceArea / (RAirWet * 60 * AirDensity * (CFMsa / (1 + WInLb)) * CpAirAvg)
                    EnthSurfEff = EnthBoundary - (EnthBoundary - EnthOut) / (1 - 2.718281828 ^ (-NtuWet))
                    TSurfEff = Globals_Calcs.MelneNia.HDTsat(EnthSurfEff, Altitude)
                    If EnthSurfEff > EnthSatDp Then
                        EnthSurfEff = EnthSatDp
                        TSurfEff = TdpIn
                    End If
                    TdbOut = TSurfEff + (TdbBoundary - TSurfEff) * 2.718281828 ^ (-NtuWet)
                    CpAirOut = GlobalSubs.calcHDSpecificHeat_DB_E(TdbOut, EnthOut, Altitude)
                    WOutGr = Globals_Calcs.MelneNia.HDHumidityRatio_DB_E(TdbOut, EnthOut)
                    WOutLb = WOutGr / 7000
                    ' For one or two rows, a leaving moisture at or above the entering value is
                    ' reduced by 0.0004 per wetted row.
                    If Rows <= 2 And EnthSurfEff > EnthSatDp AndAlso WOutLb >= WInLb Then
                        WOutLb = WInLb - 0.0004 * Rows * DegWt
                    End If
                ElseIf bAllDry Or AreaWet = 0 Then
                    ' Dry leaving temperature straight from the estimate and the air capacity.
                    TdbOut = TdbIn - JfzCapMult * (Qest / (60 * AirDensity * (CFMsa / (1 + WInLb)) * CpAirIn))
                End If

                ' Viscosity correction at the tube wall
                If Math.Abs(Qest - Qcalc) / Qcalc < 0.05 And TWallFluid <> -9999 Then
                    ' Runs once, the first time the estimate is within 5 percent; setting
                    ' TWallFluid to -9999 afterwards blocks later runs. The wall temperature comes
                    ' from the tube-side share of the total resistance, and the correction is the
                    ' bulk-to-wall viscosity ratio to the 0.14 power.
                    If Not bUseOldARICalcs Then
                        If bAllDry Then
                            TWallFluid = TFluidAvg + AoAi / HiFluid / RTotalDry * ((TdbIn + TdbOut) / 2 - TFluidAvg)
                        Else
                            TWallFluid = TFluidAvg + AoAi * (1 / HiFluid) / (AoAi * (1 / HiFluid + IFF + Dit / Dot * TN) + RTubeWall + RFinWet) * (TSurfWet - TFluidAvg)
                        End If
                        TProp = Math.Max(TWallFluid, CDbl(theFluid.FreezingPoint))
                        ViscCorr = (CDbl(theFluid.LiquidViscosity(TProp)) / MuFluid) ^ 0.14
                    End If
                    TWallFluid = -9999
                End If
                If Qest = Qcalc Or XLoop > 50 Or XLoopForced > 30 Then
                    bConverged = True
                End If
                ' Fixed flow moves the leaving fluid temperature to match Qest. With solved flow,
                ' Wfzt is recomputed for the fixed Tfz2, so the next line returns the same Tfz2.
                If bUseFlow Then
                    Tfz2 = Tfz1 + JfzCapMult * (Qest / (Wfzt * CpFluid))
                Else
                    Wfzt = Qest / (JfzCapMult * (Tfz2 - Tfz1) * CpFluid)
                    Tfz2 = Tfz1 + JfzCapMult * (Qest / (Wfzt * CpFluid))
                End If
                TFluidAvg = (Tfz1 + Tfz2) / 2
            End While

            TFluidAvg = (Tfz1 + Tfz2) / 2
            ' Dry result: no water removed and sensible equals total; the leaving wet bulb keeps
            ' the entering moisture through its dew point.
            If bAllDry Then
                WaterRemoved = 0
                Qcoil = Qest
                QScoil = Qest
                TdbLeaving = TdbOut
                TwbLeaving = Globals_Calcs.MelneNia.HDWetBulb(TdbLeaving, Globals_Calcs.MelneNia.HDHumidityRatio_DP(TdpIn, Altitude), Altitude)
                If bFreezingSim Then
                    ' Fin collar temperature: the fluid temperature plus the tube-side share of
                    ' the dry resistance times the fluid-to-air difference.
                    Tcollar2 = Tfz1 - AoAi * (1 / HiFluid + IFF + Dit / Dot * TN) / RTotalDry * (Tfz2 - Ta1db)
                Else
                    Tcollar2 = Tfz1 + AoAi * (1 / HiFluid + IFF + Dit / Dot * TN) / RTotalDry * (TdbLeaving - Tfz1)
                End If
                FinThermalResistance = RFinDry
                FinEfficiency = SurfEffDry
            ElseIf bAllWet Or bPartWet Then
                Qcoil = Qest
                WOutGr = Globals_Calcs.MelneNia.HDHumidityRatio_DB_E(TdbOut, EnthOut)
                WOutLb = WOutGr / 7000
                Dim CpAirLeave As Double = GlobalSubs.calcHDSpecificHeat_DB_E(TdbOut, EnthOut, Altitude)
                Dim CpAirMean As Double = (CpAirIn + CpAirLeave) / 2
                ' Sensible heat in two parts: the dry part at the entering specific heat, and the
                ' wet part at the mean of entering and leaving.
                QScoil = 60 * AirDensity * (CFMsa / (1 + WInLb)) * (CpAirIn * (TdbIn - TdbBoundary) + CpAirMean * (TdbBoundary - TdbOut))
                ' For one or two rows, sensible above total is cut to 28 per row below total, so 2
                ' rows give Qcoil - 56.
                If Rows <= 2 And QScoil > Qcoil Then
                    QScoil = Qcoil - 28 * Rows
                End If
                TdbLeaving = TdbOut
                TwbLeaving = Globals_Calcs.MelneNia.HDWetBulb(TdbLeaving, WOutGr, Altitude)
                ' Water removed per hour from the moisture drop times dry-air mass flow.
                WaterRemoved = (WInLb - WOutLb) / (1 + WInLb) * 60 * AirDensity * CFMsa
                ' Collar temperature from the fluid-inlet surface temperature, using the fin share
                ' of the wet resistances.
                Tcollar2 = TSurfIn - RFinWet / (AoAi * (1 / HiFluid + IFF + Dit / Dot * TN) + RTubeWall + RFinWet) * (TSurfIn - Tfz1)
                FinThermalResistance = RFinWet
                FinEfficiency = SurfEffWet
            End If

            ' Results are kept only when the loop stopped before 50 passes; otherwise the status
            ' is 12.
            If XLoop < 50 Then
                DegWt = AreaWet / AreaCoil
                APD = FinTubeCalcs.CalcAPD(TubeOD, finSur, fpi, Rows, FaceVelApd, DegWt)
                ' Total is never allowed below sensible. A coil with any wet area then reports
                ' sensible 111 below that total.
                If QScoil > Qcoil Then
                    Qcoil = QScoil
                    If DegWt <> 0 Then
                        QScoil = Qcoil - 111
                    End If
                End If
                Re = ReFluid
                MoistAir = WaterRemoved
                LDB = TdbLeaving
                ' A leaving wet bulb at or below zero or above the dry bulb is replaced by dry
                ' bulb minus 0.03; a heating run with no wet bulb given reports 0.
                If TwbLeaving <= 0 Or TwbLeaving > TdbLeaving Then
                    TwbLeaving = TdbLeaving - 0.03
                End If
                If bNoWetBulb Then
                    TwbLeaving = 0
                End If
                LWB = TwbLeaving
                LFT = Tfz2
                FluidVel = FluidVelocity
                strConnSize = ConnSize
                lngConnNumber = ConnNumber
                FFactMultiplier = FFactMult * dblTubeSurfaceMultiplier(strTubeSurface, 2, Dit, ReFluid)
                ' Final pressure drop with the converged Reynolds number and GPM; the connection
                ' size and count it settles on are written back to ConnSize and ConnNumber below.
                FPD = CalcFluidPressureDrop(ReFluid, Dit, RBE, TotalTubes, Ncirc, FH, FL, FluidVelocity, GPM, Sf, ConnTube, strConnSize, lngConnNumber, VfzConn, FluidPDTubesRB, FluidPDHeadersConnections, Rows, connectionEnd)
                Gallons = CalcFluidVolume(TotalTubes, FH, FL, Dit, Sf, Ncirc, GPM, ConnTube, lngConnNumber, strConnSize)
                If Not bError Then
                    ' A pressure drop over the limit sets 13 but still fills the rest. Excess
                    ' velocity returns 14 at once, before Twallfreeze, EFFfz and the connection
                    ' outputs are set.
                    If FPD > MaxFPD Then
                        RateFluid = 13
                    End If
                    If FluidVelocity > MaxFluidVelocity Then
                        RateFluid = 14
                        Exit Function
                    End If
                End If
                If bFreezingSim Then
                    ' Heating runs are always all dry, so RTotalDry is available for the inner
                    ' wall temperature at the leaving fluid end.
                    Twallfreeze = Tfz2 - AoAi / HiFluid / RTotalDry * (Tfz2 - TdbIn)
                    EFFfz = (Tfz1 - Tfz2) / (Tfz1 - TdbIn)
                Else
                    Twallfreeze = Tfz1
                    EFFfz = (Tfz2 - Tfz1) / (TdbIn - Tfz1)
                End If
                ConnSize = Trim(strConnSize)
                ConnNumber = lngConnNumber
            Else
                RateFluid = 12
            End If
            ' Too many forced passes return 12 even when other results were filled.
            If XLoopForced > 28 Then
                RateFluid = 12
            End If
            ' Set on every path that gets this far, including status 12 and 13.
            FluidSideThermalResistance = AoAi / HiFluid
            TubeWallThermalResistance = RTubeWall
        Catch ex As Exception
            ' An exception is reported as 20000 plus Err.Number; outputs keep whatever values were
            ' written before it.
            RateFluid = 20000 + Err.Number
        End Try

    End Function

    ''' <summary>
    ''' Tube-side j-factor as exp(c0 + c1*lnRe + c2*lnRe^2 + (c3 + c4*lnRe + c5*lnRe^2) * ln(L/D)),
    ''' with one coefficient set each for Re below 2100, below 10000, and otherwise. For Re = 1000
    ''' and L/D = 120 the laminar set gives exp(-3.985 - 1.596), about 0.0038. Re and LDratio must
    ''' be positive for the logarithms.
    ''' </summary>
    Private Function ARIInternalHTCoef(ByVal Re As Double, ByVal LDratio As Double) As Double

        ' This calculates the tube side internal heat transfer coeffient
        ' From ARI Std 410 and 750

        Dim LogRe As Double
        Dim Coeff(6) As Double

        Dim b(5) As Double ' If Re< 2100
        Dim bb(5) As Double ' If 2100 < Re < 10000
        Dim BBB(5) As Double ' If Re > 10000

        b(0) = 0.620576
        b(1) = -0.66666
        b(2) = 0.0
        b(3) = -0.33333
        b(4) = 0.0
        b(5) = 0.0

        bb(0) = 23.9147
        bb(1) = -6.2352
        bb(2) = 0.329875
        bb(3) = -11.359
        bb(4) = 2.461
        bb(5) = -0.1333


        BBB(0) = -5.2036
        BBB(1) = 0.073562
        BBB(2) = -0.01184
        BBB(3) = 0.0
        BBB(4) = 0.0
        BBB(5) = 0.0

        ' Boundary values take the higher range: Re = 2100 uses the middle set and Re = 10000 the
        ' last.
        If Re < 2100 Then
            Coeff = b
        ElseIf Re < 10000 Then
            Coeff = bb
        Else
            Coeff = BBB
        End If

        LogRe = Math.Log(Re)
        ARIInternalHTCoef = Math.Exp(Coeff(0) + Coeff(1) * LogRe + Coeff(2) * LogRe ^ 2 + (Coeff(3) + Coeff(4) * LogRe + Coeff(5) * LogRe ^ 2) * Math.Log(LDratio))

    End Function

    ''' <summary>
    ''' Tube-plus-return-bend pressure drop and header-plus-connection drop for one flow. The header
    ''' is sized through FindHeaderSize, the connection count is at least 1 and is written back, and
    ''' a zero header diameter returns 0 and leaves both component outputs unchanged. The result
    ''' depends on the module FFactMultiplier, so it must be set before the call.
    ''' </summary>
    Public Function CalcFluidPressureDrop(ByVal Re As Double, _
                                    ByVal Dit As Double, _
                                    ByVal RBE As Double, _
                                    ByVal NtCoil As Double, _
                                    ByVal Ncirc As Double, _
                                    ByVal FH As Double, _
                                    ByVal FL As Double, _
                                    ByVal Vfz As Double, _
                                    ByVal GPM As Double, _
                                    ByVal Sf As Double, _
                                    ByRef ConnTube As String, _
                                    ByRef ConnSize As String, _
                                    ByRef ConnNumber As Long, _
                                    ByRef ConnVelocity As Double, _
                                    ByRef FluidPDTubesRB As Double, _
                                    ByRef FluidPDHeadersConnections As Double, _
                                    Optional ByVal Rows As Double = 0, _
                                    Optional ByVal connectionEnd As Integer = 0 _
                                 ) As Double
        Dim PDTotal As Double
        Dim TubeLength As Double
        Dim DPtube As Double
        Dim Serpentine As Double
        Dim HeaderID As Double
        Dim ConnectionID As Double
        Dim DPhdrsconns As Double = 0

        ConnVelocity = 0
        Dim dblGPM As Double = GPM
        ' A nonblank ConnSize is signalled to FindHeaderSize by negating the flow; the magnitude
        ' is restored right after.
        If Trim(ConnSize) <> "" Then
            dblGPM = -dblGPM
        End If
        Dim lngConnections As Long = ConnNumber
        FindHeaderSize(dblGPM, ConnTube, ConnSize, HeaderID, lngConnections)
        dblGPM = Math.Abs(dblGPM)
        lngConnections = Math.Max(1L, lngConnections)
        ConnNumber = lngConnections

        PDTotal = 0
        If HeaderID <> 0 Then
            ConnectionID = HeaderID
            Dim FricFactor As Double = GlobalSubs.CalcTubesideFluidFrictionFactor(Re) * FFactMultiplier
            ' Circuit length is tubes per circuit times FL in feet plus one RBE per bend between
            ' them; 48 tubes in 8 circuits with FL = 60 gives 30 feet plus 5 * RBE.
            TubeLength = NtCoil / Ncirc * FL / 12 + (NtCoil / Ncirc - 1) * RBE
            ' Darcy form f * L / D * V^2 / 64.34, with 64.34 twice the 32.17 conversion factor
            ' used by the header calculation.
            DPtube = FricFactor * TubeLength / (Dit / 12) * Vfz ^ 2 / 64.34
            ' A nonzero Rows applies the circuiting factor, whose last argument says whether Re is
            ' above 3100.
            If Rows <> 0 Then
                Dim CircuitFactor As Double
                CircuitFactor = MfgSubs.CalsatraCircuitingPDFactor(Rows, NtCoil, Ncirc, FL, connectionEnd, RBE, GPM, Re > 3100)
                DPtube *= CircuitFactor
            End If
            ' The header calculation works per connection, so flow and circuits per header length
            ' are divided by the connection count.
            dblGPM /= lngConnections
            Serpentine = Ncirc / (FH / lngConnections / Sf)
            DPhdrsconns = CalcFluidHdrPressureDrop(dblGPM, Serpentine, Sf, HeaderID, ConnectionID, Ncirc, Vfz, ConnVelocity)
            PDTotal = DPtube + DPhdrsconns
            FluidPDTubesRB = DPtube
            FluidPDHeadersConnections = DPhdrsconns
        End If

        Return PDTotal

    End Function

    ''' <summary>
    ''' Header loss model: an entrance loss at tube velocity, a header friction loss and a
    ''' connection loss, each as K * V^2 / (2 * gc1), doubled for supply and return headers.
    ''' ConnVelocity returns the connection velocity.
    ''' </summary>
    Public Function CalcFluidHdrPressureDrop(ByVal GPM As Double, _
                                    ByVal serp As Double, _
                                    ByVal sf As Double, _
                                    ByVal Hid As Double, _
                                    ByVal Cnid As Double, _
                                    ByVal Ncirc As Double, _
                                    ByVal Vfz As Double, _
                                    ByRef ConnVelocity As Double _
                                 ) As Double
        Dim gc1 As Double = 32.17        'conversion factor lb-mass-ft/(lbf-sec^2)
        Dim KEntrance As Double = 1.5
        Dim FricHeader As Double = 0.08
        Dim KConnection As Double = 2.0
        Dim DPEntrance As Double
        Dim DPHeader As Double
        Dim DPConnection As Double
        ' GPM * 231 / 60 is cubic inches per second; over an area in square inches and divided by
        ' 12 it gives feet per second. Header velocity uses the flow of one circuit, connection
        ' velocity the whole flow.
        Dim VelHeader As Double = 0.08333333333333333 * (GPM / Ncirc * 231 / 60) / (0.7853975 * Hid ^ 2)
        Dim VelConnection As Double = 0.08333333333333333 * (GPM * 231 / 60) / (0.7853975 * Cnid ^ 2)

        DPEntrance = KEntrance * Vfz ^ 2 / (2 * gc1)
        ' The series N(N+1)(2N+1)/6 sums the squared velocity steps 1^2 + ... + N^2 along the
        ' header; Ncirc = 4 gives 30.
        DPHeader = FricHeader * (sf / serp) / Hid * VelHeader ^ 2 / (2 * gc1) * (Ncirc * (Ncirc + 1) * (2 * Ncirc + 1) / 6)
        DPConnection = KConnection * VelConnection ^ 2 / (2 * gc1)
        Dim DPTotal As Double = 2 * (DPEntrance + DPHeader + DPConnection)
        ConnVelocity = VelConnection

        Return DPTotal

    End Function

    ''' <summary>
    ''' Liquid volume in gallons: cubic inches of tubes, stubs, return bends, two headers and
    ''' connections divided by 231. Any run-time error returns 0.
    ''' </summary>
    Public Function CalcFluidVolume(ByVal NtCoil As Double, _
                                    ByVal FH As Double, _
                                    ByVal FL As Double, _
                                    ByVal Dit As Double, _
                                    ByVal Sf As Double, _
                                    ByVal Ncirc As Double, _
                                    ByVal GPM As Double, _
                                    ByRef ConnTube As String, _
                                    ByRef ConnNumber As Long, _
                                    ByRef ConnSize As String _
                                 ) As Double
        Dim HeaderID As Double
        On Error GoTo ErrorExit
        ' Circuits per tube position along the fin height. Below one, the header length changes by
        ' Sf * (1 - 1 / CircPerRow); FH = 24, Sf = 1.5 and Ncirc = 8 give 0.5 and a length of
        ' 22.5.
        Dim CircPerRow As Double = Ncirc / (FH / Sf)
        Dim HeaderLength As Double
        If CircPerRow >= 1 Then
            HeaderLength = FH
        Else
            HeaderLength = FH + Sf * (1 - 1 / CircPerRow)
        End If
        Dim ConnectionID As Double
        Dim VolStubs As Double
        Dim VolReturnBends As Double
        Dim VolHeaders As Double
        Dim VolConnections As Double
        ' The connection count comes from ConnNumber, at least 1; the FindHeaderSize call below
        ' uses its default count.
        Dim NumConnections As Long = Math.Max(1L, ConnNumber)
        Dim dblGPM As Double = GPM
        If Trim(ConnSize) <> "" Then
            dblGPM = -dblGPM
        End If
        FindHeaderSize(dblGPM, ConnTube, ConnSize, HeaderID)
        dblGPM = Math.Abs(dblGPM)
        ConnectionID = HeaderID
        ' Each tube adds 1.5 inches beyond FL, each circuit two 1.25-inch stubs, and each bend a
        ' half-circle of diameter Sf stretched by 1.18.
        Dim VolTubes As Double = NtCoil * (FL + 1.5) * 3.14159 / 4 * Dit ^ 2
        VolStubs = Ncirc * 2 * 1.25 * 3.14159 / 4 * Dit ^ 2
        VolReturnBends = Ncirc * ((NtCoil / Ncirc - 1) * 3.14159 / 2 * Sf * 1.18 * 3.14159 / 4 * Dit ^ 2)
        VolHeaders = 2 * HeaderLength * 3.14159 / 4 * HeaderID ^ 2
        VolConnections = 4.712384999999999 * ConnectionID ^ 2 * NumConnections
        Return (VolTubes + VolStubs + VolReturnBends + VolHeaders + VolConnections) / 231
ErrorExit:
        Return 0
    End Function

    ''' <summary>
    ''' Thin wrapper that passes 2 as the first argument to FinTubeCalcs.GetHeaderID; NumConnections
    ''' is ByRef, so the helper may change the caller's count.
    ''' </summary>
    Private Sub FindHeaderSize(ByVal GPM As Double, ByRef ConnTube As String, ByRef ConnSize As String, ByRef Hid As Double, Optional ByRef NumConnections As Long = 1)
        Hid = FinTubeCalcs.GetHeaderID(2, ConnTube, ConnSize, GPM, NumConnections)
    End Sub

    ''' <summary>
    ''' Multiplier for tube surface "C" only; any other surface returns 1. Type 1 is the
    ''' heat-transfer factor and type 2 the friction factor, each a Reynolds-number curve times a
    ''' diameter factor interpolated from the tables.
    ''' </summary>
    Public Function dblTubeSurfaceMultiplier(ByVal tubeSurface As String, ByVal lngFactorType As Long, ByVal Dit As Double, ByVal RE As Double) As Double
        Dim dblMult As Double = 1
        Try
            ' The tables run in ascending Dit order, and both factor columns drop back at 0.51, so
            ' the table holds two separate runs.
            If tubeSurface = "C" Then
                Dim DitTable() As Double = {0.45, 0.457, 0.471, 0.488, 0.499, 0.51, 0.547, 0.579, 0.599, 0.611, 0.635}
                Dim PDFactor() As Double = {0.91, 0.94, 1.0, 1.15, 1.25, 0.82, 0.88, 0.93, 1.0, 1.15, 1.45}
                Dim HTFactor() As Double = {0.955, 0.97, 1.0, 1.06, 1.1, 0.905, 0.94, 0.97, 1.0, 1.06, 1.18}
                Dim idx As Integer
                Dim PDDitFactor As Double = 1
                Dim HTDitFactor As Double = 1
                ' Takes the first table diameter at or above Dit and interpolates from the entry
                ' before it. A Dit above 0.635 finds none and leaves both diameter factors at 1.
                For idx = DitTable.GetLowerBound(0) + 1 To DitTable.GetUpperBound(0)
                    If DitTable(idx) >= Dit Then
                        PDDitFactor = GlobalSubs.Interpolate(Dit, DitTable(idx - 1), DitTable(idx), PDFactor(idx - 1), PDFactor(idx))
                        HTDitFactor = GlobalSubs.Interpolate(Dit, DitTable(idx - 1), DitTable(idx), HTFactor(idx - 1), HTFactor(idx))
                        Exit For
                    End If
                Next
                Select Case lngFactorType
                    Case 1
                        ' Heat transfer factor
                        If RE <= 2100 Then
                            ' Heat-transfer curve: 2.5 up to Re 2100, then 1.5 + (Re/2100)^(-2/3),
                            ' which equals 2.5 at 2100 and 1.6 at 66410, and 1.6 beyond; Re =
                            ' 10000 gives about 1.85.
                            dblMult = 2.5
                        ElseIf RE > 2100 And RE <= 66410 Then
                            dblMult = 1.5 + (RE / 2100) ^ (-2 / 3)
                        ElseIf RE > 66410 Then
                            dblMult = 1.6
                        End If
                        dblMult *= HTDitFactor
                    Case 2
                        ' Friction factor
                        If RE <= 1187.38 Then
                            ' Friction curve with the same shape: 3 up to Re 1187.38, then 2 +
                            ' (Re/1187.38)^(-2/3), reaching 2.1 at 37550, and 2.1 beyond.
                            dblMult = 3
                        ElseIf RE > 1187.38 And RE <= 37550 Then
                            dblMult = 2 + (RE / 1187.38) ^ (-2 / 3)
                        ElseIf RE > 37550 Then
                            dblMult = 2.1
                        End If
                        dblMult *= PDDitFactor
                End Select
            End If
            ' An unrecognised factor type keeps the multiplier at 1 even for surface "C".
            dblTubeSurfaceMultiplier = dblMult
        Catch ex As Exception
        End Try
    End Function

End Module
