Option Strict Off
Option Explicit On

Module Condenser
    ''' <summary>
    ''' Rates an air-cooled refrigerant condenser coil. Hot gas enters the Ncirc condensing circuits
    ''' at Trv40 and at the dew pressure of Tcond, gives up its superheat (state 40 to 30), condenses
    ''' down to quality QualOut (30 to 20) and is then subcooled in ScCircuits subcooling circuits of
    ''' ScTubes tubes each (20 to 10). Each zone takes the share of the coil's air equal to its share
    ''' of the tubes; desuperheating and subcooling use the effectiveness of the flow arrangement,
    ''' condensing that of a fluid at constant temperature.
    ''' Modes R, P, L and S find the refrigerant flow that the condensing circuits condense to
    ''' QualOut. Mode C (reclaim, Wr given) and mode P with a capacity in Qcoil rate the coil at that
    ''' flow; then condensate that is complete before the circuits end floods the rest of them.
    ''' Returns 0 or one of the ERROR_* codes of Globals_Calcs (20000 + VB error on an exception).
    ''' Temperatures F, pressures psia, flows lb/h, heat Btu/h, lengths in. (RBE ft), charges lb,
    ''' volume in3, velocities ft/s, mass fluxes lb/h ft2.
    ''' </summary>
    Public Function RateCondenser(ByRef ExecutionMode As String, ByVal PhysFlowType As Integer, ByVal TubeOD As Integer,
                     ByVal finSur As String, ByVal fpi As Integer, ByVal Rows As Integer, ByVal FH As Double, ByVal FL As Double,
                     ByVal Ncirc As Integer, ByRef NTubes As Double, ByRef DropTubes As Double,
                     ByVal bRifledTube As Boolean, ByVal bSameEnd As Boolean, ByVal IFF As Double, ByVal OFF As Double,
                     ByVal Sr As Double, ByVal Sf As Double, ByVal Dot As Double, ByVal Dit As Double, ByVal RBE As Double,
                     ByVal RBL As Double, ByVal Kt As Double, ByVal Yf As Double, ByVal Kf As Double,
                     ByVal CFM As Double, ByVal Ta1 As Double, ByRef theFluid As clsNISTFluid,
                     ByVal Trv40 As Double, ByVal Tcond As Double, ByRef MaxRefPd As Double,
                     ByRef ScCircuits As Integer, ByRef ScTubes As Double, ByVal ConnTube As String,
                     ByVal HGHdrLength As Double, ByVal DLHdrLength As Double, ByVal LLHdrLength As Double,
                     ByRef QualOut As Double, ByRef ThreeWayBend As Integer,
                     ByRef Wr As Double, ByRef Qcoil As Double, ByRef LDB As Double, ByRef APD As Double,
                     ByRef DelPrcds As Double, ByRef Qcds As Double, ByRef rQdsQcds As Double,
                     ByRef Trq20 As Double, ByRef Prq20 As Double, ByRef GLIDEi As Double,
                     ByRef Ntsc As Double, ByRef Qsub As Double, ByRef Ncsc As Double, ByRef DelPrsc As Double,
                     ByRef Trq10 As Double, ByRef Prq10 As Double, ByRef Hrq10 As Double, ByRef DelPrCoil As Double,
                     ByRef CoilRefCharge As Double, ByRef TotalRefCharge As Double, ByRef FloodRefCharge As Double,
                     ByRef Vtrv30 As Double, ByRef Vtq20 As Double, ByRef Vtrsc15 As Double,
                     ByRef Mflux As Double, ByRef MScFlux As Double, ByRef CoilVolume As Double, ByRef FRcond As Double,
                     ByRef colHGList As Collection, ByRef colLLList As Collection, ByRef colDLList As Collection,
                     ByRef colHGFPM As Collection, ByRef colLLFPM As Collection, ByRef colDLFPM As Collection,
                     ByRef colHGDelT As Collection, ByRef colLLDelT As Collection, ByRef colDLDelT As Collection,
                     ByRef colHGDelP As Collection, ByRef colLLDelP As Collection, ByRef colDLDelP As Collection) As Integer

        Dim nState, nIter, nStep, TotalTubes, ScCirc As Integer
        Dim bWrGiven, bConverged As Boolean
        Dim FlowArr As eFlowTypes
        Dim FaceArea, FaceVel, Ca, ho, TubesCirc, TubesSc, FracCirc, FracSc, PMLFM, coil_pu, CoilDepth, FrontFaceArea As Double
        Dim AreaFin, AreaPrime, AreaOut, AreaRatio, AreaIn, hoFin, FinEff, SurfEff, Rfin, Rwall, RfinPart As Double
        Dim Pin, Tv, Hin, Pcrit, P30, T30, Hv30, Hl20, Hout, Tout, TmCond, QualEnd, TdsAvg, CpDs As Double
        Dim hVap, CpV, MuV, RhoV, KV, hLiq, CpL, MuL, RhoL, KL, hDs, MuDs, RhoDs, KDs, CpDsProp As Double
        Dim WrCirc, WrSc, G, Gsc, ReDs, hiDs, ReLo, hLo, Pred, hiCd, hiFl, hiSc, Qual As Double
        Dim UAds, UAcd, UAfl, UAsc, EffCd, fDs, fCd, fFlood, WLo, WHi, WPrev, DelPrPrev As Double
        Dim Qds, Qcd, Qfl, Qsc, Tfl, QcdMax As Double
        Dim LenCirc, LenSc, DelPrDS, DelPrTP, DelPrFl, fTP, VelLiq, dPLiq, PhiSum, PhiWt, MartExp, MNfactor As Double
        Dim VolTube, VolBend, VolCirc, VolSc, VolHG, VolDL, VolLL, HdrID, HdrLen, RhoTP, RhoIn, MuIn As Double
        Dim ConnName As String

        ' A given flow is read before the outputs are reset: mode C always brings one, mode P
        ' brings a capacity in Qcoil. The other modes get the flow back from the previous pass.
        If ExecutionMode = "C" Then
            bWrGiven = True
        ElseIf ExecutionMode = "P" And Qcoil > 0 Then
            bWrGiven = True
        End If

        LDB = -1.0
        APD = -1.0
        DelPrcds = -1.0
        DelPrsc = -1.0
        DelPrCoil = -1.0
        nState = 0

        Try
            Select Case ExecutionMode
                Case "R", "P", "L", "S", "C"
                Case Else
                    Return ERROR_ILLEGAL_EXECUTIONMODE
            End Select

            ' A reclaim coil needs the system flow and must leave at least MIN_RECLAIM_QUALITY of
            ' the vapor for the main condenser.
            If ExecutionMode = "C" Then
                If Wr <= 0 Then Return ERROR_RECLAIM_INSUFFICIENT_INPUTS
                If QualOut < MIN_RECLAIM_QUALITY Then Return ERROR_RECLAIM_ILLEGAL_INPUTS
            End If

            FaceArea = FH * FL / 144.0
            If CFM <= 0 Or FaceArea <= 0 Then Return ERROR_ILLEGAL_FACE_VELOCITY
            FaceVel = CFM / FaceArea
            ' Air capacity rate of the whole coil, 4.5 x 0.243 = 1.0935 per SCFM.
            Ca = 4.5 * CFM * CPA

            '--- circuiting: condensing circuits, subcooling circuits and dropped tubes
            TotalTubes = CInt(Rows * FH / Sf)
            ScCirc = ScCircuits
            TubesSc = 0.0
            If ScTubes > 0 Then
                If ScCirc <= 0 Then ScCirc = 1
                TubesSc = ScCirc * ScTubes
            Else
                ScCirc = 0
            End If
            If Ncirc <= 0 Then Return ERROR_ILLEGAL_CIRCUITING
            ' With no tubes per circuit given, every tube left after the subcooler is circuited.
            TubesCirc = NTubes
            If TubesCirc <= 0 Then TubesCirc = (TotalTubes - TubesSc) / Ncirc
            DropTubes = TotalTubes - Ncirc * TubesCirc - TubesSc
            If TubesCirc < 1 Or DropTubes < -0.001 Then Return ERROR_ILLEGAL_CIRCUITING
            If DropTubes < 0 Then DropTubes = 0.0
            ' A three-way bend joins the circuits after their last condensing tube.
            If ThreeWayBend <> 0 And TubesSc > 0 Then ThreeWayBend = CInt(Math.Ceiling(TubesCirc))
            FracCirc = Ncirc * TubesCirc / TotalTubes
            FracSc = TubesSc / TotalTubes

            If PhysFlowType = 1 Then
                FlowArr = eFlowTypes.COUNTERFLOW
            Else
                FlowArr = eFlowTypes.CROSSFLOW
            End If

            '--- air side, as in Evaporator.RateEvap
            ho = FinTubeCalcs.CalcHT(TubeOD, finSur, fpi, Rows, FaceVel, True)
            If ho = 0 Then Return ERROR_CANT_FIND_SURFACE
            ho = 1.0 / (1.0 / ho + OFF)
            PMLFM = FinTubeCalcs.HtAPDRecord1.coil_pct_fin_str
            coil_pu = FinTubeCalcs.HtAPDRecord1.coil_pu
            CoilDepth = Rows * Sr * (1.0 + PMLFM / 100.0)
            FrontFaceArea = FaceArea * Rows
            FinTubeCalcs.Calc_SurfArea(Rows, TotalTubes, Dit, (Dot - Dit) / 2.0, FL, FL * fpi, FH, Yf, Sr, Sf, coil_pu, PMLFM, FaceArea,
                                       AreaFin, AreaPrime, AreaOut, AreaRatio, Dot, AreaIn, CoilDepth)
            ' Areas per ft2 of face per row.
            AreaOut = AreaOut / FrontFaceArea
            AreaFin = AreaFin / FrontFaceArea
            AreaPrime = AreaPrime / FrontFaceArea
            FinTubeCalcs.Calc_FinEff(Dot, Dit, FH, TotalTubes, Yf, 1.0 / ho, Kf, AreaOut, AreaFin, Kt, CoilDepth, AreaPrime, AreaRatio,
                                     hoFin, FinEff, SurfEff, Rfin, Rwall, RfinPart)

            '--- refrigerant entering the coil: Tcond is the dew point at the inlet pressure
            Pin = theFluid.VaporSatPressure(Tcond)
            Tv = Math.Max(Trv40, Tcond)
            If Tv > Tcond Then
                Hin = theFluid.SuperheatedEnthalpy(Tv, Pin)
            Else
                Hin = theFluid.VaporEnthalpy(Tcond)
            End If
            GLIDEi = Tcond - theFluid.LiquidSatTemperature(Pin)
            Pcrit = theFluid.CriticalPressure
            If Tcond <= Ta1 Then Return ERROR_IMPOSSIBLE_CONDITIONS

            LenCirc = TubesCirc * (FL / 12.0 + RBE) - RBE
            LenSc = ScTubes * (FL / 12.0 + RBE) - RBE
            QualEnd = QualOut
            If bWrGiven Then
                If ExecutionMode = "P" Then
                    Wr = Qcoil / (Hin - theFluid.LiquidEnthalpy(Tcond - GLIDEi))
                    QualEnd = 0.0
                End If
            Else
                ' First flow: the condensing circuits at an inside coefficient of 500.
                Wr = FracCirc * Ca * (1.0 - Math.Exp(-UAPerCoil(AreaOut, ho, Rfin, Rwall, AreaRatio, 500.0, IFF, FrontFaceArea) / Ca)) *
                     (Tcond - Ta1) / (Hin - theFluid.LiquidEnthalpy(Tcond - GLIDEi))
            End If

            DelPrDS = 0.0
            DelPrTP = 0.0
            DelPrFl = 0.0
            DelPrsc = 0.0
            bConverged = False
            For nIter = 1 To MAX_LOOPS
                WPrev = Wr
                DelPrPrev = DelPrDS + DelPrTP + DelPrFl + DelPrsc

                '--- states along the circuit with the pressure drops of the last pass
                P30 = Pin - DelPrDS
                Prq20 = P30 - DelPrTP
                If Prq20 <= 0 Then Return ERROR_EXCESSIVE_RPD
                T30 = theFluid.VaporSatTemperature(P30)
                Trq20 = theFluid.LiquidSatTemperature(Prq20)
                theFluid.SaturatedProps(T30, PHASE_VAPOR, hVap, CpV, MuV, RhoV, KV)
                theFluid.SaturatedProps(Trq20, PHASE_LIQUID, hLiq, CpL, MuL, RhoL, KL)
                Hv30 = theFluid.VaporEnthalpy(T30)
                Hl20 = theFluid.LiquidEnthalpy(Trq20)
                ' The refrigerant temperature falls with the glide as it condenses.
                Tout = T30 - (1.0 - QualEnd) * (T30 - Trq20)
                TmCond = (T30 + Tout) / 2.0
                If TmCond <= Ta1 Then Return ERROR_IMPOSSIBLE_CONDITIONS
                Hout = Hl20 + QualEnd * (Hv30 - Hl20)
                TdsAvg = (Tv + T30) / 2.0
                If Tv - T30 > 0.01 Then
                    theFluid.SuperheatedProps(TdsAvg, Pin, hDs, CpDsProp, MuDs, RhoDs, KDs)
                    CpDs = (Hin - Hv30) / (Tv - T30)
                Else
                    hDs = hVap : CpDsProp = CpV : MuDs = MuV : RhoDs = RhoV : KDs = KV
                    CpDs = CpV
                End If

                '--- inside coefficients at the flow of the last pass
                WrCirc = Wr / Ncirc
                G = 144.0 * WrCirc / (0.7853975 * Dit ^ 2)
                ReDs = G * (Dit / 12.0) / MuDs
                hiDs = 0.023 * KDs / (Dit / 12.0) * ReDs ^ 0.8 * (CpDsProp * MuDs / KDs) ^ 0.4 *
                       FinTubeCalcs.dblTubeMultiplier(bRifledTube, HT_FACTOR, REGION_DS, Dit)
                ' Condensing: Shah's correlation averaged over ten quality steps from QualEnd to 1.
                ReLo = G * (Dit / 12.0) / MuL
                hLo = 0.023 * KL / (Dit / 12.0) * ReLo ^ 0.8 * (CpL * MuL / KL) ^ 0.4
                Pred = Prq20 / Pcrit
                hiCd = 0.0
                For nStep = 1 To 10
                    Qual = QualEnd + (nStep - 0.5) / 10.0 * (1.0 - QualEnd)
                    hiCd = hiCd + hLo * ((1.0 - Qual) ^ 0.8 + 3.8 * Qual ^ 0.76 * (1.0 - Qual) ^ 0.04 / Pred ^ 0.38) / 10.0
                Next
                hiCd = hiCd * FinTubeCalcs.dblTubeMultiplier(bRifledTube, HT_FACTOR, REGION_COND, Dit)
                hiFl = LiquidHi(G, Dit, MuL, KL, CpL) * FinTubeCalcs.dblTubeMultiplier(bRifledTube, HT_FACTOR, REGION_SC, Dit)
                WrSc = 0.0
                Gsc = 0.0
                hiSc = 0.0
                If ScCirc > 0 Then
                    WrSc = Wr / ScCirc
                    Gsc = 144.0 * WrSc / (0.7853975 * Dit ^ 2)
                    hiSc = LiquidHi(Gsc, Dit, MuL, KL, CpL) * FinTubeCalcs.dblTubeMultiplier(bRifledTube, HT_FACTOR, REGION_SC, Dit)
                End If
                UAds = UAPerCoil(AreaOut, ho, Rfin, Rwall, AreaRatio, hiDs, IFF, FrontFaceArea)
                UAcd = UAPerCoil(AreaOut, ho, Rfin, Rwall, AreaRatio, hiCd, IFF, FrontFaceArea)
                UAfl = UAPerCoil(AreaOut, ho, Rfin, Rwall, AreaRatio, hiFl, IFF, FrontFaceArea)
                UAsc = UAPerCoil(AreaOut, ho, Rfin, Rwall, AreaRatio, hiSc, IFF, FrontFaceArea)
                ' A constant-temperature stream: the effectiveness is the same for any share of the air.
                EffCd = 1.0 - Math.Exp(-UAcd / Ca)

                '--- zone shares of the coil
                If Not bWrGiven Then
                    ' Flow at which desuperheating and condensing to QualEnd just fill the circuits.
                    WLo = 0.0
                    WHi = Wr * 2.0
                    Do While CondensingShare(WHi, FlowArr, UAds, Ca, CpDs, Tv, Ta1, Hin, Hv30, Hout, EffCd, TmCond, FracCirc) < FracCirc And WHi < 10000000.0
                        WHi = WHi * 2.0
                    Loop
                    For nStep = 1 To 60
                        Wr = (WLo + WHi) / 2.0
                        If CondensingShare(Wr, FlowArr, UAds, Ca, CpDs, Tv, Ta1, Hin, Hv30, Hout, EffCd, TmCond, FracCirc) < FracCirc Then
                            WLo = Wr
                        Else
                            WHi = Wr
                        End If
                    Next
                End If
                fDs = ZoneShare(FlowArr, UAds, Ca, Wr * CpDs, Tv - Ta1, Wr * (Hin - Hv30), FracCirc)
                fFlood = 0.0
                If fDs >= FracCirc Then
                    ' The gas never reaches its dew point: a desuperheater only.
                    fDs = FracCirc
                    fCd = 0.0
                    Qds = ZoneHeat(FlowArr, fDs * UAds, fDs * Ca, Wr * CpDs, Tv - Ta1)
                    Qcd = 0.0
                    QualEnd = 1.0
                    Tout = Tv - Qds / (Wr * CpDs)
                    Hout = Hin - Qds / Wr
                Else
                    Qds = Wr * (Hin - Hv30)
                    QcdMax = (FracCirc - fDs) * Ca * EffCd * (TmCond - Ta1)
                    If bWrGiven Then
                        ' At a given flow the circuits condense what they can; condensate that is
                        ' complete early floods the rest of them.
                        If QcdMax < Wr * (Hv30 - Hl20) Then
                            QualEnd = 1.0 - QcdMax / (Wr * (Hv30 - Hl20))
                            fCd = FracCirc - fDs
                        Else
                            QualEnd = 0.0
                            fCd = Wr * (Hv30 - Hl20) / (Ca * EffCd * (TmCond - Ta1))
                            fFlood = FracCirc - fDs - fCd
                        End If
                        Hout = Hl20 + QualEnd * (Hv30 - Hl20)
                    Else
                        fCd = FracCirc - fDs
                    End If
                    Qcd = Wr * (Hv30 - Hout)
                End If

                '--- liquid: flooded circuit tubes first, then the subcooler
                Qfl = 0.0
                Qsc = 0.0
                Tfl = Tout
                If QualEnd = 0.0 Then
                    Qfl = ZoneHeat(FlowArr, fFlood * UAfl, fFlood * Ca, Wr * CpL, Trq20 - Ta1)
                    Tfl = Trq20 - Qfl / (Wr * CpL)
                    If ScCirc > 0 Then Qsc = ZoneHeat(FlowArr, FracSc * UAsc, FracSc * Ca, Wr * CpL, Tfl - Ta1)
                    Trq10 = Tfl - Qsc / (Wr * CpL)
                Else
                    Trq10 = Tout
                End If

                '--- tube-side pressure drops, each taken halfway from its last value so that a large
                ' drop, which lowers the condensing temperature and so the flow, settles
                DelPrDS = DelPrDS / 2.0 + GlobalSubs.CalcTubesideFluidFrictionFactor(ReDs) * FinTubeCalcs.dblTubeMultiplier(bRifledTube, PD_FACTOR, REGION_DS, Dit) /
                          (Dit / 12.0) * RhoDs * (0.05092962480782024 / (RhoDs * Dit ^ 2) * WrCirc) ^ 2 / 9264.960000000001 * fDs / FracCirc * LenCirc / 2.0
                ' Two-phase: the all-liquid drop times the Martinelli-Nelson multiplier, averaged
                ' over eleven qualities from 1 down to QualEnd as in Evaporator.RateEvap.
                DelPrTP = DelPrTP / 2.0
                If fCd > 0 Then
                    fTP = GlobalSubs.CalcTubesideFluidFrictionFactor(ReLo) * FinTubeCalcs.dblTubeMultiplier(bRifledTube, PD_FACTOR, REGION_COND, Dit)
                    VelLiq = WrCirc / (3600.0 * RhoL * 0.7853975 * Dit ^ 2 / 144.0)
                    dPLiq = fTP / (Dit / 12.0) * (RhoL * VelLiq ^ 2) / 9264.960000000001
                    MartExp = 0.25
                    PhiSum = 0.0
                    PhiWt = 0.05
                    For nStep = 0 To 10
                        Qual = 1.0 - nStep / 10.0 * (1.0 - QualEnd)
                        If Qual >= 1.0 Then
                            PhiSum = PhiSum + (MuV / MuL) ^ MartExp * (RhoL / RhoV) * PhiWt
                        ElseIf Qual > 0 Then
                            MNfactor = GlobalSubs.MartinelliNelson((RhoV / RhoL) ^ (1.0 / (2.0 - MartExp)) * (MuL / MuV) ^ (MartExp / (2.0 - MartExp)) * ((1.0 - Qual) / Qual), Pred)
                            PhiSum = PhiSum + MNfactor ^ 2 * (1.0 - Qual) ^ (2.0 - MartExp) * PhiWt
                        Else
                            PhiSum = PhiSum + PhiWt
                        End If
                        PhiWt = 0.1
                        If nStep = 9 Then PhiWt = 0.05
                    Next
                    DelPrTP = DelPrTP + PhiSum * dPLiq * fCd / FracCirc * LenCirc / 2.0
                End If
                DelPrFl = DelPrFl / 2.0 + LiquidDelP(G, Dit, MuL, RhoL, bRifledTube) * fFlood / FracCirc * LenCirc / 2.0
                DelPrsc = DelPrsc / 2.0
                If ScCirc > 0 Then DelPrsc = DelPrsc + LiquidDelP(Gsc, Dit, MuL, RhoL, bRifledTube) * LenSc / 2.0

                If nIter > 1 And Math.Abs(Wr - WPrev) <= 0.0001 * Wr And
                   Math.Abs(DelPrDS + DelPrTP + DelPrFl + DelPrsc - DelPrPrev) <= 0.001 Then
                    bConverged = True
                    Exit For
                End If
            Next
            If Not bConverged Then Return ERROR_EXCEEDED_MAXLOOPS

            '--- results
            Qsub = Qfl + Qsc
            Qcds = Qds + Qcd
            Qcoil = Qcds + Qsub
            If Qcds > 0 Then rQdsQcds = Qds / Qcds Else rQdsQcds = 0.0
            LDB = Ta1 + Qcoil / Ca
            APD = FinTubeCalcs.CalcAPD(TubeOD, finSur, fpi, Rows, FaceVel, 0.0)
            DelPrcds = DelPrDS + DelPrTP
            DelPrsc = DelPrFl + DelPrsc
            DelPrCoil = DelPrcds + DelPrsc
            Prq20 = Pin - DelPrcds
            Prq10 = Prq20 - DelPrsc
            If Prq10 <= 0 Then Return ERROR_EXCESSIVE_RPD
            If QualEnd > 0 Then
                Hrq10 = Hout
            Else
                Hrq10 = theFluid.LiquidEnthalpy(Trq10)
            End If
            Ntsc = TubesSc
            Ncsc = ScCirc
            FRcond = fCd / FracCirc
            Vtrv30 = Connection.RefFPM(Dit, WrCirc, RhoV) / 60.0
            Vtq20 = Connection.RefFPM(Dit, WrCirc, RhoL) / 60.0
            Mflux = WrCirc / (0.7853975 * (Dit / 12.0) ^ 2)
            Vtrsc15 = 0.0
            MScFlux = 0.0
            If ScCirc > 0 Then
                Vtrsc15 = Connection.RefFPM(Dit, WrSc, RhoL) / 60.0
                MScFlux = WrSc / (0.7853975 * (Dit / 12.0) ^ 2)
            End If

            '--- connections: hot gas in, condensate drain and subcooled liquid out
            RhoIn = theFluid.SuperheatedDensity(Tv, Pin)
            MuIn = theFluid.SuperheatedViscosity(Tv, Pin)
            Connection.ConnSize(colHGList, colHGFPM, colHGDelT, colHGDelP, theFluid, ConnTube, Wr, PHASE_VAPOR, Tv, Pin, RhoIn, MuIn,
                                MAX_CONN_HG_FPM, MAX_CONN_HG_DT, MIN_CONN_HG_FPM)
            Connection.ConnSize(colDLList, colDLFPM, colDLDelT, colDLDelP, theFluid, ConnTube, Wr, PHASE_LIQUID, Trq20, Prq20, RhoL, MuL,
                                MAX_CONN_DL_FPM)
            Connection.ConnSize(colLLList, colLLFPM, colLLDelT, colLLDelP, theFluid, ConnTube, Wr, PHASE_LIQUID, Trq10, Prq10, RhoL, MuL,
                                MAX_CONN_LL_FPM, MAX_CONN_LL_DT)

            '--- internal volume and charge
            ' Each tube runs RB_TUBE_EXTENSION past the fins at both ends; a return bend is a half
            ' circle of diameter Sf, 1.18 times as long.
            VolTube = (FL + 2.0 * RB_TUBE_EXTENSION) * 0.7853975 * Dit ^ 2
            VolBend = 3.14159 / 2.0 * Sf * 1.18 * 0.7853975 * Dit ^ 2
            VolCirc = Ncirc * (TubesCirc * VolTube + (TubesCirc - 1.0) * VolBend)
            VolSc = 0.0
            If ScCirc > 0 Then VolSc = ScCirc * (ScTubes * VolTube + (ScTubes - 1.0) * VolBend)
            ConnName = HeaderSize(colHGList)
            HdrID = FinTubeCalcs.GetHeaderID(COIL_CONDENSER, ConnTube, ConnName, 0, 0)
            HdrLen = HGHdrLength
            If HdrLen <= 0 Then HdrLen = FH
            VolHG = (HdrLen + CONNECTION_LENGTH) * 0.7853975 * HdrID ^ 2
            ConnName = HeaderSize(colDLList)
            HdrID = FinTubeCalcs.GetHeaderID(COIL_CONDENSER, ConnTube, ConnName, 0, 0)
            HdrLen = DLHdrLength
            If HdrLen <= 0 Then HdrLen = FH
            VolDL = (HdrLen + CONNECTION_LENGTH) * 0.7853975 * HdrID ^ 2
            VolLL = 0.0
            If ScCirc > 0 Then
                ConnName = HeaderSize(colLLList)
                HdrID = FinTubeCalcs.GetHeaderID(COIL_CONDENSER, ConnTube, ConnName, 0, 0)
                HdrLen = LLHdrLength
                If HdrLen <= 0 Then HdrLen = ScCirc * Sf
                VolLL = (HdrLen + CONNECTION_LENGTH) * 0.7853975 * HdrID ^ 2
            End If
            CoilVolume = VolCirc + VolSc + VolHG + VolDL + VolLL
            RhoTP = GlobalSubs.WeightedDensity(RhoV, RhoL, QualEnd, SLIP_ZIVA_KINETIC_ENERGY)
            CoilRefCharge = VolCirc / FracCirc * (fDs * RhoDs + fCd * RhoTP + fFlood * RhoL) / 1728.0 + VolSc * RhoL / 1728.0
            TotalRefCharge = CoilRefCharge + (VolHG * RhoIn + (VolDL + VolLL) * RhoL) / 1728.0
            ' The charge that fills the whole coil with liquid, as for flooded head pressure control.
            FloodRefCharge = CoilVolume * RhoL / 1728.0

            If MaxRefPd > 0 And DelPrCoil > MaxRefPd Then nState = ERROR_EXCEEDED_MAXPD

        Catch ex As Exception
            ' Any exception returns 20000 plus the VB error number.
            nState = 20000 + Err.Number
        End Try

        Return nState
    End Function

    ''' <summary>UA of the whole coil (Btu/h F) at inside coefficient hi, referred to the outside area.</summary>
    Private Function UAPerCoil(AreaOut As Double, ho As Double, Rfin As Double, Rwall As Double, AreaRatio As Double,
                               hi As Double, IFF As Double, FrontFaceArea As Double) As Double
        If hi <= 0 Then Return 0.0
        Return AreaOut / (1.0 / ho + Rfin + Rwall + AreaRatio * (1.0 / hi + IFF)) * FrontFaceArea
    End Function

    ''' <summary>Heat of a single-phase zone: effectiveness x Cmin x the entering temperature difference.</summary>
    Private Function ZoneHeat(FlowArr As eFlowTypes, UA As Double, Cair As Double, Cref As Double, dTmax As Double) As Double
        Dim Cmin, Cmax As Double
        Cmin = Math.Min(Cair, Cref)
        Cmax = Math.Max(Cair, Cref)
        If Cmin <= 0 Or UA <= 0 Or dTmax <= 0 Then Return 0.0
        Return GlobalSubs.CalcHTEffectiveness(FlowArr, Cmin / Cmax, UA / Cmin) * Cmin * dTmax
    End Function

    ''' <summary>
    ''' Share of the coil (0 to fMax) whose air takes Qreq from a single-phase stream; fMax when even
    ''' that share falls short.
    ''' </summary>
    Private Function ZoneShare(FlowArr As eFlowTypes, UAall As Double, Ca As Double, Cref As Double, dTmax As Double,
                               Qreq As Double, fMax As Double) As Double
        Dim fLo, fHi, f As Double
        If Qreq <= 0 Then Return 0.0
        If ZoneHeat(FlowArr, fMax * UAall, fMax * Ca, Cref, dTmax) <= Qreq Then Return fMax
        fLo = 0.0
        fHi = fMax
        For n As Integer = 1 To 50
            f = (fLo + fHi) / 2.0
            If ZoneHeat(FlowArr, f * UAall, f * Ca, Cref, dTmax) < Qreq Then fLo = f Else fHi = f
        Next
        Return (fLo + fHi) / 2.0
    End Function

    ''' <summary>Share of the coil that desuperheats and condenses the flow W down to enthalpy Hout.</summary>
    Private Function CondensingShare(W As Double, FlowArr As eFlowTypes, UAds As Double, Ca As Double, CpDs As Double,
                                     Tv As Double, Ta1 As Double, Hin As Double, Hv30 As Double, Hout As Double,
                                     EffCd As Double, TmCond As Double, fMax As Double) As Double
        Dim fDs As Double = ZoneShare(FlowArr, UAds, Ca, W * CpDs, Tv - Ta1, W * (Hin - Hv30), fMax)
        If fDs >= fMax Then Return 2.0 * fMax
        Return fDs + W * (Hv30 - Hout) / (Ca * EffCd * (TmCond - Ta1))
    End Function

    ''' <summary>Single-phase liquid coefficient: Dittus-Boelter, or Nu = 3.66 in laminar flow.</summary>
    Private Function LiquidHi(G As Double, Dit As Double, Mu As Double, K As Double, Cp As Double) As Double
        Dim Re As Double = G * (Dit / 12.0) / Mu
        If Re < 2300.0 Then Return 3.66 * K / (Dit / 12.0)
        Return 0.023 * K / (Dit / 12.0) * Re ^ 0.8 * (Cp * Mu / K) ^ 0.4
    End Function

    ''' <summary>Liquid friction loss in psi per foot of tube at mass flux G.</summary>
    Private Function LiquidDelP(G As Double, Dit As Double, Mu As Double, Rho As Double, bRifledTube As Boolean) As Double
        Dim Vel As Double = G / (3600.0 * Rho)
        If G <= 0 Then Return 0.0
        Return GlobalSubs.CalcTubesideFluidFrictionFactor(G * (Dit / 12.0) / Mu) * FinTubeCalcs.dblTubeMultiplier(bRifledTube, PD_FACTOR, REGION_SC, Dit) /
               (Dit / 12.0) * Rho * Vel ^ 2 / 9264.960000000001
    End Function

    ''' <summary>The first listed connection size, or "None".</summary>
    Private Function HeaderSize(col As Collection) As String
        If col.Contains("0") Then Return CStr(col("0"))
        Return "None"
    End Function

End Module
