' Rates and selects steam heating coils. Property setters store the geometry, air and steam inputs
' and set a stale flag. While that flag is set, each Get function reruns SetSCFM and then
' GetCapacity before it returns a cached result. GetCapacity builds surface areas and air-side and
' metal resistances, with GetMetalThermalResistance supplying the metal part, and then leaves one
' bank's capacity, leaving temperature, condensate rate and pressure drop. Selection searches rows
' and fins per inch by calling GetLDB and GetQT repeatedly, and ValidARIRange collects range
' checks into a certification level and message. Option Compare Text makes the = and <> string
' tests and string Select Case matches here case-insensitive.
Option Compare Text

Imports System.Math

Public Class STCoil
    ''' <summary>
    ''' Set by every setter and by Selection when it changes rows or FPI directly, and cleared only
    ''' at the end of GetCapacity; while it is True, each Get function recomputes before returning.
    ''' </summary>
    Private bolChangedFlag As Boolean

    ''' <summary>
    ''' Set by Selection when no duty target is given or no row and FPI combination within its
    ''' limits meets the target.
    ''' </summary>
    Private bolSelectionError As Boolean
    ''' <summary>
    ''' When True, SetSCFM converts actual airflow to standard airflow using the barometric pressure
    ''' and entering air temperature; otherwise the per-bank CFM is used unchanged.
    ''' </summary>
    Private bolCalcSCFM As Boolean
    ''' <summary>
    ''' Enables the 5 psig steam floor for entering air at or below 32 and the fin-height based
    ''' connection counts in GetConnectionQty.
    ''' </summary>
    Private bolProgramLimits As Boolean
    ''' <summary>
    ''' Result of the last duty test made in Selection; True means the current rows and FPI meet
    ''' every target that was given.
    ''' </summary>
    Private bolCoilDoesDuty As Boolean

    'Configuration error flag
    Private bolConfigurationError As Boolean
    Private intNumberOfCircuits As Short
    ''' <summary>
    ''' Bank count: SetSCFM divides the total airflow by it, and the totals for capacity, condensate
    ''' and SCFM are multiplied by it, so zero gives non-finite results.
    ''' </summary>
    Private intNumberOfBanks As Short
    Private intTubesLeft As Short

    Private intRows As Short
    Private intFPI As Short
    ''' <summary>
    ''' Filled by GetConnectionQty; GetConnectionSize divides the condensate rate by these counts
    ''' and may double the supply count.
    ''' </summary>
    Private intNumSupplyConnections, intNumReturnConnections As Short

    ''' <summary>
    ''' Count of failed rating-range checks, reset to zero at the start of each ValidARIRange call.
    ''' </summary>
    Private intErrorNum As Short

    'coil geometry
    Private dblRmD As Double 'Rated Metal Thermal Resistance
    ''' <summary>
    ''' sngBPHG holds barometric pressure as entered in inches of mercury, sngBP the same pressure
    ''' in psia, and sngSCFM the standard airflow through one bank.
    ''' </summary>
    Private sngBPHG, sngBP, sngSCFM As Single
    ''' <summary>
    ''' sngCFMProvided is the total airflow as set, and sngCFM is the share through one bank.
    ''' </summary>
    Private sngCFM, sngCFMProvided, sngEDB As Single
    ''' <summary>
    ''' GetCapacity rounds the fin height down to a whole number of tube spacings and writes it
    ''' back, so later reads see the rounded height.
    ''' </summary>
    Private sngFinHeight, sngFinLength As Single
    Private sngStdFaceVelocity As Single 'Standard Face Velocity
    Private sngFaceArea As Single
    Private sngActFaceVelocity As Single 'Actual Face Velocity
    Private sngFinThickness, sngTubeWallThickness, sngCircuitRatio As Single
    Private sngSupplyConnectSize, sngReturnConnectSize As Single
    Private sngAirsidePD As Single
    ''' <summary>
    ''' Spacing and outside diameter are set by GetCapacity from the tube diameter; sngNumHolesPer12
    ''' is the number of tubes in 12 inches of fin height, for example 8 at 1.5 inch spacing.
    ''' </summary>
    Private sngTubeSpacingH, sngTubeSpacing, sngNumHolesPer12 As Single
    Private sngTubeOD, sngTubeID As Single
    Private sngAreaSecondary, sngAreaPrimary As Single
    ''' <summary>
    ''' Total outside surface, the sum of the secondary (fin) and primary (tube) areas on the same
    ''' basis.
    ''' </summary>
    Private sngA0OverAfNr As Single
    Private sngKb, sngAreaInternal As Single
    Private sngSurfaceRatio As Single
    Private sngKf As Single
    Private sngRaDX As Single
    Private sngOverallThermalResistance_R As Single
    ''' <summary>
    ''' Series coefficients used by GetMetalThermalResistance; the loop writes at most index 53,
    ''' reached when its counter hits 50.
    ''' </summary>
    Private a(53), b(53) As Single

    ''' <summary>
    ''' sngCalcQs is the capacity of one bank and sngCalcTotalQt is that value multiplied by the
    ''' bank count.
    ''' </summary>
    Private sngCalcQs, sngDesiredQs, sngCalcTotalQt As Single
    Private sngDesiredLDB, sngCalcLDB As Single

    Private strFinMaterial, strCoilType, strTubeDia, strHandText, strFinType, strManufacturer As String
    Private strSelectionNotice, strARIError, strARICertMessage, strConfigurationErrorDescription As String
    'this variable will be filled with a message if the input steam pressure was adjusted due to bolProgramLimits
    Private strSteamPressureNotice As String
    Private sngSteamTemp As Single

    ''' <summary>
    ''' sngPV1Gage is the supply steam gage pressure, which GetCapacity may cap or raise;
    ''' sngSteamCondRate is the condensate rate summed over all banks.
    ''' </summary>
    Private sngPV1Gage, sngSteamCondRate As Single
    Private tubeWallSurfaceTemp As Single
    ''' <summary>
    ''' Entering air at or below this temperature triggers the 5 psig steam floor when program
    ''' limits are on.
    ''' </summary>
    Private Const AriMinTubeWallSurfaceTemp As Single = 32.0!
    ''' <summary>
    ''' Lowest FPI that Selection will step down to: 6 for 5/8 tube and 5 for any other diameter.
    ''' </summary>
    Private Const cstMin58FPI As Short = 6
    Private Const cstMin118FPI As Short = 5
    'ARI Constants
    Private Const cstSTMARIminEDB As Short = -20
    Private Const cstSTMARImaxEDB As Short = 100
    Private Const cstSTMARIminSTMP As Short = 2
    Private Const cstSTMARImaxSTMP As Short = 250
    Private Const cstSTMARIminFV As Short = 100
    Private Const cstSTMARImaxFV As Short = 1500

    ''' <summary>
    ''' One of these three messages is stored in strARICertMessage by ValidARIRange, according to
    ''' the level it returns.
    ''' </summary>
    Const ARICertified As String = "Certified in accordance with the AHRI Forced-Circulation " +
        "Air-Cooling and Air-Heating Coils Certification Program which is based on AHRI Standard 410 " +
        "within the Range of Standard Rating Conditions listed in Table 1 of the Standard.  Certified units " +
        "may be found in the AHRI Directory at www.ahridirectory.org."

    Const ARICompliance As String = "Coil is outside the scope of AHRI Standard 410."

    Const ARINotCertified As String = "Coil is NOT certified by AHRI"

    ''' <summary>
    ''' When True and no range check fails, ValidARIRange returns NotCertified instead of Certified.
    ''' </summary>
    Public bolHighTemp As Boolean = False
    ''' <summary>
    ''' Computes dblRmD as fin resistance plus tube wall resistance. GetCapacity must first set the
    ''' tube geometry, sngRaDX, sngKf, sngKb and the areas, because this reads all of them. The fin
    ''' factor Xo is the ratio of two running series sums, extended term by term until two
    ''' successive ratios differ by at most 0.0001 or until 50 terms have been added.
    ''' </summary>
    Private Sub GetMetalThermalResistance()
        'Returns rated metal thermal resistance (R m D)
        'See Equation 6-23 on page 144 of Selecting HVAC Coils-A Methodical Approach

        Dim XD, LD, ALTF, PS, PD, XT, AD As Single
        Dim FOvLD, Eff As Single
        Dim AALTF, Summation, BXo, Xo As Double
        Dim FinEff, FinResist, TubeResist As Double
        Dim Counter, LastTerm As Short

        ' Radius of a circular fin whose area equals the fin area per tube (12 times the hex
        ' spacing, divided by the tubes per 12 inches); for 5/8 tube, sqrt(12*1.299/(3.1416*8)) is
        ' about 0.788 inch.
        FOvLD = CSng(Sqrt((12 * sngTubeSpacingH) /
                                               (3.1416 * sngNumHolesPer12)))
        ' Fin root radius, taken as half the tube OD plus twice the fin thickness; for 0.652 OD
        ' with 0.008 fin this is 0.334 inch.
        XD = (sngTubeOD + 2 * sngFinThickness) / 2
        Eff = 0.0001

        ' Radii and fin thickness are converted from inches to feet so they match the units of the
        ' film coefficient and conductivity.
        LD = FOvLD / 12
        PD = XD / 12
        PS = (sngFinThickness) / 12
        ' The air film coefficient is the reciprocal of the air-side resistance, so sngRaDX must
        ' be nonzero.
        AD = 1 / sngRaDX

        ' Fin parameter: fin height times sqrt(2h/(k*t)); if sngKf is still zero because the fin
        ' material was not recognised, this divides by zero.
        ALTF = CSng((LD - PD) * Sqrt(2 * AD / (sngKf * PS)))
        ' Outer-to-root radius ratio; the recurrence divides by XT - 1, so the outer radius must
        ' exceed the root radius.
        XT = LD / PD
        ' The first estimate of the ratio comes from the first two series terms, so the
        ' convergence test inside the loop has a previous value to compare against.
        AALTF = 1 + ALTF * ALTF * (XT + 3) / (12 * (XT + 1))
        Summation = 1 + (1 / 2) * (ALTF ^ 2)
        BXo = AALTF / Summation

        'alpha_sub_zero is zero in the Adams equation for N=2 (ie a sub 0 = 0)
        a(1) = 1 : a(2) = 0 : a(3) = 0.5 * (ALTF ^ 2)

        ' Each new coefficient uses the three before it, which is why a(1) to a(3) are seeded
        ' before the loop.
        For Counter = 1 To 50

            'a(n) is stored as a(n+3), where n = Counter, so that the
            'counter can start at 1
            a(Counter + 3) = (a(Counter + 2) * (Counter + 1) ^ 2 + a(Counter + 1) * XT * ALTF * ALTF / (XT - 1) -
                a(Counter) * ALTF * ALTF) / (XT * (Counter + 2) * (Counter + 1) / (XT - 1))
            b(Counter + 3) = (2 / (XT + 1)) * (XT / (Counter + 3) - (XT - 1) / (Counter + 4))

            AALTF = AALTF + a(Counter + 3) * b(Counter + 3)
            Summation = Summation + a(Counter + 3)
            Xo = AALTF / Summation
            LastTerm = CShort(Counter + 3)
            ' If 50 terms pass without meeting the tolerance, the loop ends normally and Xo keeps
            ' the last estimate.
            If Abs(Xo - BXo) <= Eff Then GoTo 90
            BXo = Xo
        Next

