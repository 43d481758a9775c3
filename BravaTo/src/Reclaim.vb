''' <summary>
''' Rates a finned-tube coil in which superheated refrigerant vapour entering at Trv40 heats air
''' entering at Ta1, and in modes D and H searches for a row count, fin density and circuit count.
''' Each trial fixes the geometry, evaluates vapour properties through theFluid at an average
''' temperature, and gets air-side capacity Qcalc from an effectiveness-NTU relation. Qcalc is
''' compared with a required duty Qreq. After the search, the code optionally sizes the gas
''' connection and then fills the ByRef outputs from the last trial.
''' </summary>
Module Reclaim
    ''' <summary>
    ''' Results return through ByRef arguments, and Rows, fpi, Ncirc and CFM are overwritten by the
    ''' search. The return value is 0, or 4 for an unknown Mode, 7 when ho is zero,
    ''' 18200/18210/18220 as flagged below, or 20000 plus the runtime error number.
    ''' </summary>
    Public Function DesuperReheat(ByRef Mode As String, ByRef TubeOD As Integer, ByRef finSur As String, _
    ByRef fpi As Integer, ByRef Rows As Integer, ByRef FH As Double, ByRef FL As Double, ByRef Ncirc As Integer, _
    ByRef bSameEnd As Boolean, ByRef IFF As Double, ByRef OFF As Double, ByRef Sr As Double, ByRef Sf As Double, _
    ByRef Dot As Double, ByRef dit As Double, ByRef RBE As Double, ByRef Kt As Double, ByRef Yf As Double, _
    ByRef Kf As Double, ByRef CFM As Double, _
    ByRef Ta1 As Double, ByRef theFluid As clsNISTFluid, ByRef Trv40 As Double, ByRef Tcond As Double, _
    ByRef ConnTube As String, _
    ByRef LDB As Double, ByRef Qcoil As Double, ByRef APD As Double, ByRef DelPrcds As Double, _
   ByRef Trq20 As Double, ByRef GLIDEi As Double, ByRef Ntsc As Integer, ByRef Qsub As Double, ByRef Ncsc As Double, _
   ByRef DelPrsc As Double, ByRef Trq10 As Double, _
   ByRef Wr As Double, ByRef RTLDS As Double, _
   ByRef strcolConnHGList As Collection, ByRef dblcolConnHGFPM As Collection, ByRef dblcolConnHGDelT As Collection, _
   ByRef dblcolConnHGDelP As Collection) As Integer
        Dim CircLen, DelPperFt, Tout, Tsurf As Double
        Dim fValid_Cir As Boolean
        Dim feOut1, FinEff, feOut3, feOut4, feOut5, feOut6, conv1, conv2 As Double
        Dim Ain, Atot, Atube, FinRatio, Afin, AreaRatio, Ao, ho, Wc, hoEff, Hsat, Hin As Double
        Dim CoilLength As Integer
        Dim Nct, DelP, etaf, Ro, ReD, Rres, Tsat, CFMc, Vel, WrCirc, Gr As Double
        Dim n_ret_bend_same_end, i As Integer
        Dim pctAdd, CoilDepth, Arows, rho_o, mu_o, Pco, Tavea, Rhovt, RL, TaveNew, Tave, CpV, RhoV, MuV, CondV, hi, Pr, Rratio, Qreq, DelTmax, Cratio, NTU, DelTa, Qcalc, DelTr As Double
        Dim iter As Integer
        Dim fDamp_Small As Boolean
        Dim minRows As Integer


        ' Only mode D reads thick, as an offset added to Tcond in the surface-temperature
        ' equation; H and C take the fDamp_Small branch instead.
        Dim thick As Double = 5.0#


        Select Case Mode
            Case "D" : fDamp_Small = False : fValid_Cir = False
            Case "H" : fDamp_Small = True
            Case "C" : fDamp_Small = True : fValid_Cir = True
                thick = 0.0#
            Case Else : Return 4
        End Select


        '------Inialise Variables--------------------------------------------------------------
        Dim iErr As Integer = 0
        ' The -1 presets are what a caller sees after return 7 or a trapped error; an unknown Mode
        ' returns before this point.
        LDB = -1.0#
        Qcoil = -1.0#
        APD = -1.0#
        DelPrcds = -1.0#
        Trq20 = -1.0#
        GLIDEi = -1.0#
        Ntsc = -1
        Qsub = -1.0#
        Ncsc = -1.0#
        DelPrsc = -1.0#
        Trq10 = -1.0#
        RTLDS = -1.0#

        On Error GoTo ErrorHandler

        n_ret_bend_same_end = 0
        If bSameEnd Then
            n_ret_bend_same_end = 1
        End If


        '--- Coil Face Area (sq.ft)
        Ao = FH * FL / 144.0#

        '--- Face Velocity (ft/min)
        CFMc = CFM / Ao

        Pco = theFluid.VaporSatPressure(Tcond)
        Tavea = 0.5 * (Trv40 + Tcond)

        Rhovt = theFluid.SuperheatedDensity(Tavea, Pco)

        RL = Wr * 4.0# * 144.0# / (294052.82399999996 * dit ^ 2.0# * Rhovt)

        ' Mode C rates the caller's Rows and fpi exactly: the loop adds one row and one fin before
        ' the inner loop removes the fin again. Modes D and H restart from zero rows and 15 fpi.
        If fValid_Cir Then
            Rows -= 1
        Else
            Rows = 0
            fpi = 15
        End If

        Qcalc = 0.0#
        Qreq = 1.0#
        minRows = 1

        ' In D and H, a row is added only while fpi is still 14 or more, meaning the first fin
        ' density tried fell short, up to a sixth row. Mode C passes once.
        While (Qcalc < Qreq And fpi >= 14 And Rows < 6) Or fValid_Cir
            Rows += 1
            Nct = FH / Sf
            CoilLength = CInt(Rows * Nct)
            Ntsc = 0
            ' With Ntsc always 0 here, Wc equals Ao, so the CFM scaling below leaves CFM
            ' unchanged.
            Wc = Ao * (CoilLength - Ntsc) / CoilLength
            If fValid_Cir Then
                fpi += 1
            Else
                Globals_Calcs.numCirOptions = GlobalSubs.ValidCircuitOptions(CoilLength, Globals_Calcs.NcircArray, n_ret_bend_same_end, 0) ' Valid possible Number of circuits due to even number of passes so headers are on same end
                Ncirc = 0
                ' The last entry in array order that exceeds RL wins. If none exceeds it, Ncirc
                ' stays 0 and this row count is skipped.
                For i = 1 To Globals_Calcs.numCirOptions
                    If Globals_Calcs.NcircArray(i) > RL Then
                        Ncirc = Globals_Calcs.NcircArray(i)
                    End If
                Next i
                fpi = 15
            End If

            If Ncirc <> 0 Then
                CFM = CFM * Wc / Ao

                Qcalc = 1.0# : Qreq = 0.0#

                ' Fin density steps down from 14 toward 6 while capacity still exceeds the
                ' requirement. The loop stops at the first fpi whose Qcalc no longer exceeds Qreq.
                While fpi > 6 And Qcalc > Qreq

                    fpi -= 1

                    ' For example, 24 tubes on 4 circuits with FL 48 in and RBE 0.5 give 6 × (4 +
                    ' 0.5) − 0.5 = 26.5 as the circuit length.
                    CircLen = (CoilLength - Ntsc) / Ncirc * (FL / 12.0# + RBE) - RBE
                    Afin = 2 * fpi * (Sr - 3.14159 * (Dot + 2.0# * Yf) ^ 2.0# / (4.0# * Sf))
                    Atube = 3.14159 * (Dot + 2.0# * Yf) / Sf * (1.0# - fpi * Yf)
                    Atot = Afin + Atube
                    FinRatio = Afin / Atot
                    Ain = 3.14159 * dit / Sf
                    AreaRatio = Atot / Ain

                    ' Inverting back whenever the result falls below 1 makes ho the larger of
                    ' CalcHT's value and its reciprocal.
                    ho = 1.0# / FinTubeCalcs.CalcHT(TubeOD, finSur, fpi, Rows, CFMc, True)
                    If ho < 1.0# Then
                        ho = 1.0# / ho
                    End If
                    If ho = 0.0# Then
                        Return 7
                    End If

                    pctAdd = 0.0#
                    CoilDepth = Rows * Sr * (1.0# + pctAdd / 100.0#)
                    Rres = 1.0# / ho
                    Arows = Ao * Rows
                    FinTubeCalcs.Calc_FinEff(Dot, dit, FH, CoilLength, Yf, Rres, Kf, Atot * Arows, Afin * Arows, Kt, CoilDepth, Atube * Arows, AreaRatio, feOut1, FinEff, feOut3, feOut4, feOut5, feOut6)
                    etaf = FinEff
                    hoEff = (1.0# - FinRatio * (1.0# - etaf)) * ho
                    Ro = 1.0# / hoEff
                    ' Rres first carried the air-side resistance into Calc_FinEff and is now
                    ' reused for the tube-wall conduction term.
                    Rres = AreaRatio * dit / (24.0# * Kt) * Math.Log(Dot / dit)

                    WrCirc = Wr / Ncirc
                    Gr = 144.0# * WrCirc / (0.7853975 * dit ^ 2.0#)

                    Tsat = Tcond
                    Tave = Trv40
                    Pco = theFluid.VaporSatPressure(Tcond)
                    Tave = (Trv40 + Tsat) / 2.0#
                    TaveNew = 1.0#
                    iter = 1

                    ' TaveNew starts at 1 to force entry. The loop then repeats until TaveNew is
                    ' within ±0.5 % of Tave. In H and C modes the two are set equal, so exactly
                    ' one pass runs.
                    While TaveNew / Tave < 0.995 Or TaveNew / Tave > 1.005
                        RhoV = theFluid.SuperheatedDensity(Tave, Pco)
                        CondV = theFluid.SuperheatedConductivity(Tave, Pco)
                        CpV = theFluid.SuperheatedSpecificHeat(Tave, Pco)
                        MuV = theFluid.SuperheatedViscosity(Tave, Pco)

                        Vel = 0.05092962480782024 / (RhoV * dit ^ 2.0#) * WrCirc
                        ReD = 3600.0# * RhoV * Vel * dit / (12.0# * MuV)

                        DelPperFt = GlobalSubs.CalcTubesideFluidFrictionFactor(ReD) / (dit / 12.0#) * (RhoV * Vel ^ 2.0#) / 9264.960000000001

                        Pr = CpV * MuV / CondV
                        hi = 0.023 * CondV / (dit / 12.0#) * Pr ^ 0.4 * ReD ^ 0.8

                        ' H and C require removing all superheat, from inlet enthalpy down to
                        ' saturated vapour. D instead derives a surface temperature Tsurf from the
                        ' resistance ratio and asks for the sensible drop from Trv40 to Tsurf.
                        If fDamp_Small Then
                            Hin = theFluid.SuperheatedEnthalpy(Trv40, Pco)
                            Hsat = theFluid.VaporEnthalpy(Tsat)
                            Qreq = Wr * (Hin - Hsat)
                            Cratio = 1.0935 * CFMc * Wc / (Wr * (Hin - Hsat) / (Trv40 - Tcond))
                        Else
                            Rratio = (Ro + Rres) / (AreaRatio / hi)
                            Tsurf = ((Tcond + thick) * (1.0# + Rratio) - Ta1) / Rratio
                            Qreq = Wr * CpV * (Trv40 - Tsurf)
                            Cratio = 1.0935 * CFMc * Wc / (Wr * CpV)
                        End If

                        Dim Uo As Double = Atot / (Ro + Rres + OFF + AreaRatio * (1.0# / hi + IFF))
                        DelTmax = Trv40 - Ta1
                        NTU = Uo * Rows / (1.0935 * CFMc)
                        ' This is the crossflow effectiveness with Cratio as air capacity over
                        ' refrigerant capacity. Multiplying by DelTmax gives the air temperature
                        ' rise, and multiplying that by Cratio gives the refrigerant drop DelTr.
                        DelTa = (1.0# - 2.718281828 ^ (-Cratio * (1.0# - 2.718281828 ^ (-NTU)))) / Cratio * DelTmax
                        Qcalc = 1.0935 * CFMc * Wc * DelTa
                        DelTr = DelTa * Cratio
                        Tout = Trv40 - DelTr

                        If fDamp_Small Then
                            Tave = Tout
                            TaveNew = Tave
                        Else
                            TaveNew = Trv40 - DelTr / 2.0#
                            GlobalSubs.Converge(Tave, TaveNew, conv1, conv2, iter, 0.001, 0.05)
                        End If
                    End While

                    ' Mode C stops after rating the single given geometry.
                    If fValid_Cir Then
                        Exit While
                    End If
                End While
            ElseIf Rows = minRows Then
                ' Raising minRows only while the failing row count equals it makes minRows the
                ' smallest row count that had a circuit option, which the 18220 test relies on.
                minRows += 1
            End If

            If fValid_Cir Then
                Exit While
            End If
        End While

        ' 18200 means the surface temperature has reached the inlet gas temperature. 18210 and
        ' 18220 mean even the smallest coil searched still exceeds the requirement. With no
        ' circuit option above RL for any row count nothing was rated: 18200 in mode D, 18220 in H.
        If fDamp_Small = False Then
            If Tsurf >= Trv40 Then
                iErr = 18200
            End If
            If Qcalc > Qreq And Rows = 1 And fpi = 6 Then
                iErr = 18210
            End If
        Else
            If fValid_Cir = False Then
                If Qcalc > Qreq And Rows = minRows And fpi = 6 Then
                    iErr = 18220
                End If
            End If
        End If
        If Qcalc = 0.0# Then iErr = If(fDamp_Small, 18220, 18200)

        '************ Connection Sizing Calcs
        If Trim(ConnTube) <> "" Then

            '*** Tempratature OK so size gas line
            rho_o = theFluid.SuperheatedDensity(Trv40, Pco)
            ' Gas properties for the connection are taken at the inlet temperature and the Pco
            ' from the last trial.
            mu_o = theFluid.SuperheatedViscosity(Trv40, Pco)

            Call ConnSize(strcolConnHGList, dblcolConnHGFPM, dblcolConnHGDelT, dblcolConnHGDelP, theFluid, ConnTube, _
                       Wr, 2, Trv40, Pco, rho_o, mu_o, 4000.0#, 1.5, 1000.0#)

        End If

        Qcoil = Qcalc
        ' DelPperFt and CircLen both come from the final inner pass, so the pressure drop matches
        ' the reported geometry.
        DelP = DelPperFt * CircLen
        DelPrcds = DelP

        APD = FinTubeCalcs.CalcAPD(TubeOD, finSur, fpi, Rows, CFMc, 0.0#)


        '*** Design Summary Calcs
        LDB = Ta1 + (Qcalc) / (CFM * 4.5 * 0.243)
        ' Tout is the refrigerant outlet temperature of the final pass: Trv40 minus DelTr.
        RTLDS = Tout


        DesuperReheat = iErr

        Exit Function

ErrorHandler:
        ' Returning 20000 plus the error number keeps trapped runtime errors distinct from the 4,
        ' 7 and 182xx codes.
        Return 20000 + Err.Number

    End Function

End Module
