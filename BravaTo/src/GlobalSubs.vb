''' <summary>
''' Helpers shared by the coil classes and the rating modules (Evaporator, Fluid, Reclaim,
''' Condenser): number formatting, air flows, convergence, heat-transfer relations, the
''' psychrometric library loader and the error texts. Called both as GlobalSubs.X and unqualified.
''' </summary>
Module GlobalSubs

    ''' <summary>
    ''' Set through the classes' ShowDebugMsg property; MyDebugMsgBox shows its message only when
    ''' this is True.
    ''' </summary>
    Public bShowDebugMsg As Boolean

    ''' <summary>
    ''' Refrigerant state trace kept by StatePoint: id 0 clears it, 999 writes it to the debug
    ''' output.
    ''' </summary>
    Private mStatePoints As New List(Of String)

    ''' <summary>
    ''' NortaTec's RFormat, taking its arguments by value. When deci is below 0, the decimals follow
    ''' the size: 3 up to 10, 2 above 10, 1 above 100 and 0 above 1000. With width 1 the value is
    ''' written unformatted.
    ''' </summary>
    Public Function RFormat(ByVal theValue As Object,
                            Optional ByVal theWidth As Int16 = 1,
                            Optional ByVal deci As Int16 = -1) As String

        Dim sngVal As Single, sFmt As String, sOut As String

        If deci < 0 Then
            sngVal = CSng(Val(theValue))
            deci = 3
            If Math.Abs(sngVal) > 10 Then deci = 2
            If Math.Abs(sngVal) > 100 Then deci = 1
            If Math.Abs(sngVal) > 1000 Then deci = 0
        End If

        If deci > 0 Then
            sFmt = "{0:" & New String("#", theWidth) & "." & New String("#", deci - 1) & "0}"
        Else
            sFmt = "{0:" & New String("#", theWidth) & "}"
        End If

        If theWidth > 1 Then
            sOut = String.Format(sFmt, Val(theValue))
        Else
            sOut = String.Format("{0}", Val(theValue))
        End If

        If Trim(sOut) = "" Then sOut = CStr(0)

        Return sOut
    End Function

    ''' <summary>
    ''' CFMT "A" means CFM is actual air at EDB and altitude, anything else standard air (70 F, sea
    ''' level). The other flow follows from the dry-air density ratio; face velocities are flow per
    ''' face area FA (ft2), 0 when FA is 0.
    ''' </summary>
    Public Sub CalcAirFlows(ByVal CFM As Double, ByVal CFMT As String, ByVal FA As Double, ByVal EDB As Double, ByVal ALTD As Double,
                            ByRef SCFM As Double, ByRef FVStd As Double, ByRef ACFM As Double, ByRef FVOp As Double)
        Dim DensityRatio As Double
        ' Actual density over standard density: pressure ratio times absolute temperature ratio.
        DensityRatio = (1.0 - 0.0000068753 * ALTD) ^ 5.2559 * (70.0 + 459.67) / (EDB + 459.67)
        If UCase(Trim(CFMT)) = "A" Then
            ACFM = CFM
            SCFM = CFM * DensityRatio
        Else
            SCFM = CFM
            ACFM = CFM / DensityRatio
        End If
        If FA > 0 Then
            FVStd = SCFM / FA
            FVOp = ACFM / FA
        Else
            FVStd = 0
            FVOp = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills NcircArray(1..n) with the legal circuit counts for NumTubes tubes and returns n, by
    ''' MfgSubs.ValidCircuitOptionsCalsatra for an even row count (the odd-row rules need the rows,
    ''' which these callers do not pass). sameEnd 1 takes even circuit lengths, 0 odd ones.
    ''' </summary>
    Public Function ValidCircuitOptions(ByVal NumTubes As Integer, ByRef NcircArray() As Integer, Optional ByVal sameEnd As Integer = 1, Optional ByVal maxDroppedTubes As Integer = 0) As Integer
        Return MfgSubs.ValidCircuitOptionsCalsatra(2, NumTubes, NcircArray, sameEnd, maxDroppedTubes)
    End Function

    ''' <summary>
    ''' One step of the fixed-point iteration x = xcalc, accelerated by Wegstein's method from the
    ''' previous pair (p1 = last x, p2 = last xcalc) and relaxed to at least damp; with no previous
    ''' pair the step is 1 - damp. Only when xcalc is within tol (relative) of x is x set to xcalc,
    ''' which callers test for. n counts the calls; a negative n (the caller's regime changed) only
    ''' turns the count positive again: the pair is kept, as the secant across the change is still
    ''' the slope there, where a relaxed step would swing round an answer on a falling xcalc.
    ''' </summary>
    Public Sub Converge(ByRef x As Double, ByRef xcalc As Double, ByRef p1 As Double, ByRef p2 As Double, ByRef n As Integer, ByVal tol As Double, ByVal damp As Double)
        Dim w As Double, q As Double, xnew As Double
        If n < 0 Then n = -n
        n = n + 1
        If Math.Abs(xcalc - x) <= tol * Math.Max(Math.Abs(x), Math.Abs(xcalc)) Then
            x = xcalc
            Exit Sub
        End If
        w = 1.0 - damp
        If n > 1 And x <> p1 Then
            q = (xcalc - p2) / (x - p1)
            If q <> 1.0 Then w = 1.0 / (1.0 - q)
            w = Math.Max(damp, Math.Min(w, 3.0))
        End If
        xnew = x + w * (xcalc - x)
        p1 = x
        p2 = xcalc
        x = xnew
    End Sub

    ''' <summary>
    ''' Wet-surface state: solves Tsurf = Tref + ratio * (h - hsat(Tsurf)) for the surface
    ''' temperature, ratio being the inside-to-air resistance ratio per unit cp, and returns the
    ''' saturated air enthalpy there in hsurf.
    ''' </summary>
    Public Sub TempEnthConverge(ByVal Tref As Double, ByVal h As Double, ByVal ratio As Double, ByVal Altitude As Double, ByRef Tsurf As Double, ByRef hsurf As Double, ByVal tol As Double)
        Dim T As Double, f As Double, f2 As Double, Tnext As Double, n As Integer
        T = Tref
        For n = 1 To 50
            hsurf = Globals_Calcs.SatEnthalpy(T, Altitude)
            f = T - Tref - ratio * (h - hsurf)
            f2 = 1.0 + ratio * (Globals_Calcs.SatEnthalpy(T + 0.1, Altitude) - hsurf) / 0.1
            Tnext = T - f / f2
            If Math.Abs(Tnext - T) <= tol * Math.Max(1.0, Math.Abs(T)) Then
                T = Tnext
                Exit For
            End If
            T = Tnext
        Next
        Tsurf = T
        hsurf = Globals_Calcs.SatEnthalpy(T, Altitude)
    End Sub

    ''' <summary>
    ''' Refrigerant state trace: id 0 starts a new trace, 999 writes it to the debug output when
    ''' bShowDebugMsg is set, any other id records T, P and h.
    ''' </summary>
    Public Sub StatePoint(ByVal theFluid As Object, ByVal id As Integer, ByVal T As Double, ByVal P As Double, ByVal h As Double)
        If id = 0 Then
            mStatePoints.Clear()
        ElseIf id = 999 Then
            If bShowDebugMsg Then System.Diagnostics.Debug.WriteLine(String.Join(Environment.NewLine, mStatePoints))
        Else
            mStatePoints.Add(String.Format("{0}: T={1} P={2} h={3}", id, T, P, h))
        End If
    End Sub

    ''' <summary>
    ''' Moist-air specific heat, Btu/lb F, at dry bulb and wet bulb through the psychrometric
    ''' library.
    ''' </summary>
    Public Function calcHDSpecificHeat(ByVal DB As Double, ByVal WB As Double, ByVal Altitude As Double) As Double
        Dim W As Double = MelneNia.HDHumidityRatio_DB_WB(DB, WB, Altitude)
        Return MelneNia.HDSpecificHeat(DB, MelneNia.HDRelativeHumidity(DB, W, Altitude), Altitude)
    End Function

    Public Function calcHDSpecificHeat_DB_E(ByVal DB As Double, ByVal Enthalpy As Double, ByVal Altitude As Double) As Double
        Dim W As Double = MelneNia.HDHumidityRatio_DB_E(DB, Enthalpy)
        Return MelneNia.HDSpecificHeat(DB, MelneNia.HDRelativeHumidity(DB, W, Altitude), Altitude)
    End Function

    ''' <summary>
    ''' Effectiveness from NTU and capacity ratio Cr, both referred to the same stream. Cross flow
    ''' is both streams unmixed; the multi-row cross-counter and cross-parallel arrangements take
    ''' the counter and parallel relations. Cr above 1 is turned round to the other stream.
    ''' </summary>
    Public Function CalcHTEffectiveness(ByVal FlowType As Globals_Calcs.eFlowTypes, ByVal Cr As Double, ByVal NTU As Double) As Double
        Dim Eff As Double
        If NTU <= 0 Then Return 0
        If Cr > 1.0 Then Return CalcHTEffectiveness(FlowType, 1.0 / Cr, NTU * Cr) / Cr
        If Cr <= 0 Then Return 1.0 - Math.Exp(-NTU)
        Select Case FlowType
            Case Globals_Calcs.eFlowTypes.COUNTERFLOW, Globals_Calcs.eFlowTypes.CROSSCOUNTERFLOW
                If Math.Abs(1.0 - Cr) < 0.000001 Then
                    Eff = NTU / (1.0 + NTU)
                Else
                    Eff = (1.0 - Math.Exp(-NTU * (1.0 - Cr))) / (1.0 - Cr * Math.Exp(-NTU * (1.0 - Cr)))
                End If
            Case Globals_Calcs.eFlowTypes.PARALLELFLOW, Globals_Calcs.eFlowTypes.CROSSPARALLELFLOW
                Eff = (1.0 - Math.Exp(-NTU * (1.0 + Cr))) / (1.0 + Cr)
            Case Else
                Eff = 1.0 - Math.Exp(NTU ^ 0.22 / Cr * (Math.Exp(-Cr * NTU ^ 0.78) - 1.0))
        End Select
        Return Eff
    End Function

    ''' <summary>
    ''' Darcy friction factor for a smooth tube: 64/Re when laminar, Petukhov above Re 2300.
    ''' </summary>
    Public Function CalcTubesideFluidFrictionFactor(ByVal Re As Double) As Double
        If Re <= 0 Then Return 0
        If Re < 2300 Then Return 64.0 / Re
        Return (0.79 * Math.Log(Re) - 1.64) ^ -2
    End Function

    ''' <summary>
    ''' Two-phase friction multiplier (square root of the liquid-alone multiplier) from the
    ''' Martinelli parameter X by Chisholm's relation with C = 20 (both phases turbulent). Pred,
    ''' the reduced pressure, is accepted as the callers pass it.
    ''' </summary>
    Public Function MartinelliNelson(ByVal X As Double, ByVal Pred As Double) As Double
        If X <= 0 Then Return 1.0
        Return Math.Sqrt(1.0 + 20.0 / X + 1.0 / (X * X))
    End Function

    ''' <summary>
    ''' Mean two-phase density over the evaporating length, from quality x to dry vapour, with the
    ''' void fraction of a slip ratio (rhoLiq/rhoVap)^SlipExp (0.333 is Zivi).
    ''' </summary>
    Public Function WeightedDensity(ByVal RhoVap As Double, ByVal RhoLiq As Double, ByVal x As Double, ByVal SlipExp As Double) As Double
        Dim S As Double, n As Integer, xi As Double, alpha As Double, Sum As Double
        Const STEPS As Integer = 20
        S = (RhoLiq / RhoVap) ^ SlipExp
        x = Math.Max(0.0, Math.Min(1.0, x))
        For n = 0 To STEPS
            xi = x + (1.0 - x) * n / STEPS
            If xi <= 0 Then
                alpha = 0
            Else
                alpha = 1.0 / (1.0 + (1.0 - xi) / xi * S * RhoVap / RhoLiq)
            End If
            Sum = Sum + If(n = 0 Or n = STEPS, 0.5, 1.0) * (alpha * RhoVap + (1.0 - alpha) * RhoLiq)
        Next
        Return Sum / STEPS
    End Function

    Public Function Interpolate(ByVal x As Double, ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double) As Double
        If x2 = x1 Then Return y1
        Return y1 + (x - x1) * (y2 - y1) / (x2 - x1)
    End Function

    ''' <summary>
    ''' Part n (1-based) of a separated list, "" past the end. The string itself is not changed.
    ''' </summary>
    Public Function GetStrPart(ByVal theString As String, ByVal n As Integer, ByVal theSeparator As String) As String
        Dim parts() As String = Split(theString, theSeparator)
        If n < 1 Or n > parts.Length Then Return ""
        Return parts(n - 1)
    End Function

    Public Function DLLVersion() As String
        Return GetType(GlobalSubs).Assembly.GetName().Version.ToString()
    End Function

    ''' <summary>
    ''' Loads the psychrometric library from beside BravaTo.dll and creates its calculator. On
    ''' failure gstrMelneNiaStatus tells why and Nothing is returned.
    ''' </summary>
    Public Function LoadHDPsyTech() As Object
        Dim thePath As String = Globals_Calcs.HDPSYTECH_DLL_NAME
        Try
            thePath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(GetType(GlobalSubs).Assembly.Location), thePath)
            LoadHDPsyTech = System.Reflection.Assembly.LoadFrom(thePath).CreateInstance("MelneNia.clsMelneNia")
            gstrMelneNiaStatus = ""
        Catch ex As Exception
            gstrMelneNiaStatus = "Cannot load " & thePath & ": " & ex.Message
            LoadHDPsyTech = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Texts for the ERROR_* codes 1 to 29 of Globals_Calcs.
    ''' </summary>
    Public Sub SetErrorStrings(ByRef mstrErrors() As String)
        mstrErrors(ERROR_NONE) = ""
        mstrErrors(ERROR_EXCEEDED_MAXPD) = "Exceeded maximum pressure drop."
        mstrErrors(ERROR_ILLEGAL_REFRIGERANT) = "Illegal refrigerant."
        mstrErrors(ERROR_ILLEGAL_FACE_VELOCITY) = "Illegal face velocity."
        mstrErrors(ERROR_ILLEGAL_COILTYPE) = "Illegal coil type."
        mstrErrors(ERROR_ILLEGAL_COILTYPE_ROWS) = "Illegal number of rows for this coil type."
        mstrErrors(ERROR_ILLEGAL_CIRCUITING) = "Illegal circuiting."
        mstrErrors(ERROR_CANT_FIND_SURFACE) = "Cannot find the fin surface."
        mstrErrors(ERROR_EXECUTE_UNKNOWN) = "Unknown execution error."
        mstrErrors(ERROR_RECLAIM_INSUFFICIENT_INPUTS) = "Insufficient inputs for reclaim."
        mstrErrors(ERROR_RECLAIM_ILLEGAL_INPUTS) = "Illegal inputs for reclaim."
        mstrErrors(ERROR_NO_VALID_SC_CIRCUITING) = "No valid subcooler circuiting."
        mstrErrors(ERROR_EXCEEDED_MAXLOOPS) = "Exceeded the maximum number of iterations."
        mstrErrors(ERROR_EXCEEDED_MAX_FLUID_PD) = "Exceeded the maximum fluid pressure drop."
        mstrErrors(ERROR_EXCEEDED_MAX_FLUID_VEL) = "Exceeded the maximum fluid velocity."
        mstrErrors(ERROR_FLUID_EWT_LT_FREEZING) = "Entering fluid temperature is below its freezing point."
        mstrErrors(ERROR_FROSTED_SURFACE_TEMP) = "Surface temperature is in the frosting range."
        mstrErrors(ERROR_NO_HT_COEFFICENTS) = "No heat transfer coefficients for this surface."
        mstrErrors(ERROR_WET_CROSSFLOW_COOLING) = "Wet cross-flow cooling is not supported."
        mstrErrors(ERROR_MAX_REF_HDR_PD) = "Exceeded the maximum refrigerant header pressure drop."
        mstrErrors(ERROR_EXCEEDED_SUPHT_MAXLOOPS) = "Exceeded the maximum number of superheat iterations."
        mstrErrors(ERROR_IMPOSSIBLE_CONDITIONS) = "Impossible conditions."
        mstrErrors(ERROR_EXCEEDED_MIN_REYNOLDS) = "Reynolds number is below the minimum."
        mstrErrors(ERROR_FREEZING_CONDITION) = "Freezing condition."
        mstrErrors(ERROR_EXCESSIVE_RPD) = "Excessive refrigerant pressure drop."
        mstrErrors(ERROR_INCREASE_CIRCUITS) = "Increase the number of circuits."
        mstrErrors(ERROR_ILLEGAL_EXECUTIONMODE) = "Illegal execution mode."
        mstrErrors(ERROR_MAX_REF_HDR_VEL) = "Exceeded the maximum refrigerant header velocity."
        mstrErrors(ERROR_UNSTABLE_TUBESIDE_CONDITIONS) = "Unstable tube-side conditions."
        mstrErrors(ERROR_NO_SELECTION_FOUND) = "No selection found."
    End Sub

    Public Function GetVBErrorDescription(ByVal ErrorNumber As Integer) As String
        Return ErrorToString(ErrorNumber)
    End Function

    ''' <summary>
    ''' Capacity, Btu/h, to bring the coil's entering air to the target leaving air: the enthalpy
    ''' difference (sensible only when LWB is 0) times the dry-air mass flow of the coil's SCFM.
    ''' </summary>
    Public Function GetTargetTLD(ByVal theCoil As Object, ByVal LDB As Double, ByVal LWB As Double) As Double
        Dim EDB As Double = theCoil.EDB
        Dim Altitude As Double = theCoil.ALTD
        Dim MassAir As Double = 4.5 * theCoil.SCFM
        If LWB = 0 Then
            Return Math.Abs(MassAir * Globals_Calcs.CPA * (EDB - LDB))
        End If
        Return Math.Abs(MassAir * (Globals_Calcs.Enthalpy_DB_WB(EDB, theCoil.EWB, Altitude) - Globals_Calcs.Enthalpy_DB_WB(LDB, LWB, Altitude)))
    End Function

    ''' <summary>
    ''' Model code: tube OD (eighths), fin letter, coil kind (C condenser, E evaporator, W fluid),
    ''' rows, FPI, circuits and fin height x length, e.g. 5W-E4-12-8-24x48.
    ''' </summary>
    Public Function BuildModelName(ByVal FinType As String, ByVal TubeOD As String, ByVal CoilKind As String, ByVal FPI As Integer, ByVal Rows As Integer, ByVal Circuits As Integer, ByVal FinHeight As Double, ByVal FinLength As Double) As String
        Return String.Format("{0}{1}-{2}{3}-{4}-{5}-{6}x{7}", TubeOD, FinType, CoilKind, Rows, FPI, Circuits, RFormat(FinHeight, 1, -1), RFormat(FinLength, 1, -1))
    End Function

    ''' <summary>
    ''' Saturation humidity ratio, lb/lb, at the dry bulb and the altitude's pressure plus psig.
    ''' </summary>
    Public Function calc_W1(ByVal DB As Double, ByVal psig As Double, ByVal Altitude As Double) As Double
        Dim Pws As Double = MelneNia.HDVaporPressure(DB) * 0.491154
        Dim P As Double = MelneNia.HDAtmosphericPressure(Altitude) + psig
        Return 0.62198 * Pws / (P - Pws)
    End Function

    Public Sub MyDebugMsgBox(ByVal Prompt As String, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As Object = Nothing)
        If bShowDebugMsg Then MsgBox(Prompt, Buttons, Title)
    End Sub

    ''' <summary>
    ''' Modified Bessel function of the first kind, orders 0 and 1 (polynomial approximations of
    ''' Abramowitz and Stegun 9.8.1-9.8.4).
    ''' </summary>
    Public Function BESSI(ByVal n As Integer, ByVal x As Double) As Double
        Dim ax As Double = Math.Abs(x), y As Double, ans As Double
        If ax < 3.75 Then
            y = (x / 3.75) ^ 2
            If n = 0 Then
                Return 1.0 + y * (3.5156229 + y * (3.0899424 + y * (1.2067492 + y * (0.2659732 + y * (0.0360768 + y * 0.0045813)))))
            End If
            Return x * (0.5 + y * (0.87890594 + y * (0.51498869 + y * (0.15084934 + y * (0.02658733 + y * (0.00301532 + y * 0.00032411))))))
        End If
        y = 3.75 / ax
        If n = 0 Then
            ans = 0.39894228 + y * (0.01328592 + y * (0.00225319 + y * (-0.00157565 + y * (0.00916281 + y * (-0.02057706 + y * (0.02635537 + y * (-0.01647633 + y * 0.00392377)))))))
            Return ans * Math.Exp(ax) / Math.Sqrt(ax)
        End If
        ans = 0.39894228 + y * (-0.03988024 + y * (-0.00362018 + y * (0.00163801 + y * (-0.01031555 + y * (0.02282967 + y * (-0.02895312 + y * (0.01787654 - y * 0.00420059)))))))
        ans = ans * Math.Exp(ax) / Math.Sqrt(ax)
        Return If(x < 0, -ans, ans)
    End Function

    ''' <summary>
    ''' Modified Bessel function of the second kind, orders 0 and 1, for x above 0 (Abramowitz and
    ''' Stegun 9.8.5-9.8.8).
    ''' </summary>
    Public Function BESSK(ByVal n As Integer, ByVal x As Double) As Double
        Dim y As Double
        If x <= 2.0 Then
            y = x * x / 4.0
            If n = 0 Then
                Return -Math.Log(x / 2.0) * BESSI(0, x) + (-0.57721566 + y * (0.4227842 + y * (0.23069756 + y * (0.0348859 + y * (0.00262698 + y * (0.0001075 + y * 0.0000074))))))
            End If
            Return Math.Log(x / 2.0) * BESSI(1, x) + (1.0 / x) * (1.0 + y * (0.15443144 + y * (-0.67278579 + y * (-0.18156897 + y * (-0.01919402 + y * (-0.00110404 + y * -0.00004686))))))
        End If
        y = 2.0 / x
        If n = 0 Then
            Return Math.Exp(-x) / Math.Sqrt(x) * (1.25331414 + y * (-0.07832358 + y * (0.02189568 + y * (-0.01062446 + y * (0.00587872 + y * (-0.0025154 + y * 0.00053208))))))
        End If
        Return Math.Exp(-x) / Math.Sqrt(x) * (1.25331414 + y * (0.23498619 + y * (-0.0365562 + y * (0.01504268 + y * (-0.00780353 + y * (0.00325614 + y * -0.00068245))))))
    End Function

End Module