90:     FinEff = (Xo * sngAreaSecondary + sngAreaPrimary) / sngA0OverAfNr
        ' Converts the efficiency loss into an added resistance, (1 - eff) / eff divided by the
        ' air film coefficient.
        FinResist = (1 - FinEff) / FinEff * 1 / AD
        ' Cylindrical wall conduction ID*ln(OD/ID)/(2k), with the inch diameter turned into feet
        ' (hence 24), scaled by the outside-to-inside area ratio.
        TubeResist = sngSurfaceRatio * sngTubeID * Log(sngTubeOD / sngTubeID) / (24 * sngKb)    'agrees excel to 6 sig figs
        dblRmD = FinResist + TubeResist
    End Sub

    ''' <summary>
    ''' Rates one bank from the stored inputs and from the per-bank SCFM that SetSCFM must set
    ''' first. It stores the leaving temperature, capacities, condensate rate, pressure drop and
    ''' steam temperature, then clears bolChangedFlag so the Get functions stop recomputing.
    ''' </summary>
    Private Sub GetCapacity()
        Dim AF As Single
        Dim sngOverallR As Single
        Dim dblPV1Abs, dblPV2Abs As Single
        Dim sngSatTemp, sngWallTemp As Single
        Dim X, XT, X2 As Single
        Dim dblTempDiff As Single
        Dim LDB As Single
        Dim CDi, CDei, CF2 As Single
        Dim dblCalcSTempi As Single

        'Set Tube Spacing, Tube OD and Hex Pattern Spacing according to tube dia.
        If strTubeDia = "5/8" Then
            sngTubeSpacing = 1.5
            sngTubeSpacingH = 1.299
            sngTubeOD = 0.652
        Else
            sngTubeSpacing = 3
            sngTubeSpacingH = 2.6
            sngTubeOD = 1.152
        End If
        'Do not allow fractional fin heights, constructed per tube spacing
        Dim lTubeCount As Short
        ' Int truncates; for example, a 40 inch height at 1.5 spacing gives 26 tubes and a 39 inch
        ' height. A height below one spacing gives zero tubes and zero face area.
        lTubeCount = CShort(Int(sngFinHeight / sngTubeSpacing))
        sngFinHeight = lTubeCount * sngTubeSpacing

        ' For example, 8 at 1.5 inch spacing and 4 at 3 inch spacing.
        sngNumHolesPer12 = 12.0! / sngTubeSpacing

        ' Face area in square feet; for example, 39 by 60 inches gives 16.25.
        AF = sngFinHeight * sngFinLength / 144

        ' The supply pressure is capped at the top of the rating range, 250 psig.
        If sngPV1Gage > cstSTMARImaxSTMP Then sngPV1Gage = cstSTMARImaxSTMP
        ' The notice is reset to "-" unless the pressure is already exactly 5 under the cold-air
        ' condition. An earlier run overwrote the pressure with 5, so this keeps its notice when
        ' the method runs again.
        If Not (sngPV1Gage = 5 And sngEDB <= AriMinTubeWallSurfaceTemp And bolProgramLimits) Then strSteamPressureNotice = "-"
        If sngPV1Gage < 5 And sngEDB <= AriMinTubeWallSurfaceTemp And bolProgramLimits Then
            sngPV1Gage = 5
            strSteamPressureNotice = "EDB <= 32F, Steam Pressure set to minimum of 5 psig."
        End If

        ' Adding 14.7 converts gage pressure to absolute; the wall-side pressure is taken 0.75 psi
        ' lower.
        dblPV1Abs = sngPV1Gage + 14.7
        dblPV2Abs = sngPV1Gage + 14.7 - 0.75
        ' Three power-law fits of saturation temperature, split at 114.7 and 214.7 psia; the band
        ' is chosen from the supply pressure alone, and the wall side uses the same fit. For 5
        ' psig, 115.6938*19.7^0.2263 is about 227 F.
        If dblPV1Abs <= 114.7 Then
            sngSatTemp = CSng(115.6938 * dblPV1Abs ^ 0.2263)
            sngWallTemp = CSng(115.6938 * dblPV2Abs ^ 0.2263)
        ElseIf dblPV1Abs > 114.7 And dblPV1Abs <= 214.7 Then
            sngSatTemp = CSng(119.1565 * dblPV1Abs ^ 0.2198)
            sngWallTemp = CSng(119.1565 * dblPV2Abs ^ 0.2198)
        ElseIf dblPV1Abs > 214.7 Then
            sngSatTemp = CSng(119.0122 * dblPV1Abs ^ 0.22)
            sngWallTemp = CSng(119.0122 * dblPV2Abs ^ 0.22)
        End If

        Dim dblSteamTempAvg As Single
        ' The steam-side temperature used for capacity is the mean of the supply and wall
        ' saturation temperatures.
        dblSteamTempAvg = (sngSatTemp + sngWallTemp) / 2

        sngTubeID = sngTubeOD - (2 * sngTubeWallThickness)
        ' Standard face velocity drives the air-side resistance and pressure-drop fits, while the
        ' actual face velocity is what CheckFaceVelocity tests.
        sngStdFaceVelocity = sngSCFM / AF
        sngActFaceVelocity = sngCFM / AF

        Dim dblTempCalc As Single
        sngAreaSecondary = CSng(intFPI * (12 * sngTubeSpacingH / 72 - sngNumHolesPer12 * (sngTubeOD + 2 * sngFinThickness) ^ 2 / 91.68) * 12)
        ' Clear gap between fins in inches; for example, at 10 FPI with 0.008 fin, (1 - 0.08)/10 =
        ' 0.092.
        dblTempCalc = (1 - sngFinThickness * CSng(intFPI)) / CSng(intFPI)
        sngAreaPrimary = (sngNumHolesPer12 * sngTubeOD * 12.0! - sngNumHolesPer12 * 12.0! * intFPI * _
                          sngFinThickness * (sngTubeOD - 2 * dblTempCalc)) / 45.84
        Dim sngAreaInt As Single
        ' Inside tube surface on the same basis as the outside areas, used only to form the
        ' surface ratio.
        sngAreaInt = (sngTubeID * sngNumHolesPer12 * 12.0!) / 45.84
        sngA0OverAfNr = sngAreaSecondary + sngAreaPrimary
        ' The outside-to-inside area ratio scales both the tube wall resistance and the steam-side
        ' term in the overall resistance.
        sngSurfaceRatio = sngA0OverAfNr / sngAreaInt

        Dim dblRaDX_C1, dblRaDX_C2, dblRaDX_C3 As Single
        If strTubeDia = "5/8" Then
            ' The air-side resistance is interpolated linearly in FPI between two curve fits. The
            ' 5/8 fits are anchored at 8 and 14 FPI (so divided by 6) and the others at 6 and 14
            ' FPI (divided by 8); an FPI outside that span extrapolates.
            dblRaDX_C1 = 0.20989 * (100 / sngStdFaceVelocity) ^ 0.5012901
            dblRaDX_C3 = 0.18794 * (100 / sngStdFaceVelocity) ^ 0.4471
            sngRaDX = dblRaDX_C1 + (dblRaDX_C3 - dblRaDX_C1) * (intFPI - 8) / 6
        Else
            dblRaDX_C2 = 0.29194 * (100 / sngStdFaceVelocity) ^ 0.65037
            dblRaDX_C3 = 0.2085 * (100 / sngStdFaceVelocity) ^ 0.57464
            sngRaDX = dblRaDX_C2 + (dblRaDX_C3 - dblRaDX_C2) * (intFPI - 6) / 8
            sngRaDX = 1.04 * sngRaDX
        End If

        ' A fin material other than AL or CU leaves sngKf at whatever value it already had.
        Select Case UCase(strFinMaterial)
            Case "AL"
                sngKf = 128.3
            Case "CU"
                sngKf = 226
        End Select

        ' The tube wall conductivity is fixed and does not depend on the fin material.
        sngKb = 226
        GetMetalThermalResistance()
        ' Overall resistance is the air-side resistance, plus a steam-side term scaled by the
        ' surface ratio, plus the metal resistance.
        sngOverallR = CSng(sngRaDX + sngSurfaceRatio / 2000 + dblRmD)

        'dimensionless
        X = sngA0OverAfNr * AF * CSng(intRows) / (1.085 * sngSCFM * sngOverallR)

        'agrees excel to 6 sig figs
        XT = CSng(1 - Exp(-X))

        dblTempDiff = dblSteamTempAvg - sngEDB
        ' Capacity is 1.085 * SCFM * (1 - e^-X) * temperature difference; for example, 5000 SCFM,
        ' 0.5 and 227 F give about 615,700.
        sngCalcQs = CSng((1.085 * sngSCFM * XT * dblTempDiff))

        'use coil surface temp for h<sub>fg</sub> value
        Dim dblhfg As Single
        ' Latent heat is taken from a fifth-order polynomial in the supply gage pressure.
        dblhfg = CSng(969.8749 - 1.871414 * sngPV1Gage +
                                0.02022419 * sngPV1Gage ^ 2 - 0.0001577199 *
                                sngPV1Gage ^ 3 + 0.0000006234473 * sngPV1Gage ^ 4 -
                                0.0000000009383849 * sngPV1Gage ^ 5)
        ' Condensate load per tube per row; lTubeCount must be nonzero here.
        CDi = sngCalcQs / (dblhfg * lTubeCount * intRows)

        Dim CDe0, Ca, Cb, dblRaDX_CF, Cn, Cq As Single
        ' Coefficients of a fifth-order pressure polynomial for the per-tube condensate limit, one
        ' set for each tube family.
        If strTubeDia = "5/8" Then
            CDe0 = 5.167687
            Cb = 4.9698
            Ca = -0.1022787
            dblRaDX_CF = 1.086522E-03
            Cn = -5.189086E-06
            Cq = 9.196103E-09
        Else
            CDe0 = 45.51122
            Cb = 8.585796
            Ca = -0.154599
            dblRaDX_CF = 0.001503854
            Cn = -6.670977E-06
            Cq = 1.105836E-08
        End If

        CDei = CSng(CDe0 + (Cb * sngPV1Gage) + (Ca * sngPV1Gage ^ 2) + (dblRaDX_CF * sngPV1Gage ^ 3) + (Cn * sngPV1Gage ^ 4) +
                    (Cq * sngPV1Gage ^ 5))

        ' Below the limit there is no derate; otherwise capacity drops by 5.5% of the load ratio.
        ' For example, a load twice the limit gives 0.89.
        If CDei > CDi Then
            CF2 = 1.0
        Else
            CF2 = CSng(1.0 - 0.055 * (CDi / CDei))
        End If

        sngCalcQs = sngCalcQs * CF2

        ' This condensate value is recomputed after the later capacity adjustments, so this one is
        ' not the one stored.
        X2 = sngCalcQs / dblhfg

        ' Leaving temperature follows from capacity: the rise is Qs / (1.085 * SCFM).
        LDB = CSng(sngEDB + sngCalcQs / (sngSCFM * 1.085))

        'calculate average bank temp
        Dim dblAvgBankTemp As Single
        dblAvgBankTemp = (LDB + sngEDB) / 2
        ' For fins that are not CU, with a mean air temperature of at least 150, capacity is
        ' divided by a cubic factor. Because the factor is floored at 1, this step never raises
        ' capacity.
        If dblAvgBankTemp >= 150 _
                And strFinMaterial <> "CU" Then
            dblCalcSTempi = CSng(0.6722298 + 0.00357687 * dblAvgBankTemp - 0.00001138049 * dblAvgBankTemp ^ 2 +
                              0.00000001403761 * dblAvgBankTemp ^ 3)
            If dblCalcSTempi < 1 Then dblCalcSTempi = 1
            sngCalcQs = sngCalcQs / dblCalcSTempi
            LDB = CSng(sngEDB + sngCalcQs / (sngSCFM * 1.085))
        End If

        Dim dblRaDX_C5, dblRaDX_C8, dblRaDX_C6, dblRef As Single

        ' Air pressure drop per row uses the same FPI interpolation scheme as the air-side
        ' resistance, with its own curve fits.
        If strTubeDia = "5/8" Then
            dblRaDX_C5 = 0.00553 * (sngStdFaceVelocity / 100) ^ 1.6539
            dblRef = 0.00885 * (sngStdFaceVelocity / 100) ^ 1.66349
            dblRaDX_C6 = dblRaDX_C5 + ((dblRef - dblRaDX_C5) * (intFPI - 8) / 6)
        Else
            dblRaDX_C8 = 0.00554 * (sngStdFaceVelocity / 100) ^ 1.77858
            dblRef = 0.01266 * (sngStdFaceVelocity / 100) ^ 1.69528
            dblRaDX_C6 = dblRaDX_C8 + ((dblRef - dblRaDX_C8) * (intFPI - 6) / 8)
        End If

        'agrees excel to 5 decimal places
        Dim dblRaDX_C4, dblRaDX_C7 As Single
        ' Density correction from the mean air temperature in absolute degrees (460 plus the mean
        ' in F), divided by a fixed reference.
        dblRaDX_C4 = CSng((460 + 0.5 * (sngEDB + LDB)) / 529.9062158720615)
        ' The single-precision 0.008 must match exactly. Thinner fins reduce the drop by 0.5% per
        ' FPI above 6; thicker fins add 1% plus 0.5% per FPI above 6, so 10 FPI gives 1.03.
        If sngFinThickness = 0.008! Then
            'use 8 thousandths base thickness libraries
            dblRaDX_C7 = 1
        ElseIf sngFinThickness < 0.008! Then
            'adjust for fin thickness below the base thickness
            dblRaDX_C7 = CSng(1 - (0.005 * (intFPI - 6)))
        Else
            'adjust for fin thickness above the base thickness
            dblRaDX_C7 = CSng(1.01 + (0.005 * (intFPI - 6)))
        End If

        ' Pressure drop scales linearly with the number of rows.
        sngAirsidePD = dblRaDX_C6 * intRows * dblRaDX_C4 * dblRaDX_C7

        ' For same-end 5/8 coils longer than 35 inches, capacity drops 0.1865% per inch over 35;
        ' at 60 inches, 25 * 0.001865 leaves a factor of about 0.953, and the leaving temperature
        ' is recomputed.
        If strTubeDia = "5/8" And sngFinLength > 35 Then
            Dim strTempHand As String = Trim(UCase(strHandText))
            Select Case strTempHand
                Case "SAME END", "RH SAME END", "LH SAME END"
                    sngCalcQs = CSng(sngCalcQs * (1 - (sngFinLength - 35) * 0.001865))
                    LDB = CSng(sngEDB + sngCalcQs / (sngSCFM * 1.085))
                Case Else
            End Select
        End If

        X2 = sngCalcQs / dblhfg

        ' Leaving temperature and pressure drop stay per bank, since each bank gets its share of
        ' the airflow, while capacity and condensate are multiplied by the bank count.
        sngCalcLDB = LDB
        sngCalcTotalQt = sngCalcQs * intNumberOfBanks
        sngSteamTemp = sngSatTemp
        sngAirsidePD = sngAirsidePD
        sngSteamCondRate = X2 * intNumberOfBanks
        bolChangedFlag = False
    End Sub

    ''' <summary>
    ''' Sets the per-bank actual and standard airflow. It must run before GetCapacity, which divides
    ''' by sngSCFM.
    ''' </summary>
    Private Sub SetSCFM()
        Dim PA As Single
        Dim dblSPV As Single
        '1. SET CFM
        sngCFM = sngCFMProvided / intNumberOfBanks

        '2. SET ACTUAL AIR PRESSURE
        PA = CSng(Volume(sngBP, sngEDB))

        '3. ACTUAL TO STANDARD VOLUME
        dblSPV = 13.353531
        ' With conversion on, SCFM equals per-bank CFM times a fixed specific volume divided by
        ' the actual one, so colder air or higher pressure gives more SCFM than CFM.
        Select Case bolCalcSCFM
            Case True
                sngSCFM = sngCFM * (dblSPV / PA)
            Case False
                sngSCFM = sngCFM
        End Select
    End Sub

    ''' <summary>
    ''' Ideal-gas specific volume of air in cubic feet per pound from psia and F; HR is fixed at
    ''' zero, so the humidity factor is 1 and the arguments are not changed.
    ''' </summary>
    Private Function Volume(ByRef PSia As Single, ByRef DB As Single) As Double
        Dim HR As Double
        HR = 0
        Volume = 1545.32 * (DB + 459.67) * (1 + 1.6078 * HR) / (28.9645 * PSia * 144)
    End Function

    ''' <summary>
    ''' Picks supply and return sizes from the condensate per connection per bank. It needs a prior
    ''' capacity run and GetConnectionQty, and zero counts divide by zero. For example, 2000
    ''' condensate with 1 bank and 2 supplies gives 1000, which selects 2.
    ''' </summary>
    Public Sub GetConnectionSize()
        Dim dblMaxSpacing As Single

        dblMaxSpacing = sngSteamCondRate / (intNumberOfBanks * intNumSupplyConnections)

        'link connection size to tube dia and the supply connection quantity
        If dblMaxSpacing <= 300 And strTubeDia = "5/8" Then
            sngSupplyConnectSize = 1.25
        ElseIf dblMaxSpacing <= 900 Then
            sngSupplyConnectSize = 1.5
        ElseIf dblMaxSpacing <= 1700 Then
            sngSupplyConnectSize = 2
        ElseIf dblMaxSpacing <= 2750 Then
            sngSupplyConnectSize = 2.5
        ElseIf dblMaxSpacing <= 4600 Then
            sngSupplyConnectSize = 3
        Else
            'if max spacing is greater than 4600, use 2.5" and double the number of connections
            intNumSupplyConnections = intNumSupplyConnections * 2
            sngSupplyConnectSize = 2.5
        End If

        ' Return size uses the same rate per return connection, but with only three sizes.
        dblMaxSpacing = sngSteamCondRate / (intNumberOfBanks * intNumReturnConnections)

        If dblMaxSpacing <= 300 And strTubeDia = "5/8" Then
            sngReturnConnectSize = 1.25
        ElseIf dblMaxSpacing <= 2750 Then
            sngReturnConnectSize = 1.5
        Else
            sngReturnConnectSize = 2
        End If
    End Sub

    ''' <summary>
    ''' Sets connection counts from fin height only when program limits are on: above 108 gives
    ''' three, above 54 gives two, otherwise one. For example, a 60 inch height gives two. The
    ''' height is the rounded one only after a capacity run.
    ''' </summary>
    Public Sub GetConnectionQty()
        If strTubeDia = "5/8" Then
            If bolProgramLimits = True Then
                If sngFinHeight > 108 Then
                    intNumSupplyConnections = 3
                    intNumReturnConnections = 3
                ElseIf sngFinHeight > 54 Then
                    intNumSupplyConnections = 2
                    intNumReturnConnections = 2
                Else
                    intNumSupplyConnections = 1
                    intNumReturnConnections = 1
                End If
            Else
                intNumSupplyConnections = 1
                intNumReturnConnections = 1
            End If
        Else
            If bolProgramLimits = True Then
                If sngFinHeight > 108 Then
                    intNumSupplyConnections = 3
                    intNumReturnConnections = 3
                ElseIf sngFinHeight > 54 Then
                    intNumSupplyConnections = 2
                    intNumReturnConnections = 2
                Else
                    intNumSupplyConnections = 1
                    intNumReturnConnections = 1
                End If
                ' For non-5/8 tube, a hand text starting with TYPE NOD doubles the supply count,
                ' or sets it to 2 when limits are off.
                If Left(UCase(strHandText), 8) = "TYPE NOD" Then intNumSupplyConnections *= 2
            Else
                intNumSupplyConnections = 1
                If Left(UCase(strHandText), 8) = "TYPE NOD" Then intNumSupplyConnections = 2
                intNumReturnConnections = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes airflow and capacity unconditionally, whatever the state of bolChangedFlag.
    ''' </summary>
    Public Sub Rating()
        'get scfm
        SetSCFM()

        'get coil capacities; note that ST rating, when configurator is used, returns capacity values for 1 bank
        GetCapacity()
    End Sub

    ''' <summary>
    ''' Searches for the smallest FPI, and then the fewest rows, that meet the leaving-temperature
    ''' and/or capacity targets. It starts from the current rows and FPI and leaves the chosen
    ''' values in intRows and intFPI.
    ''' </summary>
    Public Sub Selection()
        Dim A2 As Short, A3 As Object
        bolSelectionError = False
        strSelectionNotice = ""

        ' At least one positive target is required; when both are given, both must be met.
        If sngDesiredQs <= 0 And sngDesiredLDB <= 0 Then
            strSelectionNotice = "You must enter Total Sensible Heat (TSH) or Leaving Dry Bulb (LDB) to Select a Heating Coil."
            bolSelectionError = True
            Exit Sub
        End If

        A2 = intRows
        A3 = intFPI

        ' Each pass restarts at the original FPI with the current row count, so adding a row never
        ' keeps an FPI reduced on an earlier pass.
        Do
            intRows = A2
            intFPI = A3

            bolCoilDoesDuty = True

            ' GetLDB and GetQT recompute because the flag is set whenever rows or FPI change.
            If GetLDB() < sngDesiredLDB And sngDesiredLDB > 0 Then bolCoilDoesDuty = False
            If sngDesiredQs > 0 And GetQT() < sngDesiredQs Then bolCoilDoesDuty = False

            If bolCoilDoesDuty = True Then
                Do
                    Select Case strTubeDia
                        Case "5/8"
                            ' Stops lowering FPI at the floor for the tube family, keeping the
                            ' current passing value.
                            If intFPI <= cstMin58FPI Then Exit Do
                        Case Else
                            If intFPI <= cstMin118FPI Then Exit Do
                    End Select
                    intFPI = intFPI - 1
                    ' The field is changed directly, bypassing the setter, so the flag is set by
                    ' hand to force a recompute.
                    bolChangedFlag = True

                    bolCoilDoesDuty = True

                    If GetLDB() < sngDesiredLDB And sngDesiredLDB > 0 Then bolCoilDoesDuty = False
                    If sngDesiredQs > 0 And GetQT() < sngDesiredQs Then bolCoilDoesDuty = False

                    ' The first failing FPI is stepped back up by one to the last passing value;
                    ' the flag makes the next Get recompute for it.
                    If bolCoilDoesDuty = False Then
                        intFPI = intFPI + 1
                        bolChangedFlag = True
                        bolCoilDoesDuty = True
                        Exit Do
                    End If
                Loop
            End If

            If bolCoilDoesDuty = True Then Exit Do

            ' 1-1/8 coils never add rows; other diameters stop once two rows fail, so a one-row
            ' start tries one and two rows.
            If strTubeDia = "1-1/8" Or A2 >= 2 Then
                bolSelectionError = True
                Exit Do
            End If

            A2 = A2 + 1
            bolChangedFlag = True

        Loop
    End Sub

    ''' <summary>
    ''' Uses the actual face velocity from the last capacity run; each failing check appends a short
    ''' tag ending in ", ".
    ''' </summary>
    Private Sub CheckFaceVelocity()
        If (sngActFaceVelocity < cstSTMARIminFV Or sngActFaceVelocity > cstSTMARImaxFV) Then
            intErrorNum = CShort(intErrorNum + 1)
            strARIError = String.Concat(strARIError, "FV, ")
        End If
    End Sub
    Private Sub CheckEDB()
        If (sngEDB < cstSTMARIminEDB Or sngEDB > cstSTMARImaxEDB) Then
            intErrorNum = CShort(intErrorNum + 1)
            strARIError = String.Concat(strARIError, "EDB, ")
        End If
    End Sub
    Private Sub CheckSteamPressure()
        If sngPV1Gage < cstSTMARIminSTMP Or sngPV1Gage > cstSTMARImaxSTMP Then
            intErrorNum = CShort(intErrorNum + 1)
            strARIError = String.Concat(strARIError, "STMP, ")
        Else
        End If
    End Sub

    ''' <summary>
    ''' Four-row 5/8 coils count as outside the rating range.
    ''' </summary>
    Private Sub CheckRows()
        If intRows = 4 And strTubeDia = "5/8" Then
            intErrorNum = CShort(intErrorNum + 1)
            strARIError = String.Concat(strARIError, "4 Row STD STEAM Coils, ")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the error count and message on every call. For example, failing face velocity and
    ''' EDB gives "(FV, EDB) falls outside..."; when nothing fails the message is "-".
    ''' </summary>
    Private Function ValidARIRange() As AhriCertificationLevel
        intErrorNum = 0
        strARIError = "("
        CheckFaceVelocity() : CheckEDB() : CheckSteamPressure() : CheckRows() : CheckSmallFHOddTubes()
        CheckForDortatroSurfaces()

        ' Removes the trailing ", " left by the last tag before closing the parenthesis.
        If strARIError <> "(" Then strARIError = Left(strARIError, Len(strARIError) - 2) + ")"
        If strARIError <> "(" Then
            strARIError = String.Concat(strARIError, " falls outside the range of Standard Rating Conditions specified in Table 1 of 'AHRI Standard 410'.")
        Else
            strARIError = "-"
        End If

        ' High temperature matters only when no check fails, and it then clears the error text;
        ' any failed check gives OutsideScope whatever bolHighTemp is.
        If intErrorNum = 0 AndAlso bolHighTemp Then
            strARIError = ""
            strARICertMessage = ARINotCertified
            Return AhriCertificationLevel.NotCertified
        ElseIf intErrorNum > 0 Then
            strARICertMessage = ARICompliance
            Return AhriCertificationLevel.OutsideScope
        Else
            strARICertMessage = ARICertified
            Return AhriCertificationLevel.Certified
        End If
    End Function

    ''' <summary>
    ''' A 3/8 tube counts as a single error and skips the other surface checks. Otherwise the checks
    ''' cover fin thickness, fin type, FPI, and for 5/8 fin length by hand, wall thickness and a 60
    ''' inch height; other diameters have a 54 inch height limit.
    ''' </summary>
    Private Sub CheckForDortatroSurfaces()
        Dim strTempHand As String

        ' The surface checks below apply only to manufacturers other than DORTATRO; the setter
        ' stores the name uppercased.
        If strManufacturer = "DORTATRO" Then Exit Sub
        If strTubeDia = "3/8" Then
            intErrorNum = CShort(intErrorNum + 1)
            strARIError = String.Concat(strARIError, "3/8 tube, ")
        Else
            If sngFinThickness < 0.006 Then
                intErrorNum = CShort(intErrorNum + 1)
                strARIError = String.Concat(strARIError, "Fin Thk<0.006, ")
            End If
            If strFinType = "ENHANCED" Then
                intErrorNum = CShort(intErrorNum + 1)
                strARIError = String.Concat(strARIError, "Louvered Fins, ")
            End If
            If intFPI > 14 Then
                intErrorNum = CShort(intErrorNum + 1)
                strARIError = String.Concat(strARIError, "FPI>14, ")
            End If

            If strTubeDia = "5/8" Then
                strTempHand = Trim(UCase(strHandText))
                Select Case strTempHand
                    Case "SAME END", "RH SAME END", "LH SAME END"
                        If sngFinLength > 108 Then
                            intErrorNum = CShort(intErrorNum + 1)
                            strARIError = String.Concat(strARIError, "FL>108 & Same End, ")
                        End If
                    Case Else
                        If sngFinLength > 144 Then
                            intErrorNum = CShort(intErrorNum + 1)
                            strARIError = String.Concat(strARIError, "FL>144 & Opp End, ")
                        End If
                End Select

                If sngTubeWallThickness < 0.025 Then
                    intErrorNum = CShort(intErrorNum + 1)
                    strARIError = String.Concat(strARIError, "TW<0.025, ")
                End If
                If sngFinHeight > 60 Then
                    intErrorNum = CShort(intErrorNum + 1)
                    strARIError = String.Concat(strARIError, "FH>60, ")
                End If
            Else
                If sngFinHeight > 54 Then
                    intErrorNum = CShort(intErrorNum + 1)
                    strARIError = String.Concat(strARIError, "FH>54, ")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The tube count is the fin height divided by sngTubeSpacing, which GetCapacity sets, so this
    ''' needs a prior capacity run. For example, 28.5 / 1.5 = 19 is odd and is flagged for same-end
    ''' hands.
    ''' </summary>
    Private Sub CheckSmallFHOddTubes()
        Dim strTempHand As String

        '5/8 MANUFACTURING EQUIPMENT DOES NOT PRODUCE ODD # FIN TUBES FOR FIN HEIGHTS UNDER 30"
        If strTubeDia = "5/8" And sngFinHeight <= 30 And (sngFinHeight / sngTubeSpacing) Mod 2 > 0 Then
            strTempHand = Trim(UCase(strHandText))
            Select Case strTempHand
                Case "SAME END", "RH SAME END", "LH SAME END"
                    intErrorNum = CShort(intErrorNum + 1)
                    strARIError = String.Concat(strARIError, "FH<=30 & Odd tubes, ")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Recomputes first if inputs changed, so the range checks see the rounded fin height and the
    ''' adjusted steam pressure.
    ''' </summary>
    Public Function GetARICert() As AhriCertificationLevel
        If bolChangedFlag Then SetSCFM() : GetCapacity()
        Return ValidARIRange()
    End Function

    ''' <summary>
    ''' Valid only after GetARICert has run ValidARIRange.
    ''' </summary>
    Public Function GetARIErrorMessage() As String
        Return strARIError
    End Function

    Public Function GetARICertMessage() As String
        Return strARICertMessage
    End Function

    ''' <summary>
    ''' Total capacity over all banks.
    ''' </summary>
    Public Function GetQT() As Single
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()
        Return sngCalcTotalQt
    End Function

    Public Function GetQs() As Single
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()
        Return sngCalcTotalQt
    End Function

    ''' <summary>
    ''' Runs only SetSCFM, so the stale flag stays set; the result is per-bank SCFM times the bank
    ''' count.
    ''' </summary>
    Public Function GetSCFM() As Single
        If bolChangedFlag = True Then SetSCFM()
        Return sngSCFM * intNumberOfBanks
    End Function

    ''' <summary>
    ''' Actual face velocity through one bank's face area.
    ''' </summary>
    Public Function GetFV() As Single
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()
        Return sngActFaceVelocity
    End Function

    Public Function GetLDB() As Single
        If bolChangedFlag Then SetSCFM() : GetCapacity()
        Return sngCalcLDB
    End Function

    Public Function GetAirPD() As Single
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()
        Return sngAirsidePD
    End Function

    Public Function GetSteamTemp() As Single
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()
        Return sngSteamTemp
    End Function

    Public Function GetSteamCondRate() As Single
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()
        Return sngSteamCondRate
    End Function

    Public WriteOnly Property ProgramLimits() As Boolean
        Set(value As Boolean)
            bolProgramLimits = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property CoilType() As String
        Set(value As String)
            strCoilType = UCase(value)
            bolChangedFlag = True
        End Set
    End Property

    Public Property NumRows() As Short
        Get
            Return intRows
        End Get
        Set(value As Short)
            intRows = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property CoilQty() As Short
        Set(value As Short)
            intNumberOfBanks = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinH() As Double
        Set(value As Double)
            sngFinHeight = CSng(value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinL() As Double
        Set(value As Double)
            sngFinLength = CSng(value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property CFM() As Single
        Set(value As Single)
            sngCFMProvided = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property CalcSCFM() As Boolean
        Set(value As Boolean)
            bolCalcSCFM = value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Converts inches of mercury to psia by the ratio 14.696 / 29.921; for example, 29.921 gives
    ''' 14.696.
    ''' </summary>
    Public WriteOnly Property BP() As Single
        Set(value As Single)
            sngBPHG = value
            sngBP = CSng(sngBPHG / 29.921 * 14.696)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property EDB() As Single
        Set(value As Single)
            sngEDB = value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' After a capacity run, the getter returns the pressure as adjusted there (capped at 250 or
    ''' raised to 5); the setter resets the pressure notice.
    ''' </summary>
    Public Property SteamPressure() As Single
        Get
            Return sngPV1Gage
        End Get
        Set(value As Single)
            sngPV1Gage = value
            strSteamPressureNotice = "-"
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinMaterial() As String
        Set(value As String)
            strFinMaterial = value
            bolChangedFlag = True
        End Set
    End Property

    Public Property FPI() As Short
        Get
            Return intFPI
        End Get
        Set(value As Short)
            intFPI = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinThickness() As Double
        Set(value As Double)
            sngFinThickness = CSng(value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinType() As String
        Set(value As String)
            strFinType = UCase(value)
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Calculations branch on the exact texts "5/8", "1-1/8", "1/2" and "3/8"; any other text takes
    ''' the non-5/8 paths.
    ''' </summary>
    Public WriteOnly Property TubeDiam() As String
        Set(value As String)
            strTubeDia = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property TubeWallThick() As Single
        Set(value As Single)
            sngTubeWallThickness = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property CircuitRatio() As Single
        Set(value As Single)
            sngCircuitRatio = value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Most checks match this after Trim and UCase, but ModelNumber matches it untrimmed, so
    ''' surrounding spaces change the model prefix.
    ''' </summary>
    Public WriteOnly Property HandDescription() As String
        Set(value As String)
            strHandText = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property Manufacturer() As String
        Set(value As String)
            strManufacturer = UCase(value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property DesiredLDB() As Single
        Set(value As Single)
            sngDesiredLDB = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property DesiredQs() As Single
        Set(value As Single)
            sngDesiredQs = value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Zero until GetConnectionQty and GetConnectionSize have run.
    ''' </summary>
    Public ReadOnly Property SupplyConnectSize() As Single
        Get
            Return sngSupplyConnectSize
        End Get
    End Property

    Public ReadOnly Property SupplyConnectNum() As Short
        Get
            Return intNumSupplyConnections
        End Get
    End Property

    Public ReadOnly Property ReturnConnectSize() As Single
        Get
            Return sngReturnConnectSize
        End Get
    End Property

    Public ReadOnly Property ReturnConnectNum() As Short
        Get
            Return intNumReturnConnections
        End Get
    End Property

    Public ReadOnly Property ConfigurationError() As Boolean
        Get
            Return bolConfigurationError
        End Get
    End Property

    Public ReadOnly Property ConfigurationErrorDescription() As String
        Get
            Return strConfigurationErrorDescription
        End Get
    End Property

    Public ReadOnly Property SelectionError() As Boolean
        Get
            Return bolSelectionError
        End Get
    End Property

    Public ReadOnly Property CoilDoesDuty() As Boolean
        Get
            Return bolCoilDoesDuty
        End Get
    End Property

    Public ReadOnly Property SelectionNotice() As String
        Get
            Return strSelectionNotice
        End Get
    End Property

    Public ReadOnly Property SteamPressureNotice() As String
        Get
            Return strSteamPressureNotice
        End Get
    End Property

    ''' <summary>
    ''' Display text only; 3/8 and unknown diameters give NA.
    ''' </summary>
    Public ReadOnly Property FinConfiguration() As String
        Get
            If strTubeDia = "1/2" Then
                Return "Sine Wave with Rippled Edge"
            ElseIf strTubeDia = "5/8" Then
                Return "Corrugated, Waffle with Straight Edge"
            ElseIf strTubeDia = "1-1/8" Then
                Return "Corrugated, Waffle with Straight Edge"
            Else
                Return "NA"
            End If
        End Get
    End Property

    Public ReadOnly Property TubeConstruction() As String
        Get
            If strTubeDia = "5/8" Then
                Return "Smooth"
            ElseIf strTubeDia = "1-1/8" Then
                Return "Internal Steam Distributing (ISDT)"
            Else
                Return "NA"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text only; the spacings used in calculations are set in GetCapacity.
    ''' </summary>
    Public ReadOnly Property TubeSpacing() As String
        Get
            If strTubeDia = "1/2" Then
                Return(<String>1.25" x 1.083"</String>)
            ElseIf strTubeDia = "5/8" Then
                Return(<string>1.5" x 1.299"</string>)
            ElseIf strTubeDia = "1-1/8" Then
                Return(<String>3.0" x 1 row</String>)
            Else
                Return "NA"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds the model code: a prefix by tube diameter and hand, then height x length x rows - FPI
    ''' and material. For example, 5/8, RH OPPOSITE END, 39, 60, 2 rows, 10 FPI and AL give "5SS - 1
    ''' - 39 x 60 x 2 - 10 AL". The height appears rounded only after a capacity run.
    ''' </summary>
    Public ReadOnly Property ModelNumber() As String
        Get
            'Coil Single Supply Connections Required Constant for All Tube Diameters 9" Headers
            Dim strModel As String = "9NS - "
            Dim Ni As Short = 1
            Dim intSampType As String = "5"

            Select Case strTubeDia
                Case "5/8"
                    intSampType = 5
                Case "1/2"
                    intSampType = 4
                Case "3/8"
                    intSampType = 3
                Case "1-1/8"
                    intSampType = 9
            End Select

            ' A hand text that is not listed, and the value 4, leave the "9NS - " default for
            ' 1-1/8 tube; the 1/2 and 3/8 diameters also keep that default.
            Select Case strHandText
                Case "TYPE NS - SAME END", "RH SAME END", "SAME END"
                    Ni = 1
                Case "TYPE NO - OPP.END", "LH SAME END"
                    Ni = 2
                Case "TYPE NOD - 2 SUPPLIES, OPP.END", "RH OPPOSITE END", "OPPOSITE END"
                    Ni = 3
                Case "LH OPPOSITE END"
                    Ni = 4
            End Select

            Select Case intSampType
                Case 5
                    ' For 5/8 tube the hand is tested only for the word OPPOSITE, ignoring Ni.
                    If strHandText.ToUpper().Contains("OPPOSITE") = True Then
                        strModel = "5SS - 1 - "
                    Else
                        strModel = "5SS - 2 - "
                    End If
                    '=====================================================
                Case 9
                    '9" headers single supply & type double element
                    '=====================================================
                    Select Case Ni
                        Case 1
                            '============================================
                            'SINGLE SUPPLY AT SAME END
                            '============================================
                            strModel = "9NS - "
                        Case 2
                            '============================================
                            'SINGLE SUPPLY AT OPPOSITE END
                            '============================================
                            strModel = "9NO - "
                        Case 3
                            '============================================
                            'DOUBLE SUPPLY AT OPPOSITE END
                            '============================================
                            strModel = "9NOD - "
                    End Select
            End Select

            ' Str adds a leading space for positive numbers, which Trim removes.
            Return strModel & Trim(sngFinHeight) & " x " & Trim(sngFinLength) & " x " & Trim(Str(intRows)) & " - " & Trim(Str(intFPI)) & " " & strFinMaterial
        End Get

    End Property

End Class
