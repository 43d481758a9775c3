' Rates a finned-tube evaporator coil and, in selection mode, first checks its rows, circuits and
' suction header. RateEvap validates the geometry, builds the air-side and inside areas, and
' estimates a first capacity. It then iterates a capacity guess; each pass sizes the suction
' header through CalcRefHdrPressureDrop, finds the superheat length and two-phase pressure drop,
' averages a boiling coefficient, classes the air side as all dry, all wet or partly wet, and
' feeds the computed capacity back through GlobalSubs.Converge. An outer loop reruns the whole
' iteration with a larger connection when the header temperature loss exceeds the limit from
' VariableMaxHeaderTempDrop; selection mode checks that same limit through
' CheckSelectionCircuitsHdr before iterating. Results go back through ByRef arguments and a status
' code; the method also reads and writes Globals_Calcs circuit options, reads
' FinTubeCalcs.HtAPDRecord1 and passes numbered state points to GlobalSubs.StatePoint.
Option Explicit On
Imports System
Imports Microsoft.VisualBasic

Module Evaporator
    ''' <summary>
    ''' Returns a status code: 0 on success, -1 when selection mode raised Rows, 4 for an unknown
    ''' flow type, 5 for a row count the flow type does not allow, 6 for an invalid circuit count,
    ''' 12 when the iteration did not finish, 17, 19, 20, 21, 24 and 25 for the failures below, and
    ''' 20000 plus Err.Number for an exception. Several ByRef inputs are rewritten: CapacityMult,
    ''' Rows, Ta1wb, ConnSize and Qcoil.
    ''' </summary>
    Public Function RateEvap(ByRef ExecutionMode As String, ByVal PhysFlowType As Integer, ByRef theFluid As clsNISTFluid,
                     ByVal TubeOD As Integer, ByVal finSur As String, ByVal fpi As Integer, ByRef Rows As Integer,
                     ByVal FH As Double, ByVal FL As Double, ByRef Ncirc As Integer, ByRef NTubes As Integer,
                     ByRef HdrLengthOverride As Double,
                     ByVal bRifledTube As Boolean, ByVal bSameEnd As Boolean, ByVal IFF As Double, ByVal OFF As Double,
                     ByVal Sr As Double, ByVal Sf As Double, ByVal Dot As Double, ByVal Dit As Double, ByVal RBE As Double,
                     ByVal Kt As Double, ByVal Yf As Double, ByVal Kf As Double,
                     ByVal Altitude As Double, ByVal CFMsa As Double, ByRef Ta1db As Double, ByRef Ta1wb As Double,
                     ByRef TrssIn As Double, ByRef SUPHT As Double, ByRef Trliq As Double, ByRef CapacityMult As Double,
                     ByRef ConnTube As String,
                     ByRef Wr As Double, ByRef DelPrCoil As Double, ByRef Qcoil As Double, ByRef QScoil As Double,
                     ByRef LDB As Double, ByRef LWB As Double, ByRef DegWt As Double, ByRef MoistAir As Double,
                     ByRef ConnSize As String, ByRef Vtrsuct As Double,
                     ByRef HdrPressLoss As Double, ByRef HdrTempLoss As Double, ByRef MaxHdrTempLoss As Double,
                     ByRef Vtrv80 As Double, ByRef Vtrv90Slip As Double, ByRef Vtq90Slip As Double, ByRef Vtq90 As Double,
                     ByRef Mflux As Double, ByRef APD As Double, ByRef CoilChg As Double, ByRef CondHt As Double,
                     ByRef Hrq5 As Double, ByRef Hrv70 As Double,
                     Optional ByVal bFirstTime As Boolean = True) As Integer

    Dim nState, TotalTubes, PlusState, nOpt, FlowArr, nIter, nRetry, nBendsSH, nIterSH, nStep, NcircCheck As Integer
    Dim MetricInput, bTubeConSize, NTB, bLimited, bAllWet, bAllDry, bWetDry, bConverged, bIsCloseToSaturation, bNewRegime As Boolean
    Dim bRPMC As Boolean = False
    Dim GivenMAT As Long
    Dim HdrConnSize As String
    ' Holds the two-phase friction multipliers for the pressure-drop integral; only indices 80
    ' through 90 are filled.
    Dim PhiArr(100) As Double
    ' Stays 1.0 in this method, so it leaves hiSH and hiTP unscaled where it appears.
    Dim hiMult As Double = 1.0

    Dim Ts, tolerance, FaceArea, ho, TubesUsed, TubesPerRow, NTU, Qguess, Qmax, FaceVel, FinVel, dblcapmult As Double
    Dim AreaMisc, AreaOut, AreaPrime, AreaFin, AreaIn, SurfEff, FinEff, Rwall, CrWet, EffWet, PMLFM, yFinBase, CoilDepth As Double
    Dim MoistRemoved, RfinPart, TairOut, TubeArea, cmPart, SurfEffWet, hoWet As Double
    Dim EnthIn, EnthSH, EnthOut, EnthMean, EsurfMean, SatSlope, RairWet, Rfin, RfinWet, Rtotal, TdryOut As Double
    Dim DewPtIn, EnthDP, EnthSatRef, TsurfMean, TsurfIn, AirDensity, Qwet, Qdry, NTUwet, cmRatio As Double
    Dim EnthBnd, EsurfOut, EsurfBnd, EnthADP, LMED, TsurfOut, TsurfBnd, Tadp, coil_pu, TubeWall, FinsTotal As Double
    Dim HumRatGr, HumRatIn, HumRatOutGr, HumRatOut, RowP, FrontFaceArea, ConvPrev1, ConvPrev2, LeavingDB, LeavingWB As Double
    Dim Cratio, CpAirIn, NTUx, CrX, RowsDry, AreaDry, RowsWet, AreaWet, AreaTotal, Reg_NtubeCir, SheetBase, dTmax As Double
    Dim TrefIn, TrefInEst, Pout, Phdr, Pavg, Psat, Pin, PsatIn, hoFin, RoDry, EffReqSH, hiEst As Double
    Dim RefFlow, RefFlowCirc, MassFlux, Tsuper, TsatOut, VelRef, RhoVapOut, MuVapOut, TshAvg As Double
    Dim KVapSH, MuVapSH, RhoVapSH, CpVapSH, hVapSH, Qcalc, Qsens, ReSH, PrSH, hiSH, UoSH, RowPRuns As Double
    Dim RowsTP, LenSHft, LenTP, MartExp, DelPrSH, Qsh, dTairSH, TairSH, RowsSH, LenSH, LenSHcalc, LenSHprev1, LenSHprev2 As Double
    Dim TsatTP, MuVapTP, RhoVapTP, Pcrit, Pred, PtpOut, hLiqTP, KVap, MuVap, RhoVap, CpVap, hVap As Double
    Dim KLiqTP, MuLiqTP, RhoLiqTP, CpLiqTP, QualIn, PhiSum, QualInlet, dQual, PhiWt, Qual, MNfactor As Double
    Dim VelLiq, dPLiq, DelPrTP, UoWet, Eff, hiTP2, TubeMultTP, TubeMultSH, ITD, IHD, Glide As Double
    Dim hLiqOut, MuLiqOut, CpLiqOut, KLiqOut, PrLiq, RhoLiqOut, PrVap, hiVap, ReVap, BoilNum, hiFactor As Double
    Dim Xtt, hiTP, BoFactor, AreaInTP, hfg, QualStart, dQualStep, InvXtt, QualStep, ReLiq, hiLiq, hiLocal, EffCr As Double
    Dim Rinside, SlopeRef, EsurfIn, CpAirOut, CpAirMean, AreaSH, TrefBnd, EnthMeanWet, TrefMeanWet, TsurfWet, EsurfWet, HumRatCp As Double
    Dim ChangeQDB, Qest, WetCorr, WetCorr0, HumRatSat As Double
    Dim RowsReqd, TsatMax, MaxPressDrop, EffReqDry, UAreqDry, EffReqWet, UAreqWet, NTUdryReq, NTUwetReq As Double
    Dim EnthRatio, EnthSatOut, EnthSatIn, ConvTol, Qprev, NTUsh, CrSH, EnthSatRef2, NTUpart, EffLimit As Double
    Dim ArgX, SlopeIt, NTUprevIt, EnthSatBnd, EnthLogArg, NTUcf, NTUcf0, ArgY, SlopeIt2, NTUprevIt2 As Double
    Dim Ffoul, Kfoul, fTP, HumRatSatTP, SuctLineTempLoss As Double
    Dim VolStub, VolBends, VolConn, VolVap, ChgVap, ChgHdr, ChgLiq, ChgTP, VoidFrac As Double
    Dim HdrLength, HdrID, ConnID, ConnLength, RhoTP, VolTubes, VolHdr As Double

    nState = 0
    MetricInput = False
    ' A CapacityMult of 100 or more marks metric input and is rescaled, so 1000 becomes 1.0.
    ' Metric input also skips the row and flow-type checks and the circuit check, and lifts the
    ' header temperature limit to 9999.
    If CapacityMult >= 100 Then
      'use KBTUH for CapacityMult for METRIC
      MetricInput = True
      CapacityMult = CapacityMult * 0.001
    End If
    HdrPressLoss = 0.0
    HdrTempLoss = 0.0
    DelPrCoil = 0.0
    CoilChg = 0.0
    CondHt = 0.0
    ' A positive Qcoil on entry is the required capacity, kept in ChangeQDB because Qcoil is
    ' overwritten below. In mode "P" that capacity is held fixed (bRPMC) and the capacity
    ' iteration is left early.
    If Qcoil > 0 Then
      ChangeQDB = Qcoil
      If ExecutionMode = "P" Then
        bRPMC = True
      Else
        bRPMC = False
      End If
    End If

    ' Records whether the caller gave a connection size; in mode "S" a given size that overruns
    ' the header temperature limit ends the call with status 25 instead of being enlarged.
    If ConnSize.Length() > 0 Then bTubeConSize = True Else bTubeConSize = False
    tolerance = 0.000001

    ' Outputs start at -1, so every early exit through CleanUp leaves them marked as not computed.
    LDB = -1.0
    APD = -1.0
    DegWt = -1.0
    Qcoil = -1.0
    Wr = -1.0
    GlobalSubs.StatePoint(theFluid, 0, 0, 0, 0)
    Ts = TrssIn

    ' Only multipliers from 0.8 to 1.2 are used; anything else becomes 1.0, which makes the later
    ' derating of ho a factor of exactly 1.
    If CapacityMult < 0.8 Or CapacityMult > 1.2 Then
      dblcapmult = 1.0
    Else
      dblcapmult = CapacityMult
    End If

    Try
      ' GivenMAT is 16 at TrssIn of 28 or below and 32 above; it selects the header lookup in
      ' GetHeaderID and, at 16, allows a missing wet bulb to be generated.
      GivenMAT = 16
      If TrssIn > 28 Then GivenMAT = 32

      ' PlusState follows bSameEnd and is passed to ValidCircuitOptions when the circuit count is
      ' checked.
      If bSameEnd Then
        PlusState = 1
      Else
        PlusState = 0
      End If

      ' Row rules per flow type: types 1 and 3 need at least 3 rows, type 0 at most 3, types 2 and
      ' 4 exactly 2, and type 4 is refused for fluid number 407. Any other type gives status 4.
      If Not MetricInput Then
        If PhysFlowType = 3 Then
          If Rows < 3 Then
            nState = 5
            GoTo CleanUp
          End If
        ElseIf PhysFlowType = 0 Then
          If Rows > 3 Then
            nState = 5
            GoTo CleanUp
          End If
        ElseIf PhysFlowType = 2 Then
          If Rows <> 2 Then
            nState = 5
            GoTo CleanUp
          End If
        ElseIf PhysFlowType = 1 Then
          If Rows < 3 Then
            nState = 5
            GoTo CleanUp
          End If
        ElseIf PhysFlowType = 4 Then
          If Rows <> 2 OrElse theFluid.FluidNumber = 407 Then
            nState = 5
            GoTo CleanUp
          End If
        Else
          nState = 4
          GoTo CleanUp
        End If
      End If

      NTB = False
      ' Any nonzero NTubes means the tubes per circuit are given, so the circuit check below uses
      ' Ncirc times NTubes instead of the list of valid circuit options.
      If NTubes Then NTB = True

      ' With no wet bulb, the humidity ratio at saturation of the dry bulb is taken and reduced:
      ' 15.4 when saturation is 15.4 or more, otherwise half of it (saturation 12 gives 6). The
      ' wet bulb is then derived, and bIsCloseToSaturation makes LWB report 0 at the end.
      If GivenMAT = 16 And Ta1wb = 0 Then
        HumRatSat = Globals_Calcs.MelneNia.HDHumidityRatio_DB_WB(Ta1db, Ta1db, Altitude)
        If HumRatSat >= 15.4 Then
          HumRatGr = 15.4
        Else
          HumRatGr = HumRatSat * 0.5
        End If
        Ta1wb = Globals_Calcs.MelneNia.HDWetBulb(Ta1db, HumRatGr, Altitude)
        bIsCloseToSaturation = True
      Else
        HumRatGr = Globals_Calcs.MelneNia.HDHumidityRatio_DB_WB(Ta1db, Ta1wb, Altitude)
      End If

      FaceArea = FH * FL / 144.0 'face area of air
      FaceVel = CFMsa / FaceArea
      CpAirIn = GlobalSubs.calcHDSpecificHeat(Ta1db, Ta1wb, Altitude)
      ' The dry coefficient is derated by the capacity multiplier; with Rows 4, fpi 12 and a
      ' multiplier of 0.9 the factor is 1 - 4 * 0.723 * 1.116 * 0.1, about 0.677.
      ho = FinTubeCalcs.CalcHT(TubeOD, finSur, fpi, Rows, FaceVel, True)
      ho = ho * (1.0 - (4.0 * ((Rows / 6.0) ^ 0.8) * ((fpi / 10.0) ^ 0.6) * (1.0 - dblcapmult)))
      ' A zero coefficient gives status 17; a value under 1 is replaced by its reciprocal, so 0.2
      ' becomes 5, before OFF is added as a series resistance.
      If ho Then
        If ho < 1.0 Then
          ho = 1.0 / ho
        End If
      Else  'we had an error
        nState = 17
        GoTo CleanUp
      End If
      ho = 1.0 / ((1.0 / ho) + OFF)

      ' TotalTubes is rounded from rows times tubes per row. nState is preset to 6 and cleared
      ' only when Ncirc matches a valid option, when the given tubes fit (otherwise the jump to
      ' CleanUp returns 6), or in mode "P" and metric input.
      TubesPerRow = FH / Sf
      TotalTubes = CInt(Rows * TubesPerRow)
      nState = 6

      If Not NTB Then  ' NTubes does not have a value input then check the circuit count
        TubesUsed = TotalTubes
        If ExecutionMode <> "P" Then
          Globals_Calcs.numCirOptions = GlobalSubs.ValidCircuitOptions(TotalTubes, Globals_Calcs.NcircArray, PlusState, 0)
          For nOpt = 1 To Globals_Calcs.numCirOptions
            If Ncirc = Globals_Calcs.NcircArray(nOpt) Then
              nState = 0
              Exit For
            End If
          Next
        End If
      Else
        ' we know how many circuits and lines per circuit
        If Ncirc * NTubes > TotalTubes Then GoTo CleanUp
        TubesUsed = Ncirc * NTubes
        nState = 0
      End If

      If ExecutionMode = "P" Or MetricInput Then
        nState = 0
      End If

      If nState Then GoTo CleanUp

      ' These coil values come from FinTubeCalcs.HtAPDRecord1 after the CalcHT call; a zero fin
      ' base thickness is replaced by 0.006.
      PMLFM = FinTubeCalcs.HtAPDRecord1.coil_pct_fin_str
      coil_pu = FinTubeCalcs.HtAPDRecord1.coil_pu
      yFinBase = FinTubeCalcs.HtAPDRecord1.yfin_base
      If yFinBase = 0 Then yFinBase = 0.006

      ' Coil depth is stretched by the PMLFM percentage, so 4 rows at Sr 1.0 with PMLFM 10 give
      ' 4.4.
      CoilDepth = Rows * Sr * (1.0 + PMLFM / 100.0)
      RowP = 1.0 / ho
      FrontFaceArea = FaceArea * Rows
      TubeWall = (Dot - Dit) / 2.0
      FinsTotal = FL * fpi
      ' Calc_SurfArea returns whole-coil areas, which are divided by FrontFaceArea (face area
      ' times rows) to get area per unit face area per row; AreaTotal multiplies that back out for
      ' the whole coil.
      FinTubeCalcs.Calc_SurfArea(Rows, TubesUsed, Dit, TubeWall, FL, FinsTotal, FH, Yf, Sr, Sf, coil_pu, PMLFM, FaceArea,
                                 AreaFin, AreaPrime, AreaOut, AreaIn, Dot, AreaMisc, CoilDepth)
      AreaMisc = AreaMisc / FrontFaceArea
      AreaOut = AreaOut / FrontFaceArea
      AreaFin = AreaFin / FrontFaceArea
      AreaPrime = AreaPrime / FrontFaceArea
      AreaTotal = AreaOut * Rows * FaceArea
      ' Fin velocity scales face velocity by the free-flow ratio of the fin and prime surfaces,
      ' comparing spacing with the fin base thickness against spacing with Yf, weighted by each
      ' surface's share of AreaOut.
      FinVel = FaceVel * (AreaFin * (1.0 - fpi * yFinBase) / (1.0 - fpi * Yf) + AreaPrime * (Sf - (Dot + 2.0 * yFinBase)) / (Sf - (Dot + 2.0 * Yf))) / AreaOut

      TubeArea = 0.7853975 * Dit ^ 2 / 144.0

      ' SheetBase is one circuit's tube length: each tube adds RBE plus FL in feet, less one RBE.
      ' For FL 48, RBE 0.2 and 8 tubes per circuit it is 4.2 * 8 - 0.2 = 33.4. RowPRuns is
      ' circuits per tube in a row.
      Reg_NtubeCir = TubesUsed / Ncirc
      SheetBase = (RBE + FL / 12.0) * Reg_NtubeCir - RBE
      RowPRuns = Ncirc / (FH / Sf)

      HumRatOut = 0.0
      ' Pressures start at saturation for TrssIn; Pout, Pavg and Phdr are refined once the header
      ' loss is known.
      Psat = theFluid.SatPressure(Ts, 1)
      Pout = Psat
      Pavg = Psat
      PsatIn = Psat
      AirDensity = 0.075

      'entering air conditions
      HumRatGr = Globals_Calcs.MelneNia.HDHumidityRatio_DB_WB(Ta1db, Ta1wb, Altitude)
      HumRatIn = HumRatGr / 7000.0
      EnthIn = Globals_Calcs.MelneNia.HDEnthalpy(Ta1db, HumRatGr, Altitude)
      DewPtIn = Globals_Calcs.MelneNia.HDDewPoint(HumRatGr, Altitude)
      EnthDP = Globals_Calcs.SatEnthalpy(DewPtIn, Altitude)
      ' The refrigerant enters as liquid at Trliq (enthalpy Hrq5); TrefInEst is its temperature at
      ' that enthalpy and suction pressure. ITD and IHD use the colder of Ts and TrefInEst, and
      ' the glide is the vapor minus liquid saturation temperature.
      Hrq5 = theFluid.LiquidEnthalpy(Trliq)
      TrefInEst = theFluid.TemperatureFuncHP(Hrq5, PsatIn)
      EnthSatRef = Globals_Calcs.SatEnthalpy(Math.Min(Ts, TrefInEst), Altitude)
      ITD = Ta1db - Math.Min(Ts, TrefInEst)
      IHD = EnthIn - EnthSatRef
      Glide = theFluid.VaporSatTemperature(Psat) - theFluid.LiquidSatTemperature(Psat)
      Phdr = Pout
      MaxHdrTempLoss = VariableMaxHeaderTempDrop(ITD, IHD, Altitude, Glide)
      If MetricInput Then
        MaxHdrTempLoss = 9999.0
      End If

      ' AreaSH is still 0 at this point, so both branches start the air side as all dry over
      ' AreaTotal; the regime is decided inside the iteration.
      bAllDry = True
      AreaWet = 0.0
      AreaDry = AreaTotal - AreaSH
      If DewPtIn < Math.Min(Ts, TrefInEst) Then
        bAllDry = True
        AreaWet = 0.0
        AreaDry = AreaTotal - AreaSH
      End If

      ' The fin efficiency call fills hoFin, FinEff, SurfEff, Rfin, Rwall and RfinPart from the
      ' dry row resistance RowP; RoDry and RfinWet start from these dry values.
      FinTubeCalcs.Calc_FinEff(Dot, Dit, FH, TubesUsed, Yf, RowP, Kf, AreaOut, AreaFin, Kt, CoilDepth, AreaPrime, AreaIn,
                               hoFin, FinEff, SurfEff, Rfin, Rwall, RfinPart)
      RoDry = 1.0 / hoFin
      RfinWet = Rfin

      'suction conditions at the coil outlet
      Tsuper = Ts + SUPHT
      TsatOut = Ts
      TshAvg = (Tsuper + TsatOut) / 2.0
      If SUPHT = 0 Then
        Hrv70 = theFluid.VaporEnthalpy(Tsuper)
        RhoVapOut = theFluid.VaporDensity(Tsuper)
        MuVapOut = theFluid.VaporViscosity(Tsuper)
        theFluid.SaturatedProps(TshAvg, 2, hVapSH, CpVapSH, MuVapSH, RhoVapSH, KVapSH)
      Else
        Hrv70 = theFluid.SuperheatedEnthalpy(Tsuper, Pout)
        RhoVapOut = theFluid.SuperheatedDensity(Tsuper, Pout)
        MuVapOut = theFluid.SuperheatedViscosity(Tsuper, Pout)
        theFluid.SuperheatedProps(TshAvg, Pavg, hVapSH, CpVapSH, MuVapSH, RhoVapSH, KVapSH)
      End If
      GlobalSubs.StatePoint(theFluid, 70, Tsuper, Pout, Hrv70)
      GlobalSubs.StatePoint(theFluid, 75, TshAvg, Pavg, hVapSH)

      'first estimate of capacity
      hiTP = 0.0
      ' The inside coefficient estimate is 500 at a 35 degree difference and Dit 0.609, scaling
      ' linearly with the difference and by Dit to the power -0.4. The second assignment uses the
      ' colder of TsatOut and TrefInEst.
      hiEst = (Ta1db - Ts) / 35.0 * 500.0 * (0.609 / Dit) ^ 0.4
      hiEst = (Ta1db - Math.Min(TsatOut, TrefInEst)) / 35.0 * 500.0 * (0.609 / Dit) ^ 0.4
      hiTP = hiEst
      ' The first capacity estimate is dry: NTU from series outside and inside resistances,
      ' effectiveness 1 - e^(-NTU), times the dry-air capacity rate and the inlet difference. Flow
      ' types 1 and 3 use Ts or TrefInEst when that side is the warmer one.
      NTU = AreaOut / (1.0 / RoDry + AreaIn / hiEst) * Rows / (4.5 * (FaceVel / (1.0 + HumRatIn)) * CpAirIn)
      Eff = 1.0 - 2.718281828 ^ (-NTU)
      Qest = 0.0
      Qest = 4.5 * (CFMsa / (1.0 + HumRatIn)) * CpAirIn * Eff * (Ta1db - Math.Min(Ts, TrefInEst))
      If TsatOut > TrefInEst And PhysFlowType = 1 Then
        Qest = 4.5 * (CFMsa / (1.0 + HumRatIn)) * CpAirIn * Eff * (Ta1db - Ts)
      End If
      If TrefInEst > TsatOut And PhysFlowType = 3 Then
        Qest = 4.5 * (CFMsa / (1.0 + HumRatIn)) * CpAirIn * Eff * (Ta1db - TrefInEst)
      End If
      ' When the entering dew point is above the coldest refrigerant temperature, an
      ' enthalpy-based estimate with NTU reduced by 0.8 is also made, and the larger of the two is
      ' kept.
      If DewPtIn > Math.Min(Ts, TrefInEst) Then
        NTU = AreaOut / (CpAirIn / (RoDry * 0.8) + 1.0 * AreaIn / hiEst) * Rows / (4.5 * (FaceVel / (1.0 + HumRatIn)))
        NTU = NTU * 0.8
        Eff = 1.0 - 2.718281828 ^ (-NTU)
        Qest = Math.Max(Qest, 4.5 * (CFMsa / (1.0 + HumRatIn)) * Eff * IHD)
        If TsatOut > TrefInEst And PhysFlowType = 1 Then
          Qest = Math.Max(Qest, 4.5 * (CFMsa / (1.0 + HumRatIn)) * Eff * (EnthIn - Globals_Calcs.SatEnthalpy(Ts, Altitude)))
        End If
        If TrefInEst > TsatOut And PhysFlowType = 3 Then
          Qest = Math.Max(Qest, 4.5 * (CFMsa / (1.0 + HumRatIn)) * Eff * (EnthIn - Globals_Calcs.SatEnthalpy(TrefInEst, Altitude)))
        End If
      End If

      'selection mode: check rows, circuits and header for the required capacity
      If ExecutionMode = "S" AndAlso ChangeQDB > 0 Then
        RowsReqd = 0.0
        If DewPtIn < TrssIn Then
          EffReqDry = ChangeQDB / dblcapmult / (1.09 * CFMsa) / ITD
          If EffReqDry < 1.0 Then
            NTUdryReq = -Math.Log((1.0 - EffReqDry) * 1.1) / 1.1
            UAreqDry = AreaOut / (1.0 / (SurfEff * ho) + AreaIn / 600.0)
            RowsReqd = NTUdryReq * 1.09 * CFMsa / (UAreqDry * FaceArea)
          End If
        Else
          EffReqWet = ChangeQDB / dblcapmult / (4.5 * CFMsa) / IHD
          If EffReqWet < 1.0 Then
            NTUwetReq = -Math.Log((1.0 - EffReqWet) * 1.055) / 1.055
            UAreqWet = AreaOut / (0.243 / (SurfEff * ho) + 0.6 * AreaIn / 600.0)
            RowsReqd = NTUwetReq * 4.5 * CFMsa / (UAreqWet * FaceArea)
          End If
        End If
        ' Too few rows rounds the requirement up to the next whole row (3.2 becomes 4) and returns
        ' -1 with the new Rows.
        If Rows < RowsReqd Then
          Rows = CInt(Int(RowsReqd) + 1.0)
          nState = -1
          GoTo CleanUp
        End If
        ' The header check uses the flow for the required capacity and the pressure rise that
        ' saturation at TrssIn plus the allowed temperature loss permits. A failed check gives 19,
        ' a circuit count changed by the check (it sets -1 when the drop is too high) gives 25,
        ' and a changed size is reported with a trailing "+".
        RefFlow = ChangeQDB / (Hrv70 - Hrq5)
        TsatMax = TrssIn + MaxHdrTempLoss
        MaxPressDrop = theFluid.VaporSatPressure(TsatMax) - Psat
        TsatOut = theFluid.SatTemperature(Pout, 1)
        RhoVap = theFluid.VaporDensity(TsatOut)
        HdrConnSize = ConnSize
        NcircCheck = Ncirc
        If CheckSelectionCircuitsHdr(RefFlow, MaxPressDrop, RhoVap, RhoVapOut, RowPRuns, Sf, Dit, TrssIn, ConnTube, HdrConnSize, NcircCheck) Then
          If NcircCheck <> Ncirc Then
            nState = 25
            GoTo CleanUp
          End If
          If HdrConnSize <> ConnSize Then
            ConnSize = HdrConnSize & "+"
          End If
        Else
          nState = 19
          GoTo CleanUp
        End If
      End If

      If bRPMC Then
        Qguess = ChangeQDB
      Else
        Qguess = Qest
      End If

      ' Tube multipliers for heat transfer: the second argument 1 with 5 for two-phase and 4 for
      ' superheat; the friction multipliers below use 2 with the same section codes.
      TubeMultTP = FinTubeCalcs.dblTubeMultiplier(bRifledTube, 1, 5, Dit)
      TubeMultSH = FinTubeCalcs.dblTubeMultiplier(bRifledTube, 1, 4, Dit)
      HdrConnSize = ConnSize
      HdrPressLoss = 0.0
      LenSH = 0.0
      ' Outlet specific heat starts two thirds of the way back toward 0.24; HumRatCp inverts 0.24
      ' + 0.444 * W, the same form used at the leaving-air step, to seed the outlet humidity
      ' ratio.
      CpAirOut = 0.24 + (CpAirIn - 0.24) / 1.5
      If nIter > 2 Then
        CpAirOut = GlobalSubs.calcHDSpecificHeat(LeavingDB, LeavingWB, Altitude)
      End If
      WetCorr = 1.0
      HumRatCp = (CpAirOut - 0.24) / 0.444
      nRetry = 0

      ' The outer loop reruns the capacity iteration while HdrPressLoss is 0, which happens only
      ' when the header check after the inner loop resets it for a larger connection.
      While HdrPressLoss = 0
        ' StatusMsg and PrevStatus record the air-side regime so that a change of regime can be
        ' detected and passed to the convergence routine.
        Dim StatusMsg As String = ""
        Dim PrevStatus As String = StatusMsg
        bConverged = False
        nIter = 0
        Qcalc = 0.0
        CondHt = 0.0
        LenSH = FL

        ' nIter is never incremented in this method; it changes only through the Converge calls
        ' and the negation on a regime change. Every jump back to Retry bumps nRetry, which is
        ' shared across both loops and ends the call at 30.
        Do While nIter < 50
Retry:
          If nRetry >= 30 Then Exit Do

          ' Air leaving enthalpy comes from the energy balance on the guess plus the condensate
          ' heat from the previous pass.
          EnthOut = EnthIn - (Qguess + CondHt) / (4.5 * (CFMsa / (1.0 + HumRatIn)))
          ' Refrigerant flow is the guess divided by the enthalpy rise from entering liquid to
          ' leaving vapor; a negative guess or flow gives status 21.
          RefFlow = Qguess / (Hrv70 - Hrq5)
          Wr = RefFlow
          If Qguess < 0 Or RefFlow < 0 Then
            nState = 21
            GoTo CleanUp
          End If
          RefFlowCirc = RefFlow / Ncirc
          ' Mass flux is per circuit over the inside tube cross-section in square feet; VelRef
          ' uses the superheat-section vapor density.
          MassFlux = 144.0 * RefFlowCirc / (0.7853975 * Dit ^ 2)
          VelRef = 0.05092962480782024 / (RhoVapSH * Dit ^ 2) * RefFlowCirc

          'suction header
          Dim HdrSerp As Double = RowPRuns
          ConnSize = HdrConnSize
          If HdrLengthOverride <> 0 Then
            HdrSerp = Ncirc / (HdrLengthOverride / Sf)
          End If
          ' A header loss above 7 or exactly 0 gives status 19. A negative loss means the header
          ' was rejected: in the first three iterations outside mode "P" it is retried as 0, later
          ' it gives status 25.
          HdrPressLoss = CalcRefHdrPressureDrop(HdrSerp, Sf, ConnTube, ConnSize, Ncirc, Dit, theFluid, MassFlux, Phdr, TrssIn,
                                                MuVapOut, RhoVapOut, RhoVapSH, MaxHdrTempLoss, VelRef, Vtrsuct, SuctLineTempLoss)
          If HdrPressLoss > 7 Then
            nState = 19
            GoTo CleanUp
          End If
          If HdrPressLoss = 0 Then
            nState = 19
            GoTo CleanUp
          End If
          If HdrPressLoss < 0 Then
            If nIter < 3 And Not bRPMC Then
              HdrPressLoss = 0.0
              nRetry = nRetry + 1
            Else
              nState = 25
              GoTo CleanUp
            End If
          End If
          GlobalSubs.StatePoint(theFluid, 66, Tsuper, Phdr, 0)
          ' Coil outlet pressure is the header pressure plus the header loss, and its saturation
          ' temperature drives the vapor properties of this pass.
          Pout = Phdr + HdrPressLoss
          TsatOut = theFluid.SatTemperature(Pout, 1)
          theFluid.SaturatedProps(TsatOut, 2, hVap, CpVap, MuVap, RhoVap, KVap)

          'superheat section
          ReSH = MassFlux * (Dit / 12.0) / MuVapSH
          PrSH = CpVapSH * MuVapSH / KVapSH
          hiSH = 0.023 * KVapSH / (Dit / 12.0) * PrSH ^ 0.4 * ReSH ^ 0.8
          UoSH = AreaOut / (1.0 / ho + Rfin + Rwall + AreaIn * (1.0 / (hiSH * TubeMultSH * hiMult) + IFF + Dit / Dot * tolerance))
          nIterSH = 0
          LenSHcalc = 0.0
          LenSHprev1 = 0.0
          LenSHprev2 = 0.0
          If SUPHT = 0 Then
            LenSH = 0.0
            Qsh = 0.0
            dTairSH = 0.0
          Else
            ' Superheat length starts at 90 percent of the previous length (FL on the first pass)
            ' and is scaled by required over achieved effectiveness. With Ts 40, SUPHT 10, TsatOut
            ' 42 and Ta1db 80, the required effectiveness is 8 / 38, about 0.21. Twenty or more
            ' iterations give status 20.
            LenSH = LenSH * 0.9
            Dim EffSH As Double = 0.0
            EffReqSH = (Ts + SUPHT - TsatOut) / (Ta1db - TsatOut)
            While LenSH <> LenSHcalc And nIterSH < 30
              NTUsh = UoSH * LenSH / 12.0 * Sf / 12.0 * 1.0 / (RefFlowCirc * CpVapSH)
              CrSH = RefFlowCirc * CpVapSH / (4.5 * (FaceVel / (1.0 + HumRatIn)) * CpAirIn * LenSH / 12.0 * Sf / 12.0)
              EffSH = GlobalSubs.CalcHTEffectiveness(Globals_Calcs.eFlowTypes.CROSSFLOW, CrSH, NTUsh)
              LenSHcalc = LenSH * EffReqSH / EffSH
              GlobalSubs.Converge(LenSH, LenSHcalc, LenSHprev1, LenSHprev2, nIterSH, 0.001, 0.05)
            End While
            If nIterSH >= 20 Then
              nState = 20
              GoTo CleanUp
            End If
            ' Qsh is the vapor sensible heat; dTairSH is the air temperature drop across one
            ' circuit's superheat slice.
            Qsh = RefFlow * CpVapSH * (Tsuper - TsatOut)
            dTairSH = Qsh / Ncirc / (4.5 * CpAirIn * (FaceVel / (1.0 + HumRatIn)) * LenSH / 12.0 * Sf / 12.0)
          End If
          ' Superheat rows are the superheat length as a fraction of tube length times circuits
          ' per row tube; the two-phase rows get the rest, and TairSH is the air temperature
          ' entering the two-phase part.
          RowsSH = LenSH / FL * RowPRuns
          AreaSH = RowsSH * AreaOut * FaceArea
          RowsTP = Rows - RowsSH
          TairSH = Ta1db - dTairSH * LenSH / FL * RowPRuns
          EnthSH = Globals_Calcs.MelneNia.HDEnthalpy(TairSH, HumRatGr, Altitude)
          ' Superheat length in feet adds RBE for each whole tube length passed, and the two-phase
          ' length is what is left of SheetBase.
          nBendsSH = CInt(Int(LenSH / FL))
          LenSHft = LenSH / 12.0 + nBendsSH * RBE
          LenTP = SheetBase - LenSHft
          VelRef = 0.05092962480782024 / (RhoVapSH * Dit ^ 2) * RefFlowCirc
          ' Superheat pressure drop is a friction-factor drop over LenSHft, using the rifled-tube
          ' friction multiplier.
          DelPrSH = GlobalSubs.CalcTubesideFluidFrictionFactor(ReSH) * FinTubeCalcs.dblTubeMultiplier(bRifledTube, 2, 4, Dit) / (Dit / 12.0) * (RhoVapSH * VelRef ^ 2) / 9264.960000000001 * LenSHft

          'two-phase section pressure drop
          PtpOut = Pout + DelPrSH
          TsatTP = theFluid.SatTemperature(PtpOut, 1)
          EnthSatOut = Globals_Calcs.SatEnthalpy(TsatTP, Altitude)
          Pcrit = theFluid.CriticalPressure
          Pred = PtpOut / Pcrit
          MuVapTP = theFluid.VaporViscosity(TsatTP)
          RhoVapTP = theFluid.VaporDensity(TsatTP)
          theFluid.SaturatedPropsAtPressure(PtpOut, 1, hLiqTP, CpLiqTP, MuLiqTP, RhoLiqTP, KLiqTP)
          QualInlet = QualIn
          dQual = 0.0
          PhiWt = 0.05
          PhiSum = 0.0
          MartExp = 0.25
          ' Inlet quality comes from the entering liquid enthalpy between liquid and vapor at the
          ' two-phase outlet pressure.
          QualIn = 1.0 - (hVap - Hrq5) / (hVap - hLiqTP)
          QualInlet = QualIn
          ' Eleven points run from the inlet quality up to 1 in tenths of the remaining range,
          ' with weights 0.05 at both ends and 0.1 inside, so PhiSum is the trapezoid average of
          ' the two-phase multiplier. The last point uses the all-vapor expression because (1 -
          ' Qual) / Qual is 0 there.
          For nStep = 90 To 80 Step -1
            Qual = QualIn + dQual * (1.0 - QualIn)
            If nStep = 80 Then
              PhiArr(nStep) = (MuVap / MuLiqTP) ^ MartExp * (RhoLiqTP / RhoVap)
              PhiWt = 0.05
            Else
              MNfactor = GlobalSubs.MartinelliNelson((RhoVap / RhoLiqTP) ^ (1.0 / (2.0 - MartExp)) * (MuLiqTP / MuVapTP) ^ (MartExp / (2.0 - MartExp)) * ((1.0 - Qual) / Qual), Pred)
              PhiArr(nStep) = MNfactor ^ 2 * (1.0 - Qual) ^ (2.0 - MartExp)
            End If
            PhiSum = PhiSum + PhiArr(nStep) * PhiWt
            dQual = dQual + 0.1
            PhiWt = 0.1
          Next
          ' Two-phase drop is the all-liquid friction drop per foot times the averaged multiplier
          ' times LenTP.
          fTP = GlobalSubs.CalcTubesideFluidFrictionFactor(MassFlux * Dit / (12.0 * MuLiqTP)) * FinTubeCalcs.dblTubeMultiplier(bRifledTube, 2, 5, Dit)
          VelLiq = RefFlowCirc / (3600.0 * RhoLiqTP * TubeArea)
          dPLiq = fTP / (Dit / 12.0) * (RhoLiqTP * VelLiq ^ 2) / 9264.960000000001
          DelPrTP = PhiSum * dPLiq * LenTP
          Mflux = RefFlowCirc / (0.7853975 * (Dit / 12.0) ^ 2)
          ' Mode "P" leaves the inner loop here, after the pressure drops and before any air-side
          ' capacity calculation.
          If bRPMC Then Exit Do

          ' A refrigerant inlet temperature at or above the entering air scales the guess down,
          ' e.g. Ta1db 80, TsatTP 40, TrefIn 90 gives a factor of 40 / 50 = 0.8, then retries.
          Pin = PtpOut + DelPrTP
          TrefIn = theFluid.TemperatureFuncHP(Hrq5, Pin)
          If TrefIn >= Ta1db Then
            Qguess = Qguess * ((Ta1db - TsatTP) / (TrefIn - TsatTP))
            nRetry = nRetry + 1
            GoTo Retry
          End If
          HumRatSatTP = Globals_Calcs.MelneNia.HDHumidityRatio_DB_WB(TsatTP, TsatTP, Altitude)
          EnthSatIn = Globals_Calcs.SatEnthalpy(TrefIn, Altitude)
          Eff = (Qguess - Qsh) / (4.5 * (CFMsa / (1.0 + HumRatIn)) * CpAirIn * (TairSH - Math.Min(TsatTP, TrefIn)))
          EnthOut = EnthIn - (Qguess + CondHt) / (4.5 * (CFMsa / (1.0 + HumRatIn)))
          GlobalSubs.StatePoint(theFluid, 90, TrefIn, Pin, Hrq5)

          'air side
          hoWet = FinTubeCalcs.CalcHT(TubeOD, finSur, fpi, Rows, FaceVel, False)
          hoWet = hoWet * (1.0 - 4.0 * ((Rows / 6.0) ^ 0.8) * ((fpi / 10.0) ^ 0.6) * (1.0 - dblcapmult))
          If hoWet = 0 Then
            nState = 17
            GoTo CleanUp
          End If
          RairWet = 1.0 / hoWet
          Rinside = AreaIn / hiTP

          'two-phase boiling coefficient
          hiFactor = 0.3 + 0.0875 * ((TsatOut + 40.0) / 10.0)
          Psat = theFluid.SatPressure(TsatOut, 0)
          theFluid.SaturatedProps(TsatOut, 1, hLiqOut, CpLiqOut, MuLiqOut, RhoLiqOut, KLiqOut)
          hfg = hVap - hLiqOut
          QualStart = 1.0 - (hVap - Hrq5) / hfg
          dQualStep = (1.0 - QualStart) / 10.0
          ' Boiling coefficient: the two-phase inside area per circuit sets the boiling number,
          ' and the local coefficient (BoFactor + 1/Xtt) times the liquid-only coefficient is
          ' averaged by the trapezoid rule over ten quality steps, with the vapor-only coefficient
          ' standing in at quality 1.
          AreaInTP = 3.14159 * Dit / 12.0 * (FL / 12.0 * TotalTubes / Ncirc - LenSH / 12.0)
          BoilNum = RefFlowCirc * (hVap - Hrq5) / AreaInTP / (MassFlux * (hVap - hLiqOut))
          ReVap = MassFlux * Dit / 12.0 / MuVap
          PrLiq = CpLiqOut * MuLiqOut / KLiqOut
          PrVap = CpVap * MuVap / KVap
          BoFactor = 1.0 + 3000.0 * BoilNum ^ 0.86
          hiVap = 0.023 * KVap / (Dit / 12.0) * ReVap ^ 0.8 * PrVap ^ 0.4
          QualStep = QualStart
          hiTP = 0.0
          For nStep = 1 To 10
            ReLiq = MassFlux * (1.0 - QualStep) * Dit / 12.0 / MuLiqOut
            Xtt = ((1.0 - QualStep) / QualStep) ^ 0.9 * (RhoVap / RhoLiqOut) ^ 0.5 * (MuLiqOut / MuVap) ^ 0.1
            InvXtt = 1.0 / Xtt
            hiLiq = 0.023 * KLiqOut / (Dit / 12.0) * ReLiq ^ 0.8 * PrLiq ^ 0.4
            hiLocal = (BoFactor + InvXtt) * hiLiq
            If nStep = 1 Then
              hiTP = hiTP + hiLocal * 0.5
            Else
              hiTP = hiTP + hiLocal
            End If
            QualStep = QualStep + dQualStep
          Next
          hiTP = hiTP + hiVap * 0.5
          hiTP = hiTP / 10.0 * hiFactor * hiMult * TubeMultTP
          hiTP2 = (0.609 / Dit) ^ 1.8 * (ITD / 35.0) * (180.0 * RefFlowCirc / 100.0 - 10.0 * (RefFlowCirc / 100.0) ^ 2)
          ' The coefficient used in the resistance sums is the averaged hiTP.
          hiTP2 = hiTP

          'flow arrangement
          If TrefIn > TsatTP Then
            dTmax = TairSH - TsatTP
            Cratio = (TrefIn - TsatTP) / (Eff * dTmax)
            SlopeRef = (TrefIn - TsatTP) / (EnthSH - EnthOut)
            If PhysFlowType = 3 Then
              FlowArr = 3
            ElseIf PhysFlowType = 1 Then
              FlowArr = 1
            ElseIf PhysFlowType = 0 Then
              FlowArr = 0
            ElseIf PhysFlowType = 2 Then
              FlowArr = 4
            ElseIf PhysFlowType = 4 Then
              FlowArr = 2
            End If
          Else
            dTmax = TairSH - TrefIn
            Cratio = (TsatTP - TrefIn) / (Eff * dTmax)
            SlopeRef = (TsatTP - TrefIn) / (EnthSH - EnthOut)
            If PhysFlowType = 3 Then
              FlowArr = 1
            ElseIf PhysFlowType = 1 Then
              FlowArr = 3
            ElseIf PhysFlowType = 0 Then
              FlowArr = 0
            ElseIf PhysFlowType = 2 Then
              FlowArr = 2
            ElseIf PhysFlowType = 4 Then
              FlowArr = 4
            End If
          End If

          CpAirMean = (CpAirIn + CpAirOut) / 2.0
          ' cmRatio compares the surface-to-refrigerant resistances with the wet air resistance
          ' scaled by the mean specific heat; it sets where the surface reaches the dew point.
          cmRatio = (RfinWet + Rwall + Rinside) / (CpAirMean * RairWet)
          Rtotal = 1.0 / ho + Rfin + Rwall + AreaIn * (1.0 / (hiTP2 * TubeMultTP) + IFF + Dit / Dot * tolerance)
          UoWet = AreaOut / Rtotal

          'enthalpy at the wet/dry boundary
          If FlowArr = 0 Then
            EnthBnd = (DewPtIn - Math.Max(TsatTP, TrefIn) + SlopeRef * EnthSH + cmRatio * EnthDP) / (cmRatio + SlopeRef)
          ElseIf FlowArr = 1 Or FlowArr = 2 Then
            EnthBnd = (DewPtIn - Math.Max(TsatTP, TrefIn) + SlopeRef * EnthSH + cmRatio * EnthDP) / (cmRatio + SlopeRef)
          ElseIf FlowArr = 3 Or FlowArr = 4 Then
            If cmRatio > Math.Abs(SlopeRef) Then
              EnthBnd = (DewPtIn - Math.Max(TsatTP, TrefIn) + SlopeRef * EnthSH + cmRatio * EnthDP) / (cmRatio + SlopeRef)
              If Glide > 3 And SlopeRef > cmRatio Then
                nState = 25
                GoTo CleanUp
              End If
            Else
              GlobalSubs.TempEnthConverge(TsatTP, EnthSH, cmRatio, Altitude, TsurfIn, EsurfIn, 0.0001)
              If TsurfIn > DewPtIn Then
                EnthBnd = EnthOut - 1.0
              Else
                nState = 24
                GoTo CleanUp
              End If
            End If
          End If

          bAllWet = False
          bAllDry = False
          bWetDry = False
          ' A boundary at or above the two-phase entry enthalpy means all wet, at or below the
          ' outlet means all dry, anything between means partly wet.
          If EnthBnd >= EnthSH Then
            bAllWet = True
            EnthBnd = EnthSH
            TrefBnd = Math.Max(TsatTP, TrefIn)
            AreaWet = AreaTotal - AreaSH
            AreaDry = 0.0
          ElseIf EnthBnd <= EnthOut Then
            bAllDry = True
            AreaWet = 0.0
            AreaDry = AreaTotal - AreaSH
          Else
            bWetDry = True
          End If

          bNewRegime = True
          If bAllDry Then StatusMsg = "bAllDry"
          If bAllWet Then StatusMsg = "bAllWet"
          If bWetDry Then StatusMsg = "bWetDry"
          ' bNewRegime is cleared when the regime name matches the previous one, so only a change
          ' of regime negates nIter before Converge.
          If PrevStatus.Contains(StatusMsg) Then bNewRegime = False
          PrevStatus = StatusMsg

          LMED = 1.0
          Qwet = 0.0
          If bAllWet Or bWetDry Then
            ' All wet: the mean surface state is solved from mean air enthalpy and mean
            ' refrigerant temperature, SatSlope is the saturation enthalpy change over one degree
            ' there, and the wet coefficient and fin efficiency are rebuilt before the end surface
            ' states are found.
            If bAllWet Then
              Qdry = 0.0
              EnthMean = (EnthSH + EnthOut) / 2.0
              Dim TrefMean As Double = (TrefIn + TsatTP) / 2.0
              EsurfMean = 0.0
              GlobalSubs.TempEnthConverge(TrefMean, EnthMean, cmRatio, Altitude, TsurfMean, EsurfMean, 0.0001)
              SatSlope = Globals_Calcs.SatEnthalpy(TsurfMean + 0.5, Altitude) - Globals_Calcs.SatEnthalpy(TsurfMean - 0.5, Altitude)
              Ffoul = 0.004
              Kfoul = 0.34
              hoWet = 1.0 / (CpAirMean * RairWet / SatSlope + OFF + Ffoul / (12.0 * Kfoul))
              RowP = 1.0 / hoWet
              FinTubeCalcs.Calc_FinEff(Dot, Dit, FH, TubesUsed, Yf, RowP, Kf, AreaOut, AreaFin, Kt, CoilDepth, AreaPrime, AreaIn,
                                       hoFin, FinEff, SurfEffWet, RfinWet, Rwall, RfinPart)
              cmRatio = (RfinWet + Rwall + AreaIn * (1.0 / hiTP + IFF + Dot / Dit * tolerance)) / (CpAirMean * RairWet)
              ' Arrangements 3 and 4 pair the air inlet with the colder refrigerant end; the
              ' others pair it with the warmer end.
              If FlowArr = 3 Or FlowArr = 4 Then
                GlobalSubs.TempEnthConverge(Math.Min(TsatTP, TrefIn), EnthSH, cmRatio, Altitude, TsurfIn, EsurfIn, 0.0001)
                GlobalSubs.TempEnthConverge(Math.Max(TsatTP, TrefIn), EnthOut, cmRatio, Altitude, TsurfOut, EsurfOut, 0.0001)
              Else
                GlobalSubs.TempEnthConverge(Math.Max(TsatTP, TrefIn), EnthSH, cmRatio, Altitude, TsurfIn, EsurfIn, 0.0001)
                GlobalSubs.TempEnthConverge(Math.Min(TsatTP, TrefIn), EnthOut, cmRatio, Altitude, TsurfOut, EsurfOut, 0.0001)
              End If
              If HumRatOut = 0 Then
                HumRatOut = HumRatCp
              End If
              TsurfWet = TsurfMean
              EnthRatio = (EnthSH - EsurfIn) / (EnthOut - EsurfOut)
              ' An outlet air enthalpy below the surface enthalpy would put a negative value
              ' inside the logarithm, so the guess is cut in proportion to the enthalpy drop
              ' available to saturation and retried.
              If EnthOut - EsurfOut < 0 Then
                If FlowArr = 3 Then
                  Qguess = (Qguess + CondHt) * ((EnthSH - Math.Max(EnthSatOut, EnthSatIn)) / (EnthSH - EnthOut)) - CondHt
                Else
                  Qguess = (Qguess + CondHt) * ((EnthSH - Math.Min(EnthSatOut, EnthSatIn)) / (EnthSH - EnthOut)) - CondHt
                End If
                nRetry = nRetry + 1
                GoTo Retry
              End If
              ' Log-mean enthalpy difference: end differences 10 and 4 give 6 / ln 2.5, about
              ' 6.55.
              LMED = (EnthSH - EsurfIn - (EnthOut - EsurfOut)) / Math.Log(EnthRatio)
              EsurfBnd = EsurfIn
            ElseIf bWetDry Then
              ' Partly wet: Qdry is the air enthalpy drop to the boundary; an effectiveness of
              ' 0.98 or more cuts the guess by 10 percent and retries.
              Qdry = 4.5 * CFMsa / (1.0 + HumRatIn) * (EnthSH - EnthBnd)
              TdryOut = TairSH - (EnthSH - EnthBnd) / CpAirIn
              If FlowArr = 3 Or FlowArr = 4 Then
                TrefBnd = Math.Min(TsatTP, TrefIn) + SlopeRef * (EnthSH - EnthBnd)
                Eff = (TairSH - TdryOut) / (TairSH - Math.Min(TsatTP, TrefIn))
              ElseIf FlowArr = 0 Then
                TrefBnd = Math.Max(TsatTP, TrefIn) - SlopeRef * (EnthSH - EnthBnd)
                Eff = (TairSH - TdryOut) / (TairSH - TrefBnd)
              Else
                TrefBnd = Math.Max(TsatTP, TrefIn) - SlopeRef * (EnthSH - EnthBnd)
                Eff = (TairSH - TdryOut) / (TairSH - TrefBnd)
              End If
              If Eff >= 0.98 Then
                Qguess = Qguess * 0.9
                nRetry = nRetry + 1
                GoTo Retry
              End If
              Rtotal = 1.0 / ho + Rfin + Rwall + AreaIn * (1.0 / (hiTP2 * TubeMultTP) + IFF + Dit / Dot * tolerance)
              UoWet = AreaOut / Rtotal
              ' The dry part's NTU is inverted from its effectiveness: counterflow for arrangement
              ' 1 and parallel flow for 3 above two rows, and the single-pass crossflow relation
              ' for one or two rows, refined below for arrangements 2 and 4.
              If TairSH - TdryOut > 0 Then
                If Rows > 2 Then
                  If FlowArr = 1 Then
                    CrX = (Math.Max(TrefIn, TsatTP) - TrefBnd) / (TairSH - TdryOut)
                    NTUx = -1.0 / (1.0 - CrX) * Math.Log((1.0 - Eff) / (1.0 - CrX * Eff))
                    If CrX * Eff >= 1.0 Then
                      Qguess = Qguess * 0.95
                      nRetry = nRetry + 1
                      GoTo Retry
                    End If
                  ElseIf FlowArr = 3 Then
                    CrX = (TrefBnd - Math.Min(TsatTP, TrefIn)) / (TairSH - TdryOut)
                    NTUpart = (Rows - RowsSH) * UoWet / (4.5 * CpAirIn * FaceVel / (1.0 + HumRatIn))
                    EffLimit = (1.0 - 2.718281828 ^ (-NTUpart * (1.0 + CrX))) / (1.0 + CrX)
                    EffCr = Eff * (1.0 + CrX)
                    If EffCr <= 0 Then
                      EffCr = 0.0001
                    End If
                    If EffCr > 1.0 Then
                      Qguess = Qguess * (EffLimit / Eff)
                      nRetry = nRetry + 1
                      GoTo Retry
                    End If
                    NTUx = -Math.Log(1.0 - EffCr) / (1.0 + CrX)
                  End If
                Else
                  CrX = (Math.Max(TrefIn, TsatTP) - TrefBnd) / (TairSH - TdryOut)
                  Eff = (TairSH - TdryOut) / (TairSH - TrefBnd)
                  NTUx = -Math.Log((CrX + Math.Log(1.0 - CrX * Eff)) / CrX)
                  ' A NaN NTU, or CrX * Eff of 1 or more, cuts the guess by 5 percent and retries.
                  If Double.IsNaN(NTUx) Then
                    Qguess = Qguess * 0.95
                    nRetry = nRetry + 1
                    GoTo Retry
                  End If
                  If FlowArr = 4 Then
                    CrX = (TrefBnd - Math.Min(TrefIn, TsatTP)) / (TairSH - TdryOut)
                    Eff = (TairSH - TdryOut) / (TairSH - Math.Min(TrefIn, TsatTP))
                  ElseIf FlowArr = 2 Then
                    CrX = (Math.Max(TrefIn, TsatTP) - TrefBnd) / (TairSH - TdryOut)
                    Eff = (TairSH - TdryOut) / (TairSH - TrefBnd)
                  End If
                  If CrX * Eff >= 1.0 Then
                    Qguess = Qguess * 0.95
                    nRetry = nRetry + 1
                    GoTo Retry
                  End If
                  ' NTU is refined by matching the arrangement's effectiveness: two multiplicative
                  ' steps, then secant steps, until the mismatch is within 0.1 percent or 20 steps
                  ' pass; only a converged value replaces NTUx.
                  If FlowArr <> 0 Then
                    Dim NTUit As Double = NTUx
                    nStep = 0
                    NTUit = NTUx
                    Dim EffIt As Double = 1.0
                    Do While Math.Abs(Eff - EffIt) / Eff > 0.001 And nStep < 20
                      Dim EffPrevIt As Double = EffIt
                      If FlowArr = 2 Then
                        ArgX = CrX * (1.0 - 2.718281828 ^ (-NTUit / 2.0))
                        EffIt = 1.0 / CrX * (1.0 - 2.718281828 ^ (-ArgX) / (Math.Cosh(ArgX) + 2.718281828 ^ (-NTUit / 2.0) * Math.Sinh(ArgX)))
                      Else
                        If FlowArr <> 4 Then Exit Do
                        ArgX = 1.0 - 2.718281828 ^ (-NTUit / 2.0)
                        EffIt = 1.0 / CrX * (1.0 - ArgX / 2.0) * (1.0 - 2.718281828 ^ (-2.0 * ArgX * CrX))
                      End If
                      If nStep < 2 Then
                        NTUprevIt = NTUit
                        NTUit = NTUit * Eff / EffIt
                      Else
                        SlopeIt = (NTUit - NTUprevIt) / (EffIt - EffPrevIt)
                        Dim InterceptIt As Double = NTUit - SlopeIt * EffIt
                        NTUprevIt = NTUit
                        NTUit = SlopeIt * Eff + InterceptIt
                      End If
                      nStep = nStep + 1
                    Loop
                    If nStep < 20 Then
                      NTUx = NTUit
                    End If
                  End If
                End If
                ' Dry rows are the NTU times the air capacity rate per unit face area divided by
                ' the wet overall coefficient.
                RowsDry = NTUx * 4.5 * CpAirIn * FaceVel / (1.0 + HumRatIn) / UoWet
              Else
                RowsDry = 0.0
              End If

              ' More dry rows than two-phase rows switch to all dry with Qdry scaled down; 5 dry
              ' rows needed with 3.5 available scales Qdry by 0.7.
              If RowsDry > Rows - RowsSH Then
                bWetDry = False
                bAllDry = True
                StatusMsg = " switch => bAllDry - ROWSdp = " & Str(RowsDry)
                Qdry = Qdry * (Rows - RowsSH) / RowsDry
                RowsDry = Rows - RowsSH
                PrevStatus = StatusMsg
              Else
                AreaDry = AreaOut * RowsDry * FaceArea
                RowsWet = Rows - RowsDry - RowsSH
                AreaWet = AreaTotal - AreaDry - AreaSH
                ' The boundary enthalpy is recomputed from Qdry so that it matches the dry heat
                ' just found, and the wet part carries whatever of the guess remains.
                EnthBnd = EnthSH - Qdry / (60.0 * AirDensity * CFMsa / (1.0 + HumRatIn))
                Qwet = Qguess - Qdry - Qsh
                EnthMeanWet = (EnthBnd + EnthOut) / 2.0
                If FlowArr = 3 Or FlowArr = 4 Then
                  TrefMeanWet = (TrefBnd + Math.Max(TsatTP, TrefIn)) / 2.0
                Else
                  TrefMeanWet = (TrefBnd + Math.Min(TrefIn, TsatTP)) / 2.0
                End If
                cmPart = (RfinPart + Rinside) / (CpAirMean * RairWet)
                ' A zero TsurfWet means no wet surface has been solved yet, so it is seeded 5
                ' degrees above the mean refrigerant temperature.
                If TsurfWet = 0 Then
                  TsurfWet = TrefMeanWet + 5.0
                  EsurfWet = 0.0
                End If
                GlobalSubs.TempEnthConverge(TrefMeanWet, EnthMeanWet, cmPart, Altitude, TsurfWet, EsurfWet, 0.0001)
                SatSlope = Globals_Calcs.SatEnthalpy(TsurfWet + 0.5, Altitude) - Globals_Calcs.SatEnthalpy(TsurfWet - 0.5, Altitude)
                If HumRatOut = 0 Then
                  HumRatOut = HumRatCp
                End If
                hoWet = FinTubeCalcs.CalcHT(TubeOD, finSur, fpi, Rows, FaceVel, False)
                hoWet = hoWet * (1.0 - 4.0 * ((Rows / 6.0) ^ 0.8) * ((fpi / 10.0) ^ 0.6) * (1.0 - dblcapmult))
                If hoWet = 0 Then
                  nState = 17
                  GoTo CleanUp
                End If
                RairWet = 1.0 / hoWet
                Ffoul = 0.004
                Kfoul = 0.34
                ' The wet coefficient converts air resistance to an enthalpy basis with Cp /
                ' SatSlope and adds fixed fouling and OFF; the fin efficiency call then refreshes
                ' RfinWet and RfinPart.
                hoWet = 1.0 / (CpAirMean / (SatSlope * hoWet) + Ffoul / (12.0 * Kfoul) + OFF)
                RowP = 1.0 / hoWet
                FinTubeCalcs.Calc_FinEff(Dot, Dit, FH, TubesUsed, Yf, RowP, Kf, AreaOut, AreaFin, Kt, CoilDepth, AreaPrime, AreaIn,
                                         hoFin, FinEff, SurfEffWet, RfinWet, Rwall, RfinPart)
                cmRatio = (RfinWet + Rwall + AreaIn * (1.0 / hiTP + IFF + Dot / Dit * tolerance)) / (CpAirMean * RairWet)
                GlobalSubs.TempEnthConverge(TrefBnd, EnthBnd, cmRatio, Altitude, TsurfBnd, EsurfBnd, 0.0001)
                If FlowArr = 3 Or FlowArr = 4 Then
                  GlobalSubs.TempEnthConverge(Math.Max(TsatTP, TrefIn), EnthOut, cmRatio, Altitude, TsurfOut, EsurfOut, 0.0001)
                Else
                  GlobalSubs.TempEnthConverge(Math.Min(TsatTP, TrefIn), EnthOut, cmRatio, Altitude, TsurfOut, EsurfOut, 0.0001)
                End If
                EnthRatio = EnthOut - EsurfOut
                If EnthRatio < 0 Then
                  If FlowArr = 3 Or FlowArr = 4 Then
                    Qguess = (Qguess + CondHt) * ((EnthSH - Math.Max(EnthSatOut, EnthSatIn)) / (EnthSH - EnthOut)) - CondHt
                  Else
                    Qguess = (Qguess + CondHt) * ((EnthSH - Math.Min(EnthSatOut, EnthSatIn)) / (EnthSH - EnthOut)) - CondHt
                  End If
                  nRetry = nRetry + 1
                  GoTo Retry
                End If
                LMED = (EnthBnd - EsurfBnd - (EnthOut - EsurfOut)) / Math.Log((EnthBnd - EsurfBnd) / (EnthOut - EsurfOut))
              End If
            End If

            'correction of the log mean for one and two row coils
            If Rows <= 2 Then
              EnthSatBnd = Globals_Calcs.SatEnthalpy(TrefBnd, Altitude)
              If bAllWet Then
                If FlowArr = 0 Or FlowArr = 1 Or FlowArr = 2 Then
                  EnthLogArg = (EnthSH - Math.Max(EnthSatOut, EnthSatIn)) / (EnthOut - Math.Min(EnthSatOut, EnthSatIn))
                ElseIf FlowArr = 3 Or FlowArr = 4 Then
                  EnthLogArg = EnthSH - Math.Min(EnthSatOut, EnthSatIn) - (EnthOut - Math.Max(EnthSatOut, EnthSatIn))
                End If
                CrWet = Math.Abs(EnthSatIn - EnthSatOut) / (EnthSH - EnthOut)
                EffWet = (EnthSH - EnthOut) / (EnthSH - Math.Min(EnthSatOut, EnthSatIn))
              ElseIf bWetDry Then
                If FlowArr = 0 Or FlowArr = 1 Or FlowArr = 2 Then
                  EnthLogArg = (EnthSH - Math.Max(EnthSatOut, EnthSatIn)) / (EnthOut - Math.Min(EnthSatOut, EnthSatIn))
                  CrWet = Math.Abs(EnthSatBnd - Math.Min(EnthSatOut, EnthSatIn)) / (EnthBnd - EnthOut)
                  EffWet = (EnthBnd - EnthOut) / (EnthBnd - Math.Min(EnthSatOut, EnthSatIn))
                ElseIf FlowArr = 3 Or FlowArr = 4 Then
                  EnthLogArg = EnthSH - Math.Min(EnthSatOut, EnthSatIn) - (EnthOut - Math.Max(EnthSatOut, EnthSatIn))
                  CrWet = Math.Abs(EnthSatBnd - Math.Max(EnthSatOut, EnthSatIn)) / (EnthBnd - EnthOut)
                  EffWet = (EnthBnd - EnthOut) / (EnthBnd - EnthSatBnd)
                End If
              End If
              If Not bAllDry Then
                NTUcf = -1.0 / (1.0 - CrWet) * Math.Log((1.0 - EffWet) / (1.0 - EffWet * CrWet))
                If FlowArr = 0 Then
                  NTUcf0 = -Math.Log((CrWet + Math.Log(1.0 - CrWet * EffWet)) / CrWet)
                  WetCorr0 = NTUcf / NTUcf0
                  LMED = LMED * WetCorr0
                Else
                  Dim NTUit2 As Double = NTUcf
                  nStep = 0
                  NTUit2 = NTUcf
                  Dim EffIt2 As Double = 1.0
                  Do While Math.Abs(EffWet - EffIt2) / EffWet > 0.002 And nStep < 20
                    Dim EffPrevIt2 As Double = EffIt2
                    If FlowArr = 2 Then
                      ArgY = CrWet * (1.0 - 2.718281828 ^ (-NTUit2 / 2.0))
                      EffIt2 = 1.0 / CrWet * (1.0 - 2.718281828 ^ (-ArgY) / (Math.Cosh(ArgY) + 2.718281828 ^ (-NTUit2 / 2.0) * Math.Sinh(ArgY)))
                    Else
                      If FlowArr <> 4 Then Exit Do
                      ArgY = 1.0 - 2.718281828 ^ (-NTUit2 / 2.0)
                      EffIt2 = 1.0 / CrWet * (1.0 - ArgY / 2.0) * (1.0 - 2.718281828 ^ (-2.0 * ArgY * CrWet))
                    End If
                    If nStep < 2 Then
                      NTUprevIt2 = NTUit2
                      NTUit2 = NTUit2 * EffWet / EffIt2
                    Else
                      SlopeIt2 = (NTUit2 - NTUprevIt2) / (EffIt2 - EffPrevIt2)
                      Dim InterceptIt2 As Double = NTUit2 - SlopeIt2 * EffIt2
                      NTUprevIt2 = NTUit2
                      NTUit2 = SlopeIt2 * EffWet + InterceptIt2
                    End If
                    nStep = nStep + 1
                  Loop
                  WetCorr = NTUcf / NTUit2
                  LMED = LMED * WetCorr
                End If
              End If
            End If

            ' Wet heat is the log-mean enthalpy difference times wet area over the wet air
            ' resistance; all wet uses the two-phase rows' area.
            If bAllWet Then
              Qwet = LMED * FaceArea * RowsTP * AreaOut / (RairWet * CpAirMean)
            ElseIf bWetDry Then
              Qwet = LMED * AreaWet / (RairWet * CpAirMean)
            End If
            Qcalc = Qwet + Qdry
            If HumRatOut = 0 Then
              HumRatOut = HumRatCp
            End If
            ' Condensate heat is the moisture removed times DewPtIn minus 32, or LeavingWB minus
            ' 32 once a leaving wet bulb at or below the dew point is known; it is 0 when negative
            ' or before any wet surface is solved.
            CondHt = 60.0 * AirDensity * (CFMsa / (1.0 + HumRatIn)) * (HumRatIn - HumRatOut) * (DewPtIn - 32.0)
            If LeavingWB > 0 And LeavingWB <= DewPtIn Then
              CondHt = 60.0 * AirDensity * (CFMsa / (1.0 + HumRatIn)) * (HumRatIn - HumRatOut) * (LeavingWB - 32.0)
            End If
            If CondHt < 0 Or TsurfWet = 0 Then
              CondHt = 0.0
            End If
            Qcalc = Qcalc + Qsh - CondHt
            ' Qmax is the heat to bring air from the two-phase entry to saturation at the limiting
            ' refrigerant temperature, reduced when the outlet surface is already below the colder
            ' refrigerant temperature.
            If FlowArr = 3 Or FlowArr = 4 Then
              EnthSatRef2 = Globals_Calcs.SatEnthalpy(Math.Max(TsatTP, TrefIn), Altitude)
              Qmax = Qsh + 60.0 * AirDensity * (CFMsa / (1.0 + HumRatIn)) * (EnthSH - EnthSatRef2) - CondHt
              If TsurfOut <> 0 And Math.Min(TsatTP, TrefIn) >= TsurfOut Then
                Qmax = Qmax * (Math.Max(TsatTP, TrefIn) - (Math.Min(TsatTP, TrefIn) - TsurfOut) / 0.98 - Math.Min(TsatTP, TrefIn)) / Math.Abs(TrefIn - TsatTP)
              End If
            Else
              EnthSatRef2 = Globals_Calcs.SatEnthalpy(Math.Min(TsatTP, TrefIn), Altitude)
              Qmax = Qsh + 60.0 * AirDensity * (CFMsa / (1.0 + HumRatIn)) * (EnthSH - EnthSatRef2) - CondHt
              If TsurfOut <> 0 And Math.Min(TsatTP, TrefIn) >= TsurfOut Then
                Qmax = Qmax * (Math.Max(TsatTP, TrefIn) - (Math.Min(TsatTP, TrefIn) - TsurfOut) / 4.0 - Math.Min(TsatTP, TrefIn)) / Math.Abs(TrefIn - TsatTP)
              End If
            End If
          End If

          ' All dry: the arrangement code is passed as the effectiveness flow type, and the
          ' sensible heat is Eff times dTmax times the air capacity rate.
          If bAllDry Then
            AreaWet = 0.0
            AreaDry = AreaTotal - AreaSH
            UoWet = AreaOut / (1.0 / ho + Rfin + Rwall + AreaIn * (1.0 / (hiTP2 * TubeMultTP) + IFF + Dit / Dot * tolerance))
            NTUx = UoWet * RowsTP / (4.5 * (FaceVel / (1.0 + HumRatIn)) * CpAirIn)
            Eff = GlobalSubs.CalcHTEffectiveness(CType(FlowArr, Globals_Calcs.eFlowTypes), Cratio, NTUx)
            Qwet = 0.0
            CondHt = 0.0
            Qdry = Eff * dTmax * 4.5 * CpAirIn * (CFMsa / (1.0 + HumRatIn))
            Qcalc = Qdry + Qsh
            If FlowArr = 3 Or FlowArr = 4 Then
              Qmax = Qsh + 60.0 * AirDensity * (CFMsa / (1.0 + HumRatIn)) * CpAirIn * (TairSH - Math.Max(TsatTP, TrefIn))
            Else
              Qmax = Qsh + 60.0 * AirDensity * (CFMsa / (1.0 + HumRatIn)) * CpAirIn * (TairSH - Math.Min(TsatTP, TrefIn))
            End If
          End If

          ' The capacity is not reconverged once it has converged or in mode "P".
          If bConverged Or bRPMC Then Exit Do

          'converge the capacity
          ConvTol = 0.0005
          If Rows <= 2 And nIter > 5 Then
            ConvTol = 0.001
          End If
          bLimited = False
          ' In arrangement 3 a guess converged above Qmax reverts to the previous guess. A limited
          ' guess moves halfway toward Qmax (Qprev 20000, Qmax 24000 gives 22000), and a guess
          ' below Qmax with Qcalc above it moves to the midpoint.
          If FlowArr = 3 Then
            If Qcalc > Qmax Then
              StatusMsg = StatusMsg & " AA " & GlobalSubs.RFormat(Qcalc, 9, -1)
              bLimited = True
            End If
            Qprev = Qguess
            If bNewRegime Then
              nIter = 0 - nIter
            End If
            GlobalSubs.Converge(Qguess, Qcalc, ConvPrev1, ConvPrev2, nIter, ConvTol, 0.05)
            If Qcalc = Qguess Then
              bConverged = True
              If Qguess > Qmax Then
                Qguess = Qprev
                Qcalc = Qprev
                bLimited = False
                Exit Do
              End If
            End If
            If bLimited And Qguess > Qmax Then
              StatusMsg = StatusMsg & " CC " & GlobalSubs.RFormat(Qguess, 9, -1)
              bLimited = True
              Qguess = Qprev + 0.5 * (Qmax - Qprev)
              nRetry = nRetry + 1
            End If
            If Qguess < Qmax AndAlso Qmax < Qcalc Then
              Qguess = 0.5 * (Qguess + Qmax)
            End If
          Else
            Qprev = Qguess
            If bNewRegime Then
              nIter = 0 - nIter
            End If
            GlobalSubs.Converge(Qguess, Qcalc, ConvPrev1, ConvPrev2, nIter, ConvTol, 0.05)
            If Qcalc = Qguess Then
              bConverged = True
            End If
            ' In other arrangements a guess above Qmax is reset to 2 percent above Qmax.
            If Qguess > Qmax Then
              StatusMsg = StatusMsg & " BB " & GlobalSubs.RFormat(Qguess, 9, -1)
              bLimited = True
              Qguess = Qmax * 1.02
              nRetry = nRetry + 1
            End If
          End If

          'leaving air conditions
          If bAllDry Then
            MoistRemoved = 0.0
            Wr = RefFlow
            Qcoil = Qguess
            QScoil = Qguess
            TairOut = Ta1db - Qguess / (4.5 * CpAirIn * (CFMsa / (1.0 + HumRatIn)))
            LeavingDB = TairOut
            LeavingWB = Globals_Calcs.MelneNia.HDWetBulb(LeavingDB, Globals_Calcs.MelneNia.HDHumidityRatio_DP(DewPtIn, Altitude), Altitude)
            HumRatOut = HumRatIn
            HumRatOutGr = HumRatGr
          ElseIf bAllWet Or bWetDry Then
            ' On convergence the enthalpy drop is scaled by the last WetCorr.
            If bConverged Then
              EnthOut = EnthIn - (EnthIn - EnthOut) * WetCorr
            End If
            DegWt = AreaWet / (AreaTotal - AreaSH)
            If bAllWet Then
              NTUwet = AreaOut * (Rows - RowsSH) * FaceArea / (RairWet * 60.0 * AirDensity * CFMsa * CpAirMean / (1.0 + HumRatIn))
              ' The apparatus dew point enthalpy projects the wet-section drop to an infinite
              ' coil; it is capped at the entering dew point, and the leaving air approaches it
              ' exponentially in NTUwet.
              EnthADP = EnthSH - (EnthSH - EnthOut) / (1.0 - 2.718281828 ^ (-NTUwet))
              Tadp = Globals_Calcs.MelneNia.HDTsat(EnthADP, Altitude)
              If EnthADP > EnthDP Then
                EnthADP = EnthDP
                Tadp = DewPtIn
              End If
              If Rows > 2 Then
                TairOut = Tadp + (TairSH - Tadp) * 2.718281828 ^ (-NTUwet)
              Else
                TairOut = Tadp + (TairSH - Tadp) * 2.718281828 ^ (-NTUwet)
              End If
            ElseIf bWetDry Then
              NTUwet = AreaOut * RowsWet * FaceArea / (RairWet * 60.0 * AirDensity * CFMsa * CpAirMean / (1.0 + HumRatIn))
              EnthADP = EnthBnd - (EnthBnd - EnthOut) / (1.0 - 2.718281828 ^ (-NTUwet))
              Tadp = Globals_Calcs.MelneNia.HDTsat(EnthADP, Altitude)
              If EnthADP > EnthDP Then
                EnthADP = EnthDP
                Tadp = DewPtIn
              End If
              If Rows > 2 Then
                TairOut = Tadp + (TdryOut - Tadp) * 2.718281828 ^ (-NTUwet)
              Else
                TairOut = Tadp + (TdryOut - Tadp) * 2.718281828 ^ (-NTUwet)
              End If
            End If
            HumRatOutGr = Globals_Calcs.MelneNia.HDHumidityRatio_DB_E(TairOut, EnthOut)
            HumRatOut = HumRatOutGr / 7000.0
            ' For two rows or fewer, an outlet humidity not below the inlet is replaced by the
            ' inlet less 0.0004 per row times the wet fraction.
            If Rows <= 2 And HumRatOut >= HumRatIn Then
              HumRatOut = HumRatIn - 0.0004 * Rows * DegWt
            End If
            CpAirOut = Globals_Calcs.MelneNia.HDSpecificHeat(TairOut, HumRatOutGr, Altitude)
            ' The 0.24 + 0.444 * W form replaces the HDSpecificHeat value, consistent with
            ' HumRatCp.
            CpAirOut = 0.24 + 0.444 * HumRatOut
            CpAirMean = (CpAirIn + CpAirOut) / 2.0
            LeavingDB = TairOut
            Wr = RefFlow
            Qcoil = Qguess
            If bWetDry Then
              Qsens = 60.0 * AirDensity * CFMsa / (1.0 + HumRatIn) * (CpAirIn * (Ta1db - TdryOut) + CpAirMean * (TdryOut - TairOut))
            ElseIf bAllWet Then
              Qsens = 60.0 * AirDensity * (CFMsa / (1.0 + HumRatIn)) * CpAirMean * (Ta1db - TairOut)
            End If
            QScoil = Qsens
            ' For two rows or fewer, sensible capacity above total is pulled to the total less 28
            ' per row.
            If Rows <= 2 And QScoil > Qcoil Then
              QScoil = Qcoil - 28 * Rows
            End If
            LeavingWB = Globals_Calcs.MelneNia.HDWetBulb(LeavingDB, HumRatOutGr, Altitude)
            ' A leaving wet bulb that is not positive or exceeds the dry bulb is set 0.03 below
            ' the dry bulb.
            If LeavingWB <= 0 Or LeavingWB > LeavingDB Then
              LeavingWB = LeavingDB - 0.03
            End If
            MoistRemoved = (HumRatIn - HumRatOut) / (1.0 + HumRatIn) * 60.0 * AirDensity * CFMsa
          End If
        Loop

        'check the header temperature loss
        HdrTempLoss = TsatOut - TrssIn
        If HdrTempLoss > MaxHdrTempLoss AndAlso ((HdrConnSize <> ConnSize Or ExecutionMode = "S") And HdrConnSize <> ConnSize & "+") Then
          If bTubeConSize And ExecutionMode = "S" Then
            nState = 25
            GoTo CleanUp
          End If
          HdrConnSize = ConnSize & "+"
          HdrPressLoss = 0.0
          Qguess = Qest
          If bRPMC Then
            Qguess = ChangeQDB
          Else
            Qguess = Qest
          End If
          nIter = 0
        End If
        If nRetry >= 30 Then Exit While
      End While

      ' Success needs the inner loop to end before 50 iterations and 30 retries; otherwise status
      ' 12.
      If nIter < 50 And nRetry < 30 Then
        If AreaDry > 0 Then
          DegWt = AreaWet / (AreaTotal - AreaSH)
        Else
          DegWt = 1.0
        End If
        APD = FinTubeCalcs.CalcAPD(TubeOD, finSur, fpi, Rows, FinVel, DegWt)
        ' Sensible above total raises the total to the sensible value and, when any wet fraction
        ' exists, sets sensible 111 below it.
        If QScoil > Qcoil Then
          Qcoil = QScoil
          If DegWt <> 0 Then
            QScoil = Qcoil - 111.0
          End If
        End If
        DelPrCoil = DelPrTP + DelPrSH
        MoistAir = MoistRemoved
        LDB = LeavingDB
        If LeavingWB <= 0 Or LeavingWB > LeavingDB Then
          LeavingWB = LeavingDB - 0.03
        End If
        If bIsCloseToSaturation Then
          LeavingWB = 0.0
        End If
        LWB = LeavingWB
        HdrConnSize = ConnSize
        ConnSize = Trim(HdrConnSize)

        'refrigerant charge
        HdrID = FinTubeCalcs.GetHeaderID(GivenMAT, ConnTube, ConnSize, 0, 0)
        ConnID = HdrID
        ' With fewer circuits than tubes in a row the header is shorter: FH 24, Sf 1, RowPRuns 0.5
        ' gives 24 + 1 * (1 - 2) = 23. An override replaces it.
        If RowPRuns >= 1 Then
          HdrLength = FH
        Else
          HdrLength = FH + Sf * (1.0 - 1.0 / RowPRuns)
        End If
        If HdrLengthOverride <> 0 Then
          HdrLength = HdrLengthOverride
        End If
        ConnLength = 3.0
        VolTubes = TotalTubes * (FL + 1.5) * 3.14159 / 4.0 * Dit ^ 2
        VolStub = Ncirc * 1.25 * 3.14159 / 4.0 * Dit ^ 2
        VolBends = Ncirc * ((TotalTubes / Ncirc - 1.0) * 3.14159 / 2.0 * Sf * 1.18 * 3.14159 / 4.0 * Dit ^ 2)
        VolHdr = HdrLength * (0.7853975 * HdrID ^ 2)
        VolConn = ConnLength * 3.14159 / 4.0 * ConnID ^ 2
        ' Superheat tubes and stubs hold vapor at the superheat density, the header and connection
        ' hold outlet vapor, and the rest of the tube and bend volume uses WeightedDensity at the
        ' inlet quality.
        VolVap = 0.7853975 * Dit ^ 2 * LenSH * Ncirc + VolStub
        ChgVap = VolVap / 1728.0 * RhoVapSH
        ChgHdr = (VolHdr + VolConn) / 1728.0 * RhoVapOut
        ChgLiq = 0.0
        RhoTP = GlobalSubs.WeightedDensity(RhoVapTP, RhoLiqTP, QualInlet, 0.333)
        ChgTP = (VolTubes + VolBends - VolVap) / 1728.0 * RhoTP
        CoilChg = ChgVap + ChgHdr + ChgLiq + ChgTP

        'velocities
        Vtrv80 = Connection.RefFPM(Dit, RefFlowCirc, RhoVapTP) / 60.0
        ' The first void fraction assumes no slip and gives the liquid velocity; the second uses
        ' the density ratio to the 2/3 power, and the slip liquid velocity scales vapor velocity
        ' by the density ratio to the 1/3 power.
        VoidFrac = 1.0 / (1.0 + (1.0 - QualInlet) / QualInlet * RhoVapTP / RhoLiqTP)
        Vtq90 = (1.0 - QualInlet) * RefFlowCirc / (3600.0 * TubeArea * (1.0 - VoidFrac) * RhoLiqTP)
        VoidFrac = 1.0 / (1.0 + (1.0 - QualInlet) / QualInlet * (RhoVapTP / RhoLiqTP) ^ 0.6666666666666666)
        Vtrv90Slip = QualInlet * RefFlowCirc / (3600.0 * TubeArea * VoidFrac * RhoVapTP)
        Vtq90Slip = Vtrv90Slip * (RhoVapTP / RhoLiqTP) ^ 0.3333333333333333
      Else
        nState = 12
      End If

      If ChangeQDB = 0 Or bRPMC Then
        GlobalSubs.StatePoint(theFluid, 999, 0, 0, 0)
      End If
      ' A capacity that was capped by Qmax is flagged by setting sensible capacity to 9999999.
      If bLimited Then
        QScoil = 9999999.0
      End If

    Catch ex As Exception
      ' Exceptions report 20000 plus the VB error number.
      nState = 20000 + Err.Number
    End Try

CleanUp:
    Return nState
  End Function

  ''' <summary>
  ''' Returns the suction header loss as the sum of an entrance term on the tube velocity, a header
  ''' friction term and a term on the header velocity, or 0 when Gr or Vtrsh is not positive or no
  ''' usable header is found. It returns -1 when the entrance term exceeds MaxHdrTempLoss, or
  ''' exceeds 80 percent of the total after a fixed size and more than one lookup. Vtrsuct and SLTL
  ''' are also set.
  ''' </summary>
  Private Function CalcRefHdrPressureDrop(serp As Double, sf As Double, ByRef ConnTube As String, ByRef ConnSize As String,
                                    Ncirc As Double, Dit As Double, ByRef theFluid As clsNISTFluid, Gr As Double, Press66 As Double,
                                    TrssIn As Double, MUrv70 As Double, RHOrv70 As Double, RHOrv75 As Double,
                                        MaxHdrTempLoss As Double, Vtrsh As Double, ByRef Vtrsuct As Double,
                                        ByRef SLTL As Double) As Double
    Dim wClength As Double = 0.08
    Dim wKe As Double = 1.5
    Dim rD As Double = 2.0
    Dim ThisHDPD, HdrID As Double
    Dim bConnTubeIsValid As Boolean
    Dim PressDropPsi, PressDropTemp, PressDropSuct, PressDropPsid, Re, cf, PD, SatPrs, SatTempAtPrs As Double
    Dim Vtrsuct1, Vtrsuct2 As Double
    Dim bReady As Boolean
    Dim n As Integer = 0

    Vtrsuct1 = 15.0
    Vtrsuct2 = 15.0

    ' An empty size or one ending in "+" may be chosen by the lookup and is marked with "+"; any
    ' other size is fixed.
    If ConnSize = "" Or Microsoft.VisualBasic.Right(ConnSize, 1) = "+" Then bConnTubeIsValid = True Else bConnTubeIsValid = False

    PressDropPsi = 0
    If Gr > 0 And Vtrsh > 0 Then
      Try
        Dim GivenMAT As Long
        GivenMAT = 16
        If TrssIn > 28 Then GivenMAT = 32

        Vtrsuct = 3001
        bReady = False

        ' Vtrsuct starts above 3000 so the loop runs once. It repeats while velocity exceeds 3000
        ' or SLTL is 2 or more, and stops after the first usable header when the size is fixed, or
        ' after two failed lookups.
        While Vtrsuct > 3000 Or bReady = False

          If bConnTubeIsValid AndAlso Microsoft.VisualBasic.Right(ConnSize, 1) <> "+" Then
            ConnSize = Trim(ConnSize) + "+"
          End If

          ThisHDPD = FinTubeCalcs.GetHeaderID(GivenMAT, ConnTube, ConnSize, 0, 0)
          n = n + 1

          If ThisHDPD Then
            If ThisHDPD > Dit Then
              HdrID = ThisHDPD
              ' A size starting with "+" looks up one more "+" for the header friction diameter;
              ' if that lookup fails, HdrID is kept.
              If Microsoft.VisualBasic.Left(ConnSize, 1) = "+" Then
                Dim TempCS As String
                TempCS = ConnSize + "+"
                ThisHDPD = FinTubeCalcs.GetHeaderID(GivenMAT, ConnTube, TempCS, 0, 0)
                If ThisHDPD = 0 Then ThisHDPD = HdrID
              End If

              Vtrsuct2 = Vtrsh * (RHOrv75 / RHOrv70) * (Dit / ThisHDPD) ^ 2
              ' Header velocity carries all circuits through the header bore, scaled by the vapor
              ' density ratio; friction uses a Blasius factor scaled by 100.
              Vtrsuct1 = Vtrsh * (RHOrv75 / RHOrv70) * Ncirc * (Dit / HdrID) ^ 2
              Vtrsuct = Vtrsuct1 * 60
              Re = Gr * Ncirc * (HdrID / 12) / MUrv70
              cf = 0.3164 / (Re ^ 0.25)
              PD = RHOrv70 / 144.0 * (cf * 100.0) / (HdrID / 12) * (Vtrsuct / 60) ^ 2 / 64.34
              bReady = False
              SatPrs = Press66 - PD
              If SatPrs > 0 Then
                SatTempAtPrs = theFluid.SatTemperature(SatPrs, 1)
                SLTL = TrssIn - SatTempAtPrs

                If SLTL < 2 Then
                  bReady = True
                End If

                GlobalSubs.StatePoint(theFluid, 63, SatTempAtPrs, SatPrs, 0)
              End If

              PressDropTemp = wKe * (((Vtrsh * (RHOrv75 / RHOrv70)) ^ 2) / 64.34) * RHOrv70 / 144.0
              ' Flow gathers one circuit at a time along the header, so squared velocities sum as
              ' Ncirc(Ncirc + 1)(2Ncirc + 1) / 6; 4 circuits give 30.
              PressDropSuct = wClength * (sf / serp) / ThisHDPD * (Vtrsuct2 ^ 2) / 64.34 * (Ncirc * (Ncirc + 1.0) * (2 * Ncirc + 1.0) /
                                                                                6.0) * RHOrv70 / 144.0
              PressDropPsid = rD * (Vtrsuct1 ^ 2) / 64.34 * RHOrv70 / 144.0

              PressDropPsi = PressDropTemp + PressDropSuct + PressDropPsid
            Else
              PressDropPsi = 0.0
            End If
          Else
            If Not bConnTubeIsValid Then Exit While
            bConnTubeIsValid = False
          End If

          If Not bConnTubeIsValid And ThisHDPD <> 0 Then Exit While

        End While
      Catch exCalcRefPressureDrop As Exception
      End Try

    End If

    ' PressDropTemp stays 0 when no header was evaluated, so neither rejection applies then.
    If PressDropTemp > MaxHdrTempLoss Then
      PressDropPsi = -1.0
    ElseIf PressDropTemp > 0.8 * PressDropPsi Then
      If bConnTubeIsValid = False And n > 1 Then
        PressDropPsi = -1.0
      End If
    End If

    CalcRefHdrPressureDrop = PressDropPsi
  End Function

  ''' <summary>
  ''' Returns the larger of two allowed header temperature losses, one scaled from ITD against 35
  ''' and one from IHD against the enthalpy span between air at 80/67 and saturation at 45. The
  ''' weight is 0.5 with glide under 3 and 0.75 otherwise, so ITD 35 with no glide allows at least
  ''' 0.5; an exception leaves the terms at 0.
  ''' </summary>
  Public Function VariableMaxHeaderTempDrop(ITD As Double, IHD As Double, Altitude As Double, glide As Double) As Double

    Dim Tdrop1, Tdrop2 As Double
    Tdrop1 = 0.0
    Tdrop2 = 0.0
    Dim wtca As Double
    Dim wtha As Double

    If glide < 3 Then  ' no glide
      wtca = 0.5
      wtha = 0.5
    Else  'incl. near-azeotropic
      wtca = 0.75
      wtha = 0.75
    End If

    Try

      Dim FrostBub As Double = Globals_Calcs.SatEnthalpy(45, Altitude)
      Dim AirEnthAtTout As Double = Globals_Calcs.Enthalpy_DB_WB(80, 67, Altitude)

      Tdrop1 = wtca * ((ITD / 35.0) ^ 0.65)
      Tdrop2 = wtha * ((IHD / (AirEnthAtTout - FrostBub)) ^ 0.85)

    Catch VariableMaxTempEx As Exception

    End Try

    Return Math.Max(Tdrop1, Tdrop2)
  End Function

  ''' <summary>
  ''' Returns True when a header is found for the required flow, setting Ncirc to -1 if the entrance
  ''' plus header friction reaches 85 percent of the allowed drop. When the header-velocity term
  ''' alone reaches 85 percent, the size is kept in tempConnSize and written back to ConnSize at the
  ''' end. No header found, or an exception, returns False.
  ''' </summary>
  Private Function CheckSelectionCircuitsHdr(Wrest As Double, VariableMaxPressDrop As Double, RHOrv80i As Double, RHOrv70 As Double,
                                             serp As Double,
                                             sf As Double, Dit As Double, TrssIn As Double,
                                            ConnTube As String, ByRef ConnSize As String, ByRef Ncirc As Double) As Boolean
    Dim wClength, wKe, rD As Double
    Dim ThisHDPD, HdrID As Double
    Dim GivenMAT As Long
    Dim PressDropTemp As Double
    Dim PressDropSuct As Double

    wClength = 0.08
    wKe = 1.5
    rD = 2.0
    ThisHDPD = 0.0

    Dim bConnTubeIsValid As Boolean

    CheckSelectionCircuitsHdr = False

    Dim tempConnSize As String
    tempConnSize = ""
    Try

      GivenMAT = 16
      If TrssIn > 28 Then GivenMAT = 32

      If ConnSize = "" Or Microsoft.VisualBasic.Right(ConnSize, 1) = "+" Then bConnTubeIsValid = True Else bConnTubeIsValid = False

      While bConnTubeIsValid Or ThisHDPD = 0
        If bConnTubeIsValid AndAlso Microsoft.VisualBasic.Right(ConnSize, 1) <> "+" Then
          ConnSize = Trim(ConnSize) + "+"
        End If

        ThisHDPD = FinTubeCalcs.GetHeaderID(GivenMAT, ConnTube, ConnSize, 0, 0)

        If ThisHDPD Then
          If ThisHDPD > Dit Then
            HdrID = ThisHDPD
            If Microsoft.VisualBasic.Left(ConnSize, 1) = "+" Then
              Dim TempCS As String = ConnSize + "+"
              ThisHDPD = FinTubeCalcs.GetHeaderID(GivenMAT, ConnTube, TempCS, 0, 0)
              If ThisHDPD = 0 Then ThisHDPD = HdrID
            End If

            'pressure loss for the required refrigerant flow

            Dim Vhd0, Vhdc, Vtcc As Double

            ' Vhd0 is the header velocity for the whole flow; Vtcc is the tube velocity per
            ' circuit, and Vhdc carries it into the friction diameter by the ratio of squared
            ' diameters.
            Vhd0 = 0.05092962480782024 / (RHOrv70 * HdrID ^ 2) * Wrest
            If rD * Vhd0 ^ 2 / 64.34 * RHOrv70 / 144 >= 0.85 * VariableMaxPressDrop Then
              tempConnSize = ConnSize
            Else
              Vtcc = 0.05092962480782024 / (RHOrv70 * Dit ^ 2) * (Wrest / Ncirc)
              Vhdc = Vtcc * (Dit ^ 2 / ThisHDPD ^ 2)
              PressDropTemp = wKe * (Vtcc ^ 2 / 64.34) * RHOrv70 / 144.0

              PressDropSuct = wClength * (sf / serp) / ThisHDPD * Vhdc ^ 2 / 64.34 * (Ncirc * (Ncirc + 1) * (2 * Ncirc + 1) / 6) * RHOrv70 / 144.0

              If PressDropTemp + PressDropSuct >= 0.85 * VariableMaxPressDrop Then
                Ncirc = -1.0
              End If

              CheckSelectionCircuitsHdr = True
              bConnTubeIsValid = False
            End If
          End If
        Else
          If Not bConnTubeIsValid Then Exit While
          bConnTubeIsValid = False
        End If

        If Not bConnTubeIsValid And ThisHDPD <> 0 Then Exit While
      End While
    Catch exCalcRefPressureDrop As Exception
      CheckSelectionCircuitsHdr = False

    End Try
    ' A size noted when the header term alone was too large is returned to the caller in ConnSize.
    If tempConnSize.Length > 0 Then ConnSize = tempConnSize
  End Function
End Module
