' Rates and selects a hot water or glycol heating coil for given air and fluid conditions,
' producing capacity, leaving temperatures, flow, velocity and pressure drops. Inputs come in
' through write-only properties, and each one marks cached results stale through bolChangedFlag.
' The Get functions recompute through SetSCFM and GetCapacity only when that flag is set. Rating
' and Selection both load geometry into the physical configuration and call CalcGoodCircuits,
' which tries each available circuiting (solving for GPM when asked) and stores the usable ones in
' sngSerp. Rating then picks one circuiting, while Selection tests them from the last stored row
' downward and adds rows until the duty is met. Option Compare Text makes every string comparison
' and string Select Case here case-insensitive.
Option Compare Text

Public Class BCCoil

    ''' <summary>
    ''' Shared property calculator. Each Glycol* function sets percentage and temperature on it
    ''' before reading, so no lookup relies on values left by an earlier call.
    ''' </summary>
    Private GlyP As GlycolProp = New GlycolProp
    ''' <summary>
    ''' The two pressure-drop helpers and the resistance helper below are recreated at the start of
    ''' each GetCapacity run and set to Nothing when a run completes, so they hold no state between
    ''' runs.
    ''' </summary>
    Private AirPDrop As AirPD = New AirPD
    Private FluidPDrop As FluidPD = New FluidPD
    Private clsRadRaw As RaDRaW = New RaDRaW
    ''' <summary>
    ''' Geometry source for areas, tube ID, surface ratio and circuitings. AssignToPhyClass fills it
    ''' for Rating and Selection, and CalculateConstantStuff swaps in a freshly configured instance
    ''' for every capacity run.
    ''' </summary>
    Private clsPhysConfig As PhysicalConfig = New PhysicalConfig
    ''' <summary>
    ''' bolChangedFlag is the cache flag. Every input setter except FluidFoulingFactor raises it,
    ''' CalcGoodCircuits and SelectionTest raise it to force recomputation, and only a GetCapacity
    ''' run that reaches its end clears it.
    ''' </summary>
    Private bolChangedFlag, bolRatingMode, bolProgramLimits, _
        bolSelectionError, bolCalcSCFM, bolCalcGPM, bolConnectSizingMethodChanged As Boolean
    Private bolConfigurationError, bolCoilDoesDuty, bolTooMuchWPD, bolTooMuchWV As Boolean
    ''' <summary>
    ''' intGoodCircuits counts the leading filled rows of sngSerp, at most 3.
    ''' intGoodPhysicalCircuits comes from the physical configuration and bounds the circuiting loop
    ''' in CalcGoodCircuits.
    ''' </summary>
    Private intGoodCircuits, intNumberOfCircuits, intGoodPhysicalCircuits, intRows, _
        intNumberOfBanks, intFPI, intGlycolPercentage, _
        intNumConnections, intFPImin, intMaxFPI, _
        intErrorNum As Int16
    ''' <summary>
    ''' Double results of the latest capacity run: mean fluid temperature, tube flow area in sq ft,
    ''' air-side and metal resistances, and Reynolds number.
    ''' </summary>
    Private dblMeanGT, dblTotalCrossSectionalArea, _
    dblRmD, _
    dblRaD, dblRaW, dblRmW, dblReynoldsNum, _
    cpg, dg, kg, mug, Gg, VG As Double
    ''' <summary>
    ''' sngSerp is a 1-based table rebuilt by CalcGoodCircuits. Columns 1 to 3 copy the physical
    ''' circuiting (column 1 the circuit ratio, column 3 the circuit count), column 4 holds GPM per
    ''' bank, column 5 fluid velocity and column 6 tubeside pressure drop.
    ''' </summary>
    Private sngBPHG, sngBP, sngSCFM, sngCFM, _
        sngAirMassFlow, sngEDB, sngEWT, sngLWT, sngGPM,
        sngWaterDT, _
        sngFinHeight, sngFinLength, sngStdFaceVelocity, _
        sngFaceArea, sngActFaceVelocity, sngFinThickness, _
        sngTubeWallThickness, sngDesiredCircuitRatio, sngCircuitRatio, _
        sngConnectSize, sngSerp(,) As Single
    ''' <summary>
    ''' sngCapacityAdjustment is the derating multiplier from GetCapacity.
    ''' sngCalcInitialTotalHeatGuess is the heat target estimated in CalcGoodCircuits, which
    ''' CoilAcceptanceTest reuses when no sensible load is given.
    ''' </summary>
    Private sngCapacityAdjustment, sngAdjustDeltaTa, sngCalcTotalQs, sngDesiredQs, _
        sngCalcQt, sngCalcTotalQt, sngDesiredQt, sngCalcInitialTotalHeatGuess, _
        sngDesiredLDB, sngCalcLDB, sngGlycolVelocity, _
        sngTotalGlycolFlowRate, sngWetPortion, sngTotalExternalArea, _
        sngTubesidePD, sngAirsidePD, sngDesiredMaxPD As Single
    Private strGlycolType, strCoilType, _
        strFinMaterial, strTubeDia, strFinType, strHand, _
            strTubeEnhancement, strManufacturer, strGlycolNotice, _
        strFluidVelocityNotice, strValidCircuitNotice, _
        strSelectionNotice, strConnectSizingMethod, strARIError, strARICertMessage, strConfigurationErrorDescription As String

    ''' <summary>
    ''' Velocity in fps below which Rating writes the low-velocity notice. It is compared with the
    ''' velocity rounded to one decimal, so 2.46 rounds to 2.5 and passes.
    ''' </summary>
    Private Const cstMinFldVel As Double = 2.5 'Fluid velocity < 2.5 fps, unsafe
    ''' <summary>
    ''' Certification ranges used by the Check subs. They cover face velocity, entering air (the -20
    ''' floor applies when glycol percentage is above zero), fluid velocity, entering fluid
    ''' temperature with separate water and glycol bands, and minimum Reynolds numbers.
    ''' </summary>
    Private Const cstHeatARIminFV As Int16 = 100, cstHeatARImaxFV As Int16 = 1500
    Private Const cstHeatARIminEDB As Int16 = 0, cstHeatARImaxEDB As Int16 = 100
    Private Const cstHeatARIminEDBG As Int16 = -20
    Private Const cstHeatARIminWV As Double = 0.5, cstHeatARImaxWV As Int16 = 8
    Private Const cstHeatARImaxGV As Int16 = 8
    Private Const cstHeatARIminEWT As Int16 = 120, cstHeatARImaxEWT As Int16 = 250
    Private Const cstHeatARIminEGT As Int16 = 0, cstHeatARImaxEGT As Int16 = 200
    Private Const cstHeatARIminReynoldsG As Int16 = 700, cstHeatARIminReynolds As Int16 = 3100

    ''' <summary>
    ''' Surface temperature floor in °F shared by CheckMinimumTubeSurfaceTemp and
    ''' CheckGlycolPercent; the latter only asks for freeze protection when EDB is below it.
    ''' </summary>
    Private Const AriMinTubeWallSurfaceTemp As Single = 32
    ''' <summary>
    ''' Program velocity limits used by FluidVelocityStatus: below 0.5 fps gives status 3, and above
    ''' 6 fps gives status 2, for water and glycol alike.
    ''' </summary>
    Private Const cstHeatminWV As Double = 0.5, cstHeatmaxWV As Int16 = 6
    Private Const cstHeatmaxGV As Int16 = 6

    ''' <summary>
    ''' Tubeside pressure drop limit that CoilAcceptanceTest applies when no positive desired
    ''' maximum is given.
    ''' </summary>
    Private Const cstBCMaxPD As Int16 = 5  ' Water Coil maximum allowable PD

    'Consts for FPI constraints by tube diameter
    Private Const cstMin12FPI As Int16 = 8  ' Minimum FPI Allowed Based on
    Private Const cstMin58FPI As Int16 = 6  ' tube diameter

    'ARI Certification messages
    Private Const ARICertified As String = "Certified in accordance with the " & _
    "AHRI Forced-Circulation Air-Cooling and Air-Heating Coils " & _
    "Certification Program which is based on AHRI Standard 410 within the " & _
    "Range of Standard Rating Conditions listed in Table 1 of the Standard.  " & _
    "Certified units may be found in the AHRI Directory at www.ahridirectory.org."

    Private Const ARICompliance As String = "Coil is outside the scope of AHRI Standard 410."

    ''' <summary>
    ''' ValidARIRange assigns this message on every call.
    ''' </summary>
    Private Const ARINotCertified As String = "Coil is NOT certified by AHRI"

    Private Const NASNotCertified As String = "Coil is outside the scope of AHRI Standard 410. The calculations " & _
        "used to predict coil performance are the same as those used for coils within the scope of AHRI Standard 410."

    ' Field to capture the Fluid Fouling factor, Default = ffi = 0.0005 hr * sq ft * F / Btu
    ' From Thermal Design and Theory of Air Conditioning Coils for HVAC(Schwartz, 1989)
    ' Ethylene or propylene glycol in liquid at 150 deg F
    Private ffi As Single = 0.0005
    ''' <summary>
    ''' Wall temperature from the converged inner loop of GetCapacity. CheckMinimumTubeSurfaceTemp
    ''' reads it, so it reflects the latest completed capacity run.
    ''' </summary>
    Private tubeWallSurfaceTemp As Single

    ''' <summary>
    ''' Copies the entered geometry into clsPhysConfig. It must run before SetPhysicalProperties and
    ''' CalcBoosterPhysicalCircuits so the configuration sees the current rows and FPI, which
    ''' Selection changes between passes.
    ''' </summary>
    Private Sub AssignToPhyClass()

        With clsPhysConfig
            .CoilType = strCoilType
            .NumRows = intRows
            .FH = sngFinHeight
            .FinMaterial = strFinMaterial
            .FPI = intFPI
            .FinThickness = sngFinThickness
            .Hand = strHand
            .Manufacturer = strManufacturer
            .TubeDiam = strTubeDia
            .TubeWallThick = sngTubeWallThickness
        End With
    End Sub

    ' Use correlation for specific heat
    Public Function GlycolSpecificHeat(ByRef GlycolTemperature As Double) As Double

        ' Percentage and temperature must both be set on GlyP before reading, because one instance
        ' serves every property lookup.
        GlyP.PercentGlycol = intGlycolPercentage
        GlyP.GlycolTemperature = GlycolTemperature
        ' PROPYLENE selects the propylene correlation. Every other type, WATER included, uses the
        ' ethylene one.
        Select Case strGlycolType
            Case "PROPYLENE"
                GlycolSpecificHeat = GlyP.GetPropSpecificHeat
            Case Else
                GlycolSpecificHeat = GlyP.GetEthSpecificHeat
        End Select
    End Function

    ''' <summary>
    ''' Follows the same pattern as GlycolSpecificHeat. Callers divide the result by 62.4 before
    ''' using it as the gravity term in their formulas.
    ''' </summary>
    Public Function GlycolSpecificGravity(ByRef GlycolTemperature As Double) As Double

        GlyP.PercentGlycol = intGlycolPercentage
        GlyP.GlycolTemperature = GlycolTemperature
        Select Case strGlycolType
            Case "PROPYLENE"
                GlycolSpecificGravity = GlyP.GetPropSpecificGravity
            Case Else
                GlycolSpecificGravity = GlyP.GetEthSpecificGravity
        End Select

    End Function

    Public Function GlycolThermalConductivity(ByRef GlycolTemperature As Double) As Double

        GlyP.PercentGlycol = intGlycolPercentage
        GlyP.GlycolTemperature = GlycolTemperature
        Select Case strGlycolType
            Case "PROPYLENE"
                GlycolThermalConductivity = GlyP.GetPropThermalConductivity
            Case Else
                GlycolThermalConductivity = GlyP.GetEthThermalConductivity
        End Select

    End Function

    ''' <summary>
    ''' GetCapacity calls this at both the guessed mean fluid temperature and the guessed tube wall
    ''' temperature.
    ''' </summary>
    Public Function GlycolViscosity(ByRef GlycolTemperature As Double) As Double

        GlyP.PercentGlycol = intGlycolPercentage
        GlyP.GlycolTemperature = GlycolTemperature
        Select Case strGlycolType
            Case "PROPYLENE"
                GlycolViscosity = GlyP.GetPropViscosity
            Case Else
                GlycolViscosity = GlyP.GetEthViscosity
        End Select

    End Function

    ''' <summary>
    ''' Returns "-" unless EDB is below 32 °F. Below that, the required glycol percentage comes from
    ''' a cubic fit in EDB for PROPYLENE or ETHYLENE. Any other glycol type leaves the required
    ''' value at 0, so no percentage warning is produced for it.
    ''' </summary>
    Public Function CheckGlycolPercent() As String
        Dim sngGlycolPencentage As Single
        CheckGlycolPercent = "-"
        If sngEDB < AriMinTubeWallSurfaceTemp Then
            Select Case Trim(strGlycolType)
                Case "PROPYLENE"
                    ' Example: EDB 0 gives 35.882, so a propylene percentage of 35 produces the
                    ' message with "35.9%". EDB -10 raises the requirement to about 42.6.
                    sngGlycolPencentage = 35.882 - 0.74411 * sngEDB - 0.0083052 * sngEDB ^ 2 - 3.5542 * _
                        10 ^ -5 * sngEDB ^ 3
                Case "ETHYLENE"
                    ' Example: EDB 0 gives 31.124, shown as "31.1%"; colder air raises the value.
                    sngGlycolPencentage = 31.124 - 0.75084 * sngEDB - 0.0059516 * sngEDB ^ 2 - 1.3168 * _
                        10 ^ -5 * sngEDB ^ 3

                Case Else
                    'do nothing
            End Select

            ' WATER always gets the mixture warning. For a glycol, the warning appears only when
            ' the entered whole-number percentage is below the computed one.
            If (Trim(strGlycolType)) = "WATER" Then
                CheckGlycolPercent = "A water - glycol mixture is required to protect coil if " & _
                "fluid flow is interrupted at the specified EDB."
            ElseIf intGlycolPercentage < sngGlycolPencentage Then

                CheckGlycolPercent = "A " & String.Format("{0:##.#}%", sngGlycolPencentage) & _
                    " glycol mixture is required to protect coil if fluid flow is interrupted at the specified EDB."
            End If
        End If
    End Function

    ''' <summary>
    ''' Classifies the velocity from the last capacity run: 3 below 0.5 fps, 2 above 6 fps, then the
    ''' certification range test. When no branch assigns, the function returns the Int16 default 0.
    ''' CalcGoodCircuits keeps circuitings with a status below 2, and CoilAcceptanceTest treats a
    ''' status of 1 or more as too much velocity.
    ''' </summary>
    Public Function FluidVelocityStatus() As Int16

        ' Glycol and water end up with the same limits here, because cstHeatmaxGV and cstHeatmaxWV
        ' are both 6.
        If Trim(strGlycolType) <> "WATER" Then
            If sngGlycolVelocity < cstHeatminWV Then
                FluidVelocityStatus = 3
            ElseIf sngGlycolVelocity > cstHeatmaxGV Then
                FluidVelocityStatus = 2
            ElseIf sngGlycolVelocity < cstHeatARIminWV Or sngGlycolVelocity > cstHeatARImaxGV Then
                FluidVelocityStatus = 1
            End If
        Else
            If sngGlycolVelocity < cstHeatminWV Then
                FluidVelocityStatus = 3
            ElseIf sngGlycolVelocity > cstHeatmaxWV Then
                FluidVelocityStatus = 2
            ElseIf sngGlycolVelocity < cstHeatARIminWV Or sngGlycolVelocity > cstHeatARImaxWV Then
                FluidVelocityStatus = 1
            End If
        End If
    End Function

    ''' <summary>
    ''' Gives the heat transfer factor as a function of Reynolds number in three bands: a power law
    ''' below 2100, a fourth-degree polynomial from 2100 up to 30000, and another power law above
    ''' that.
    ''' </summary>
    Private Function HTFactorG(ByRef Re As Double) As Double
        If Re < 2100 Then
            ' Exp(Log(Re) × 0.329) is Re^0.329. Example: Re 1000 gives 0.514 × 9.70 ≈ 5.0. Re of 0
            ' makes Log return negative infinity, so the result is 0.
            HTFactorG = 0.514 * Math.Exp((Math.Log(Re) * 0.329))
        ElseIf Re < 30000 Then
            HTFactorG = -4.347 + 0.00538 * Re - 1.484E-07 * Re ^ 2 + 4.436E-12 * Re ^ 3 _
            - 5.362E-17 * Re ^ 4
        Else
            HTFactorG = 0.02917 * Math.Exp(Math.Log(Re) * 0.7896)
        End If
    End Function

    ''' <summary>
    ''' Computes per-bank standard airflow. CFM is divided by the bank count, then, when bolCalcSCFM
    ''' is set, scaled by 13.353531 over the specific volume from Volume. Example: 4000 CFM on 2
    ''' banks gives 2000. At 70 °F and 14.696 psia, Volume is about 13.35, so SCFM stays near 2000;
    ''' hotter air or lower pressure lowers it.
    ''' </summary>
    Private Sub SetSCFM()

        'Convert ACFM to SCFM if bolCalcSCFM = true
        Dim sngBankCFM As Single = sngCFM / intNumberOfBanks
        If bolCalcSCFM = True Then
            sngSCFM = sngBankCFM * (13.353531 / Volume(sngBP, sngEDB))
        Else
            sngSCFM = sngBankCFM
        End If

        ' Wet portion is reset to 0 on every call. GetCapacity passes it to the air pressure drop,
        ' so that calculation always sees a dry coil.
        sngWetPortion = 0
        Exit Sub


    End Sub

    ''' <summary>
    ''' Returns the specific volume of air from dry bulb in °F (made absolute by adding 459.67) and
    ''' pressure in psia (times 144 for lb per sq ft). With W fixed at 0, the humidity factor is 1.
    ''' </summary>
    Private Function Volume(ByRef PSia As Single, ByRef DB As Single) As Double
        'Air density eq from HVAC '01 Ch.6 eq. 6
        ' W is difficult to keep up with as it is not used here and a small error will cause lower SCFM
        ' so the sngWetPortion value is always 0
        Dim W As Double = 0
        Volume = 1545.32 * (DB + 459.67) * (1 + 1.6078 * W) / (28.9645 _
                * PSia * 144)

    End Function

    ''' <summary>
    ''' Hyperbolic cosine and sine are written out from Math.Exp. The two-row branch of
    ''' GetAirSideEffectiveness is their only caller.
    ''' </summary>
    Private Function cosh(ByRef x As Double) As Double
        cosh = (Math.Exp(x) + Math.Exp(-x)) / 2
    End Function

    Private Function sinh(ByRef x As Double) As Double
        sinh = (Math.Exp(x) - Math.Exp(-x)) / 2
    End Function

    ''' <summary>
    ''' Computes air-side effectiveness from c0, the dimensionless value GetCapacity builds from
    ''' area, airflow and resistance, and M, the capacity ratio Cmin. The row count chooses one of
    ''' three formulas: one row, two rows, or three or more. Each formula has a special case for the
    ''' ratio value that would otherwise make it undefined. A row count below 1 leaves e at 0.
    ''' </summary>
    Private Function GetAirSideEffectiveness(ByRef c0 As Double, ByRef M As Double) As Double
        Dim x, e As Double

        ' One-row example: c0 1 and M 0 give 1 - e^-1 ≈ 0.632. With M 0.5, the result is (1 -
        ' e^(-0.5 × 0.632)) / 0.5 ≈ 0.542.
        If intRows = 1 Then
            If M = 0 Then
                e = 1 - Math.Exp(-c0) 'HTG eqn 3.13, pg 92
            Else
                e = (1 - Math.Exp(-M * (1 - Math.Exp(-c0)))) / M
            End If
        ElseIf intRows = 2 Then
            If M = 0 Then
                e = 1 - Math.Exp(-c0)   'HTG eqn 4.19, pg 156
            Else
                x = 1 - Math.Exp(-c0 / 2)
                e = 1 / M * (1 - Math.Exp(-M * x) / (cosh(M * x) + _
                            Math.Exp(-c0 / 2) * sinh(M * x)))
            End If
        ElseIf intRows >= 3 Then
            ' With M = 1, the general form becomes 0/0, so the limit c0/(c0+1) is used instead.
            ' For example, c0 1 gives 0.5.
            If M = 1 Then
                e = c0 / (c0 + 1) 'avg of eqns 5.1 and 5.2 (identical), pg 189
            Else
                ' Example: c0 1 and M 0.5 give (1 - e^-0.5) / (1 - 0.5e^-0.5) ≈ 0.3935 / 0.6967 ≈
                ' 0.565.
                e = (1 - Math.Exp(-c0 * (1 - M))) / _
                    (1 - M * Math.Exp(-c0 * (1 - M)))
            End If
        End If
        Return e

    End Function

    ''' <summary>
    ''' Inverts an effectiveness back to c0 for a ratio M. Below 0.01, the ratio is treated as zero.
    ''' Otherwise it uses a logarithmic form while its argument stays positive, and falls back to
    ''' the counterflow inverse when it does not.
    ''' </summary>
    Private Function Getc0(ByRef e As Double, ByRef M As Double) As Double
        'General equation for the temp derivative of discard air
        'call Appendix A prac. problem 8,  pg 568
        Dim rate As Double
        If M = 1 Then M = 0.99909 'not correct, just stops error on divide by zero
        If M < 0.01 Then
            Getc0 = -(Math.Log(1 - e))
        Else
            rate = 1 + Math.Log(1 - (e * M)) / M
            If rate > 0 Then
                Getc0 = -Math.Log(rate)
            Else
                rate = (1 - e) / (1 - e * M)
                Getc0 = -Math.Log(rate) / (1 - M)
            End If
        End If
    End Function

    ''' <summary>
    ''' Takes a secant step through (old guess, old residual) and (new guess, new residual) toward
    ''' the target. Example: flows 10 and 9.9 with leaving temperatures 150 and 149, and target 145,
    ''' give a slope of 0.1 and a correction of -4, so 9.9 - 0.4 = 9.5. The result is then floored
    ''' at half the new guess, so one step at most halves the flow and stays positive when that
    ''' guess is positive.
    ''' </summary>
    Private Function NewtonRaphsonInterate(ByRef sngOldGuess As Single, ByRef sngOldResidual As Single, _
    ByRef sngNewGuess As Single, ByRef sngNewResidual As Single, ByRef sngTargetValue As Single) As Single
        Dim sngCorrection As Single

        sngCorrection = sngTargetValue - sngNewResidual
        NewtonRaphsonInterate = sngNewGuess + sngCorrection * ((sngNewGuess - sngOldGuess) / (sngNewResidual - sngOldResidual))

        ' Apply some constraints to force NewGuess to remain positive
        ' and to not get too small.
        If NewtonRaphsonInterate < sngNewGuess / 2 Then NewtonRaphsonInterate = sngNewGuess / 2

        Exit Function

    End Function

    ''' <summary>
    ''' Computes one bank's performance and scales the totals by the bank count. Fluid properties
    ''' start at a guessed mean temperature (EWT - 7.5), which is replaced by the computed mean
    ''' until the two agree within 1 °F. Inside that loop, a tube wall temperature guess is refined
    ''' the same way. On a configuration error the sub exits early, leaving bolChangedFlag set and
    ''' the helpers alive. Otherwise it finishes with pressure drops, clears the flag and releases
    ''' the helpers.
    ''' </summary>
    Private Sub GetCapacity()
        Dim sngSpecificHeat, SngSpecificGravity, sngThermalConductivity, _
        sngGlycolViscosity, KinematicViscosity, CoilVolFlowRate, _
                LftTempGuess, TubeWallTempGuess, WallViscosity, Cmin, a0, e, _
                deltaTa, Qg, MG, c0, _
                Resis, Hc, jh, haPrime, _
                GlycolTempGuessApplicationConditions, ha_OHc_Dim As Double

        'Declare the usual array of objects for the class.
        AirPDrop = New AirPD
        ' Fresh instances are needed each run because the previous completed run set all three
        ' helpers to Nothing.
        FluidPDrop = New FluidPD
        clsRadRaw = New RaDRaW

        ' Calculates constant stuff for any GlycolWater- series coil design
        CalculateConstantStuff()

        ' a0 is the inlet difference, fluid minus air; effectiveness times a0 gives the air
        ' temperature rise. Example: EWT 180 and EDB 60 give 120.
        a0 = sngEWT - sngEDB 'temp diff inlet
        ' Use this as a guess to start iteration
        sngTotalGlycolFlowRate = sngGPM / intNumberOfBanks * 500


        'Iterate upon the lwt-mgt relationship tubeside
        ' Initial guess
        GlycolTempGuessApplicationConditions = sngEWT - 7.5
    ' Outer loop target. Jumping back here after a new mean redoes every step below: properties,
    ' velocity, Reynolds number, resistances, and the reset of the wall temperature guess.
    Start:

        sngSpecificHeat = GlycolSpecificHeat(GlycolTempGuessApplicationConditions)
        ' Every quantity below that uses SngSpecificGravity depends on this division by 62.4, so
        ' the scaling of the returned value must not change.
        SngSpecificGravity = GlycolSpecificGravity(GlycolTempGuessApplicationConditions) / 62.4
        sngThermalConductivity = GlycolThermalConductivity(GlycolTempGuessApplicationConditions)
        sngGlycolViscosity = GlycolViscosity(GlycolTempGuessApplicationConditions)

        KinematicViscosity = sngGlycolViscosity / (224500 * SngSpecificGravity) 'Velocity (sq ft/sec) HVAC ch 2 eq 8
        ' Mass flow per bank overwrites the rough value set before the loop. Multiplied by
        ' specific heat, it forms the fluid side of Cmin.
        sngTotalGlycolFlowRate = 500 * SngSpecificGravity * (sngGPM / intNumberOfBanks) 'Mass (lbm/hr) HVAC ch 12  appendix V
        CoilVolFlowRate = sngTotalGlycolFlowRate / dblTotalCrossSectionalArea ' Volflow (ft3/hr) hvac ch 2 eq 4
        ' Velocity and kinematic viscosity both use the 224500 × gravity factor, so both move with
        ' the mean-temperature guess, and so does the Reynolds number built from them.
        sngGlycolVelocity = CoilVolFlowRate / (224500 * SngSpecificGravity) 'Velocity (sq ft/sec) HVAC ch 2 eq 8

        ' Calculate Reynolds Number
        dblReynoldsNum = sngGlycolVelocity * clsPhysConfig.TubeID / (12 * KinematicViscosity)

        ' Calculate tubeside heat transfer coefficient, hi.
        jh = HTFactorG(dblReynoldsNum)


        ' The resistance lookup is keyed on coil type, fin type, tube, FPI, rows and standard face
        ' velocity. CalculateConstantStuff must therefore have set sngStdFaceVelocity before this
        ' point.
        With clsRadRaw
            .CoilType = strCoilType
            .FinType = strFinType
            .TubeDia = strTubeDia
            .FPI = intFPI
            .Rows = intRows
            .FaceVelocity = sngStdFaceVelocity
        End With


        dblRaD = clsRadRaw.RaD
        ' Reset on each pass so an earlier error does not persist. On an error, only velocity,
        ' flow rate and Reynolds number have been updated when the sub returns.
        bolConfigurationError = False
        If clsRadRaw.ConfigurationError Then
            strConfigurationErrorDescription = clsRadRaw.ConfigurationErrorDescription
            bolConfigurationError = clsRadRaw.ConfigurationError
            Exit Sub
        End If

        ' Metal resistance is derived from the air-side value just read. Their sum, haPrime, is
        ' the air-plus-metal part of the total resistance used in c0.
        dblRmD = CDbl(clsPhysConfig.GetRmd(dblRaD))


        haPrime = dblRaD + dblRmD

        'Cmin supplied to effectiveness method, multiplied by 60 min/hr (sngSCFM), C from ARI 410-00 pg 25
        ' 1.0 (Btu/lb) * sngSCFM (cu ft per min) * 0.075 (lb/cu ft) * 60 (min/hr)
        Cmin = 4.5 * sngSCFM * 0.241 / (sngTotalGlycolFlowRate * sngSpecificHeat)

        ' Inner loop start: the wall guess begins 12.5 °F below EWT. The loop jumps back to
        ' TubeWallIterate until successive wall temperatures agree within 1 °F.
        TubeWallTempGuess = sngEWT - 12.5
    TubeWallIterate:
        WallViscosity = GlycolViscosity(TubeWallTempGuess)

        'SurfaceRatio and Resis calculations
        Hc = 16.1 * jh * (sngThermalConductivity / clsPhysConfig.TubeID) * _
            Math.Exp(Math.Log(sngSpecificHeat * sngGlycolViscosity / 2.42 / sngThermalConductivity) * (1 / 3))
        ' Fluid-side resistance referred to the air side: film resistance 1/Hc plus fouling ffi,
        ' scaled by the surface ratio. A larger ffi raises the total resistance, which lowers c0
        ' and the capacity.
        Resis = clsPhysConfig.SurfaceRatio * (1 / Hc + ffi)

        ' Total resistance per unit external area: air, metal and fluid parts combined.
        ha_OHc_Dim = haPrime + Resis

        'Use the air-side Effectiveness method (see also ARI 410-91, pg 25 Item #9)
        'Us = Effectiveness * (hTGuess-ta)
        ' see 'Thermal Design' pg 89
        c0 = sngTotalExternalArea / (1.0845 * sngSCFM * ha_OHc_Dim)  '1.0845 = 60 min * 0.075 #/cu ft * 0.241 btu/#F
        'Btu/HrSqft F * SqFt

        e = GetAirSideEffectiveness(c0, Cmin) 'from ARI 410-91 see pg 25 for test pg 25
        ' Air temperature rise. Example: a0 120 and e 0.5 give 60 °F.
        deltaTa = e * a0

        ' Qg is the fluid temperature drop: the air rise scaled by the air-to-fluid capacity
        ' ratio. Example: 60 °F with Cmin 0.2 gives a 12 °F drop.
        Qg = deltaTa * Cmin      'ARI 410-91 item #9, pg 25


        ' Continuing the example, EWT 180 gives LWT 168 and a mean of 174. The starting guess of
        ' 172.5 differs by 1.5, so the loop repeats at 174.
        sngLWT = sngEWT - Qg


        ' MG equals a0 whenever e is nonzero. It scales the wall-temperature estimate below.
        MG = deltaTa / e
        dblMeanGT = sngEWT - Qg / 2
        If Math.Abs(GlycolTempGuessApplicationConditions - dblMeanGT) > 1 Then
            GlycolTempGuessApplicationConditions = dblMeanGT
            GoTo Start
        End If
        ' The wall temperature falls below the mean fluid temperature by the fluid-side share of
        ' the total resistance times MG. Example: a share of 0.3 and MG 120 put the wall 36 °F
        ' below the mean.
        LftTempGuess = dblMeanGT - ((Resis / ha_OHc_Dim) * (MG))


        If Math.Abs(TubeWallTempGuess - LftTempGuess) > 1 Then

            TubeWallTempGuess = LftTempGuess

            GoTo TubeWallIterate
        End If

        ' Stored for the certification check on minimum tube surface temperature.
        tubeWallSurfaceTemp = LftTempGuess
        sngCapacityAdjustment = 1

        ' One-row coils are derated to 0.94 when the circuit ratio is at least 1, and to 0.9
        ' otherwise. All coils then take a further 0.9. Example: one row with ratio 1 gives 0.846;
        ' two rows give 0.9.
        If intRows <= 1 Then
            Select Case sngCircuitRatio
                Case Is >= 1
                    sngCapacityAdjustment = 0.94
                Case Else
                    sngCapacityAdjustment = 0.9
            End Select
        End If

        'Reducing capacities on coils by 10%
        sngCapacityAdjustment = sngCapacityAdjustment * 0.9
        ' Computes derated heat per bank, then totals across banks; total and sensible are set
        ' equal. LDB uses the derated heat, so it equals EDB plus deltaTa times the adjustment.
        ' Example: SCFM 2000, deltaTa 60 and adjustment 0.9 give about 117,126 per bank and LDB 60
        ' + 54 = 114.
        sngCalcQt = 1.0845 * sngSCFM * deltaTa * sngCapacityAdjustment
        sngCalcTotalQt = sngCalcQt * intNumberOfBanks
        sngCalcTotalQs = sngCalcTotalQt
        sngCalcLDB = sngEDB + sngCalcQt / (1.0845 * sngSCFM)

        ' Air pressure drop is computed at standard face velocity, with the wet portion that
        ' SetSCFM set to 0.
        With AirPDrop
            .FPI = intFPI
            .Rows = intRows
            .TubeDia = strTubeDia
            .FaceVelocity = sngStdFaceVelocity
            .WetPortion = sngWetPortion
        End With
        sngAirsidePD = AirPDrop.GetAirPD

        'Convert Airsiide PD back to it's proper ACFM value for delta p calculation
        If bolCalcSCFM = True Then
            ' Rescales the standard-air pressure drop to actual air using the inverse of SetSCFM's
            ' factor.
            sngAirsidePD = sngAirsidePD * (Volume(sngBP, sngEDB) / 13.353531)
        Else
            sngAirsidePD = sngAirsidePD
        End If

        ' Fluid pressure drop inputs are per bank. DetermineConnections runs inside this block so
        ' connection count and size are current before they are copied.
        With FluidPDrop
            .CoilType = strCoilType
            .TubeDia = strTubeDia
            .MeanGlycolTemp = dblMeanGT
            .CircuitRatio = sngCircuitRatio
            .FinnedLength = sngFinLength
            .Kb = clsPhysConfig.Kb
            .GPM = sngGPM / intNumberOfBanks
            .GlycolVelocity = sngGlycolVelocity
            .GlycolPercentage = intGlycolPercentage
            DetermineConnections(sngGPM / intNumberOfBanks)
            .ConnectSize = sngConnectSize
            .NumTubesInFace = clsPhysConfig.NumberOfTubesInFace
            .Rows = intRows
            .NumConnections = intNumConnections
            .NumberOfCircuits = intNumberOfCircuits
            .TubeWallThickness = sngTubeWallThickness
            .ReynoldsNumber = dblReynoldsNum
        End With

        ' Clearing the flag here marks every Get result as current until an input changes.
        sngTubesidePD = FluidPDrop.GetTubesidePD
        bolChangedFlag = False

        ' dispose of the local references
        clsRadRaw = Nothing
        AirPDrop = Nothing
        FluidPDrop = Nothing

        Exit Sub

    End Sub

    ''' <summary>
    ''' Rebuilds the physical configuration for the current inputs and derives face area, external
    ''' area, tube flow area and face velocities. Face area is in sq ft from inch dimensions, so 24
    ''' × 48 gives 8. GetCapacity calls this first because every later step reads these values. It
    ''' needs sngSCFM, so SetSCFM must already have run.
    ''' </summary>
    Private Sub CalculateConstantStuff()


        clsPhysConfig = New PhysicalConfig
        sngFaceArea = sngFinLength * sngFinHeight / 144

        With clsPhysConfig
            .FH = sngFinHeight
            .NumRows = intRows
            .TubeDiam = strTubeDia
            .TubeWallThick = sngTubeWallThickness
            .FinMaterial = strFinMaterial
            .FinThickness = sngFinThickness
            .FPI = intFPI
            .Manufacturer = strManufacturer
        End With

        clsPhysConfig.SetPhysicalProperties()

        ' External area is area per face area per row, times face area, times rows. Next, flow
        ' area per bank is ID² × circuits × 0.00545. Standard face velocity is SCFM over face
        ' area: 2000 over 8 gives 250. Actual face velocity is per-bank CFM over the same area.
        sngTotalExternalArea = clsPhysConfig.A0OverAfNr * sngFaceArea * intRows

        'Get cross sectional area
        dblTotalCrossSectionalArea = clsPhysConfig.TubeID * clsPhysConfig.TubeID * intNumberOfCircuits * 0.00545 ' convert from sq in to sq ft

        '08 Sep 2006 fixed base SCFM calculation was selecting wrong coil
        'when ACFM entered was different than that using standard conditions and
        'SCFM Is checked
        sngStdFaceVelocity = sngSCFM / sngFaceArea
        ' Standard face velocity (from SCFM) drives the coil correlations; the actual one (from
        ' CFM) is checked against the AHRI range. Both are per bank: SetSCFM divides for SCFM, and
        ' CFM is divided by the bank count here.
        sngActFaceVelocity = sngCFM / intNumberOfBanks / sngFaceArea

    End Sub

    ''' <summary>
    ''' For every physical circuiting, finds the flow (solved when bolCalcGPM is set, otherwise the
    ''' given GPM), runs a capacity calculation through GetLeavingLiquidTemp, and stores acceptable
    ''' circuitings in sngSerp. GetLeavingLiquidTemp recomputes only when bolChangedFlag is set, so
    ''' the flag is raised before each call. Returns False when a solved flow is negative. A
    ''' configuration error caught after the first solve or the given-flow run also leaves with the
    ''' default False.
    ''' </summary>
    Private Function CalcGoodCircuits() As Boolean

        Dim intIter, intSpacePtr, intCircuitPtr, intArrayAddr, _
            intCircuit, intMaxNumberCircuitsToTest As Int16
        Dim sngTryGPM, sngLowGPM, sngHighGPM, _
            sngTestGPM, sngSCFM2, sngTryWater_DT, sngMyEAT As Single
        Dim dblSpecHeat, dblSpecGrav, dblVisc, dblKinematicVisc, _
        dblTotalFlowMass, dblMGT2 As Double
        Dim Serp(20, 6), G As Single


        ' Runs first so that sngSCFM2 holds per-bank airflow for the heat estimate; both branches
        ' give per-bank values.
        SetSCFM()
        If bolCalcSCFM = True Then
            sngSCFM2 = sngSCFM
        Else
            sngSCFM2 = sngCFM / intNumberOfBanks
        End If

        ' Reads rows 1 to 3 of the physical circuiting table into the local Serp array.
        For intCircuitPtr = 1 To 3
            For intSpacePtr = 1 To 6 'Tf
                Serp(intCircuitPtr, intSpacePtr) = clsPhysConfig.GetMySerp(intCircuitPtr, intSpacePtr)
            Next intSpacePtr
        Next intCircuitPtr
        ' ReDim discards earlier results, so sngSerp holds only this run's accepted circuitings,
        ' filled from row 1.
        ReDim sngSerp(3, 6)

        'Intermediate Circuits
        intMaxNumberCircuitsToTest = 20
        ' Properties for the flow estimate are taken 10 °F above EWT, since half of 20 is added.
        dblMGT2 = sngEWT + intMaxNumberCircuitsToTest / 2
        intArrayAddr = 0

        For intCircuit = 1 To intGoodPhysicalCircuits
            ' Sets the circuit ratio and circuit count that GetCapacity reads for flow area,
            ' capacity derating and connections.
            sngCircuitRatio = Serp(intCircuit, 1)  'Tf from serp file
            intNumberOfCircuits = Serp(intCircuit, 3)

            ' see if we need to calculate gpm
            If bolCalcGPM = True Then
                ' Builds the heat estimate. In rating mode it comes from desired LDB, which
                ' defaults to EWT - EDB when not positive. Otherwise it is desired Qs, or the
                ' desired LDB difference when Qs is not positive. Example: SCFM 2000, EDB 60 and
                ' desired LDB 110 give 1.085 × 2000 × 50 = 108,500.
                If bolRatingMode = True Then
                    ' rating mode .. sngDesiredLDB should be a valid value for rating
                    If sngDesiredLDB <= 0 Then sngDesiredLDB = sngEWT - sngEDB
                    sngCalcInitialTotalHeatGuess = 1.085 * sngSCFM2 * (sngDesiredLDB - sngEDB)
                Else
                    'sngDesiredQt /Desired Total COP Heating sqFT  or sngDesiredQs / Desired Sensible COP Heating sqFT
                    If sngDesiredQs <= 0 Then
                        sngCalcInitialTotalHeatGuess = Math.Abs(sngEDB - sngDesiredLDB) * sngSCFM2 * 1.085
                    Else
                        sngCalcInitialTotalHeatGuess = sngDesiredQs
                    End If
                End If

                'Let's get some glycol data to use for getting a better physical
                'estimate of the Total GPM needed to absorb the heating load
                dblSpecHeat = GlycolSpecificHeat(dblMGT2)

                'calculate specific gravity as a function of temperature
                dblSpecGrav = GlycolSpecificGravity(dblMGT2) / 62.4

                'calculate viscosity as a function of temperature
                dblVisc = GlycolViscosity(dblMGT2)

                'Get Kinematic Viscosity
                dblKinematicVisc = dblVisc / (224500 * dblSpecGrav)

                ' G is the starting total flow, built from the heat estimate and the properties at
                ' dblMGT2. The formula also divides by intMaxNumberCircuitsToTest (20).
                dblTotalFlowMass = 224500 / 3600 * dblSpecGrav

                G = sngCalcInitialTotalHeatGuess / (dblTotalFlowMass * 0.1337 * 60 * dblSpecHeat * intMaxNumberCircuitsToTest)


                ' Calculate number of connections first. Then call guess GPM function
                DetermineConnections(G / intNumberOfBanks)

                ' Secant solve for the flow that makes the leaving fluid temperature equal EWT -
                ' WaterDT. Pass 0 evaluates G and G - 0.1 as the two starting points. Each later
                ' pass steps to a new flow and stops once the relative miss is under 0.0005. If
                ' that never happens, the last flow tried stays in sngGPM. sngLowGPM and
                ' sngTestGPM hold leaving temperatures, not flows.
                For intIter = 0 To 2000
                    If intIter = 0 Then
                        'set x-value of GPM/number of circuits
                        ' Provide minimum numbers for gpm.
                        sngTryGPM = G
                        DetermineConnections(sngTryGPM / intNumberOfBanks)
                        sngGPM = sngTryGPM

                        'Establish Low/High value of required GPM to initialize interpolation.
                        If sngGPM < 0 Then   'don't return negative numbers
                            CalcGoodCircuits = False
                            Exit Function
                        Else
                            bolChangedFlag = True
                            sngLowGPM = GetLeavingLiquidTemp
                            If bolConfigurationError = True Then Exit Function
                            'set y-value of leaving wtr temp - out desired
                            'establish second point for interpolation
                            sngHighGPM = sngTryGPM - 0.1
                            DetermineConnections(sngHighGPM / intNumberOfBanks)
                            sngGPM = sngHighGPM
                            If sngGPM < 0 Then
                                CalcGoodCircuits = False
                                Exit Function
                            Else
                                bolChangedFlag = True
                                sngTestGPM = GetLeavingLiquidTemp
                            End If
                        End If
                    Else
                        ' Example target: EWT 180 and WaterDT 20 give 160. A relative miss under
                        ' 0.0005 at 160 means within 0.08 °F.
                        sngTryWater_DT = sngEWT - sngWaterDT
                        G = NewtonRaphsonInterate(sngTryGPM, sngLowGPM, sngHighGPM, sngTestGPM, _
                            sngTryWater_DT)
                        ' Shifts the points: the previous new guess and its temperature become the
                        ' old pair for the next step.
                        sngTryGPM = sngHighGPM : sngLowGPM = sngTestGPM
                        sngHighGPM = G

                        ' DT is negative when heating.
                        DetermineConnections(sngHighGPM / intNumberOfBanks)

                        sngGPM = sngHighGPM

                        If sngGPM < 0 Then
                            CalcGoodCircuits = False
                            Exit Function
                        Else
                            bolChangedFlag = True
                            sngTestGPM = GetLeavingLiquidTemp
                            sngMyEAT = sngEWT - sngWaterDT 'TestGT
                            If Math.Abs(sngTestGPM - sngMyEAT) / sngTestGPM < 0.0005 Then Exit For
                        End If
                    End If
                Next intIter
                ' End Calculation of gpm if required

            Else ' use the GPM value provided by the user
                bolChangedFlag = True
                DetermineConnections(sngGPM / intNumberOfBanks)
                sngLWT = GetLeavingLiquidTemp
                If bolConfigurationError = True Then
                    Exit Function
                End If
            End If


            ' Circuitings with a velocity status below 2 are stored. Column 4 is the per-bank
            ' flow, and columns 5 and 6 are this run's velocity and pressure drop.
            If ((FluidVelocityStatus() < 2) And Not bolProgramLimits) _
                Or FluidVelocityStatus() < 2 _
            Then
                intArrayAddr = intArrayAddr + 1

                sngSerp(intArrayAddr, 1) = Serp(intCircuit, 1)
                sngSerp(intArrayAddr, 2) = Serp(intCircuit, 2)
                sngSerp(intArrayAddr, 3) = Serp(intCircuit, 3)
                sngSerp(intArrayAddr, 4) = sngGPM / intNumberOfBanks
                sngSerp(intArrayAddr, 5) = sngGlycolVelocity
                sngSerp(intArrayAddr, 6) = sngTubesidePD
            End If

        Next intCircuit


        ' Counts leading rows with a positive ratio and stops at the first empty row. A full table
        ' of 3 leaves the pointer at 4, which gives 3.
        For intCircuitPtr = 1 To 3
            'The first number that is 0 is the end of the sngSerp array.
            If sngSerp(intCircuitPtr, 1) <= 0 Then Exit For
        Next intCircuitPtr

        intGoodCircuits = intCircuitPtr - 1

        CalcGoodCircuits = True

    End Function

    'determines number of connections and connection size
    ' supposedly input sngNumberOfCircuits has been previously initialized
    Private Sub DetermineConnections(ByRef sngMyGPMperCoil As Single)

        ' Always sets one connection and sizes it from the circuit count alone: 0.5 for one
        ' circuit, 0.75 for two, 1 for three or more. The flow argument does not affect the
        ' result, so callers must set intNumberOfCircuits first.
        Select Case intNumberOfCircuits
            Case 1
                intNumConnections = 1 ' was 2
                sngConnectSize = 0.5
            Case 2
                intNumConnections = 1 ' was 4
                sngConnectSize = 0.75
            Case Else
                intNumConnections = 1 ' was 6
                sngConnectSize = 1
        End Select

    End Sub


    ''' <summary>
    ''' Rates the coil as entered. It refreshes geometry and the glycol notice, builds the
    ''' circuiting table, chooses one circuiting, then runs GetCapacity for it, using the SCFM set
    ''' in CalcGoodCircuits. A failed table build sets the general selection notice. An empty table
    ''' sets the valid-circuit notice and returns without a capacity run.
    ''' </summary>
    Public Sub Rating()
        Dim bolSuccess As Boolean
        bolSelectionError = False

        AssignToPhyClass()
        clsPhysConfig.SetPhysicalProperties()

        strGlycolNotice = CheckGlycolPercent()
        ' Physical circuitings must be computed before CalcGoodCircuits reads their count and
        ' rows.
        clsPhysConfig.CalcBoosterPhysicalCircuits()
        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

        bolSuccess = CalcGoodCircuits()

        If bolSuccess = False Then
            strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors" & _
                " and if this condition persists, make note of the input data and consult the factory."
            bolSelectionError = True
            Exit Sub
        End If

        'If there are configuration errors get out of here
        'The sngSerp info is not complete if the coil has configuration errors.
        'throws an index out of range exception.
        If bolConfigurationError = True Then
            Exit Sub
        End If


        strValidCircuitNotice = ""
        If intGoodCircuits <= 0 Then
            strValidCircuitNotice = "No valid circuits were found for this coil, probably due to too low or high " & _
                    "water velocity, or too much pressure drop. Adjust your GPM or LFT " & _
                    "accordingly."
            Exit Sub
        ElseIf intGoodCircuits > 0 And sngDesiredCircuitRatio = 0 Then

            ' No ratio was requested, so this takes the first stored circuiting at or above 0.5
            ' fps and records its ratio as the desired one. The notice then depends on whether the
            ' velocity, rounded to one decimal, reaches 2.5.
            Dim intCircuit As Int16
            Dim isGoodCircuitFound As Boolean
            For intCircuit = 1 To intGoodCircuits
                isGoodCircuitFound = False
                If sngSerp(intCircuit, 5) >= cstHeatminWV Then
                    isGoodCircuitFound = True
                    sngCircuitRatio = sngSerp(intCircuit, 1)                    'Rf
                    intNumberOfCircuits = sngSerp(intCircuit, 3)  'nc
                    ' Stored flow is per bank, so it is multiplied back to total GPM.
                    sngGPM = sngSerp(intCircuit, 4) * intNumberOfBanks 'GPM/coil
                    sngTubesidePD = sngSerp(intCircuit, 6)
                    sngDesiredCircuitRatio = sngCircuitRatio
                    sngGlycolVelocity = sngSerp(intCircuit, 5)
                    If Math.Round(sngGlycolVelocity, 1) >= cstMinFldVel Then ' because there is always rounding
                        strFluidVelocityNotice = "-"
                    Else
                        strFluidVelocityNotice = "Hot water velocity is below recommended minimum of " & _
                        Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
                    End If
                    Exit For
                End If
            Next
            ' When no row reaches 0.5 fps, the last stored circuiting is used along with the
            ' low-velocity notice.
            If Not isGoodCircuitFound Then
                sngCircuitRatio = sngSerp(intGoodCircuits, 1)
                intNumberOfCircuits = sngSerp(intGoodCircuits, 3)  'nc
                sngGPM = sngSerp(intGoodCircuits, 4) * intNumberOfBanks 'GPM/circuit
                sngTubesidePD = sngSerp(intGoodCircuits, 6)
                sngDesiredCircuitRatio = sngCircuitRatio
                sngGlycolVelocity = sngSerp(intGoodCircuits, 5)
                strFluidVelocityNotice = "Hot water velocity is below recommended minimum of " & _
                Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
            End If

        ElseIf intGoodCircuits > 0 And sngDesiredCircuitRatio > 0 Then
            'get circuit data the user requested if it is a good circuit
            Dim intCircuit As Int16
            ' A requested ratio must match a stored column-1 value exactly. If none does, the
            ' choice falls back to the first stored circuiting at or above 0.5 fps, then to the
            ' last row, and the desired ratio is updated each time.
            Dim j As Int16
            Dim isGoodCircuitFound As Boolean
            isGoodCircuitFound = False
            For intCircuit = 1 To intGoodCircuits
                If sngSerp(intCircuit, 1) = sngDesiredCircuitRatio Then
                    isGoodCircuitFound = True
                    sngCircuitRatio = sngSerp(intCircuit, 1)                    'Rf
                    intNumberOfCircuits = sngSerp(intCircuit, 3)  'nc
                    sngGPM = sngSerp(intCircuit, 4) * intNumberOfBanks 'GPM/coil
                    sngTubesidePD = sngSerp(intCircuit, 6)
                    sngGlycolVelocity = sngSerp(intCircuit, 5)
                    If Math.Round(sngGlycolVelocity, 1) >= cstMinFldVel Then ' because there is always rounding
                        strFluidVelocityNotice = "-"
                    Else
                        strFluidVelocityNotice = "Hot water velocity is below recommended minimum of " & _
                        Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
                    End If
                    Exit For
                End If
            Next
            If Not isGoodCircuitFound Then
                For j = 1 To intGoodCircuits
                    If sngSerp(j, 5) >= cstHeatminWV Then
                        isGoodCircuitFound = True
                        sngCircuitRatio = sngSerp(j, 1)                    'Rf
                        intNumberOfCircuits = sngSerp(j, 3)  'nc
                        sngGPM = sngSerp(j, 4) * intNumberOfBanks 'GPM/coil
                        sngTubesidePD = sngSerp(j, 6)
                        sngDesiredCircuitRatio = sngCircuitRatio
                        sngGlycolVelocity = sngSerp(j, 5)
                        strFluidVelocityNotice = "-"
                        Exit For
                    End If
                Next
            End If
            ' This final fallback includes the velocity in the notice, formatted to three
            ' decimals.
            If Not isGoodCircuitFound Then
                sngCircuitRatio = sngSerp(intGoodCircuits, 1)
                intNumberOfCircuits = sngSerp(intGoodCircuits, 3)  'nc
                sngGPM = sngSerp(intGoodCircuits, 4) * intNumberOfBanks 'GPM/circuit
                sngTubesidePD = sngSerp(intGoodCircuits, 6)
                sngDesiredCircuitRatio = sngCircuitRatio
                sngGlycolVelocity = sngSerp(intGoodCircuits, 5)
                strFluidVelocityNotice = "Hot water velocity of " & sngGlycolVelocity.ToString("N3") & "  is below recommended minimum of " & _
                    Trim(Str(cstMinFldVel)) & " fps"
            End If
        End If
        'calculate capacity:
        GetCapacity()


    End Sub

    ''' <summary>
    ''' Searches for a coil that meets the desired heat. It needs a positive Qs or LDB, then builds
    ''' circuitings and tests them with SelectionTest. When nothing qualifies, it adds one row and
    ''' resets FPI to 8, until two rows have been tried. A coil that meets duty but exceeds the
    ''' pressure drop limit is kept with an error notice. At two rows, an undersized coil is kept
    ''' with a best-effort notice.
    ''' </summary>
    Public Sub Selection()
        Dim strTubeDia As String

        strTubeDia = Me.strTubeDia

        ' Minimum FPI by tube size: 6 for 5/8 and 8 otherwise.
        If strTubeDia = "5/8" Then
            intFPImin = cstMin58FPI
        Else
            intFPImin = cstMin12FPI
        End If


        'initialize in case coil is rated only before selection

        sngDesiredCircuitRatio = 0

        strSelectionNotice = ""
        bolSelectionError = False

        ' Missing both targets is the only input rejected before any calculation.
        If sngDesiredQs <= 0 And sngDesiredLDB <= 0 Then
            strSelectionNotice = "You must enter Total Sensible Heat (TSH)" & _
            " or Leaving Dry Bulb (LDB) to Select a Heating Coil."
        End If

        If Len(strSelectionNotice) > 0 Then

            bolSelectionError = True
            Exit Sub
        End If
        ' intMaxFPI records the FPI entered before any pass changes it.
        intMaxFPI = intFPI
' Each pass restarts here with the current row count and FPI, which AssignToPhyClass copies into
' the configuration.
NewBank:
        AssignToPhyClass()
        clsPhysConfig.SetPhysicalProperties()
        strGlycolNotice = CheckGlycolPercent()
        clsPhysConfig.CalcBoosterPhysicalCircuits()
        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

        Dim bolSuccess As Boolean = CalcGoodCircuits()

        If bolSuccess = False Then
            strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors" & _
                " and if this condition persists, make note of the input data and consult the factory."
            bolSelectionError = True
            Exit Sub
        End If

        'If there are configuration errors get out of here
        'The sngSerp info Is Not complete if the coil has configuration Errors.
        'throws an index out of range exception.
        If bolConfigurationError = True Then
            Exit Sub
        End If

        If intGoodCircuits > 0 Then
            SelectionTest()
            ' On success the notice stays empty, and the chosen circuiting's values remain in the
            ' fields SelectionTest loaded.
            If bolCoilDoesDuty = True And bolTooMuchWPD = False Then

            ElseIf bolCoilDoesDuty = True And bolTooMuchWPD = True Then

                strSelectionNotice = "The selected coil satisfies air side capacity requirements." & vbCr & _
                                      "The fluid pressure drop exceeds the maximum given."
                bolSelectionError = True
            Else
                ' Rows grow one at a time and stop at two. A coil entered with one row therefore
                ' gets at most one extra pass.
                If intRows = 2 Then
                    strSelectionNotice = "A booster coil cannot satisfy your air side capacity requirements." & vbCr & _
                             "The following selection is the best that can be done."
                Else
                    intRows = intRows + 1
                    intFPI = cstMin12FPI

                    GoTo NewBank
                End If
            End If
        Else
            If intRows = 2 Then
                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors" & _
                " and if this condition persists, make note of the input data and consult the factory."
                bolSelectionError = True
                Exit Sub
            Else
                intRows = intRows + 1
                intFPI = cstMin12FPI

                GoTo NewBank
            End If
        End If

        ' Reached only when a selection is kept: the velocity notice is cleared and the chosen
        ' ratio becomes the desired ratio for later Rating calls.
        strFluidVelocityNotice = "-"
        sngDesiredCircuitRatio = sngCircuitRatio
    End Sub

    ''' <summary>
    ''' Tries stored circuitings from the last row back to the first. For each one it loads the
    ''' ratio, circuit count and total flow, forces a capacity run through GetQT, and stops at the
    ''' first that passes CoilAcceptanceTest. If row 1 fails, the loop exits with bolCoilDoesDuty
    ''' false from that test. An empty table reaches the index-0 branch directly.
    ''' </summary>
    Private Sub SelectionTest()
        Dim intCircuit As Int16

        For intCircuit = intGoodCircuits To 0 Step -1

            ' Start with more circuits, if insufficient load is satisfied on the coil reduce
            ' the number of circuits to increase fluid velocity, pressure drop and heat
            ' transfer. LDB should rise while number of circuits is reduced. If LDB does not
            ' increase while Itimes is decreased the coil will not meet the required load.
            '
            'If this is the last circuiting solution for the selected physical configuration and it
            'still does not meet the load then we need to increase the number of rows and or FPI
            'and restart this method.
            If intCircuit = 0 Then
                bolCoilDoesDuty = False
                Exit For
            End If

            sngCircuitRatio = sngSerp(intCircuit, 1)                    'Rf
            intNumberOfCircuits = sngSerp(intCircuit, 3)  'nc
            sngGPM = sngSerp(intCircuit, 4) * intNumberOfBanks 'GPM/circuit

            ' Raising the flag makes GetQT rerun SetSCFM and GetCapacity with the circuiting just
            ' loaded.
            bolChangedFlag = True
            GetQT()
            CoilAcceptanceTest()
            If bolCoilDoesDuty = False Then
                Select Case intCircuit
                    Case 1
                        Exit For
                    Case Else
                End Select
            End If

            If bolCoilDoesDuty = True Then Exit For


        Next intCircuit


    End Sub

    ''' <summary>
    ''' Judges the latest capacity run. The coil does its duty unless calculated LDB falls short of
    ''' a positive desired LDB, or total heat falls below 97% of desired Qs, or, with no Qs, below
    ''' 97% of the initial heat estimate. Example: desired Qs 100,000 needs at least 97,000. Excess
    ''' pressure drop sets bolTooMuchWPD separately, and a velocity status of 1 or more sets
    ''' bolTooMuchWV.
    ''' </summary>
    Private Sub CoilAcceptanceTest()
        Dim sngMaxPD, sngModSCFM As Single
        'Changed conditional statement to bolCalcScfm = True, previous style statement was confusing.
        If bolCalcSCFM = True Then
            sngModSCFM = sngSCFM
        Else
            sngModSCFM = sngCFM
        End If

        '
        ' coil must handle the load AND have a fluid velocity within the range
        ' coils that produce too high a water velocity are deemed unselectable
        ' coils that produce too low a water velocity will result in decreasing
        ' the number of circuits or increasing the physical configuration


        Select Case sngDesiredMaxPD
            ' A desired maximum of 0 or less uses the fixed limit of 5. Otherwise the desired
            ' maximum gets a 5% allowance, so 10 becomes 10.53.
            Case Is <= 0
                sngMaxPD = cstBCMaxPD
            Case Else
                sngMaxPD = sngDesiredMaxPD / 0.95
        End Select

        bolTooMuchWPD = False
        bolCoilDoesDuty = True

        ' first handle the ldb path
        If sngDesiredLDB > 0 And sngCalcLDB < sngDesiredLDB Then
            bolCoilDoesDuty = False
        End If


        ' handle the sensible path
        If sngDesiredQs > 0 And _
           sngCalcTotalQt < sngDesiredQs * 0.97 Then
            bolCoilDoesDuty = False
        End If
        If sngDesiredQs <= 0 And _
                sngCalcTotalQt < sngCalcInitialTotalHeatGuess * 0.97 Then
            bolCoilDoesDuty = False
        End If

        If sngTubesidePD > sngMaxPD Then bolTooMuchWPD = True

        If FluidVelocityStatus() < 1 Then
            bolTooMuchWV = False
        Else
            bolTooMuchWV = True

        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Runs seven range checks. Each failing check counts an error and appends a tag followed by ",
    ''' ", and the list then becomes a message. Example: failing face velocity and Reynolds number
    ''' gives "(FV, Reynolds Num) falls outside the range…". With no failures the message ends
    ''' empty. The not-certified message and NotCertified are set on every call.
    ''' </summary>
    Private Function ValidARIRange() As AhriCertificationLevel

        intErrorNum = 0
        strARIError = "("
        CheckFaceVelocity()
        CheckEDB()
        CheckFFI()
        CheckTubeVelocity()
        CheckFluidTemp()
        CheckReynoldsNumber()
        CheckMinimumTubeSurfaceTemp()

        If strARIError <> "(" Then
            ' Drops the ", " after the last tag and closes the parenthesis.
            strARIError = Left(strARIError, Len(strARIError) - 2) & ")"
        End If
        If strARIError <> "(" Then
            strARIError = strARIError & " falls outside the range of Standard Rating Conditions specified in Table 1 of 'AHRI Standard 410'."
        Else
            ' there are no ARI errors, so empty the string
            strARIError = "-"
        End If

        ' An empty error message means no check failed.
        If (intErrorNum = 0 And intGlycolPercentage > 0) _
            Or strARIError = "-" Then strARIError = ""
        strARICertMessage = ARINotCertified
        Return AhriCertificationLevel.NotCertified


    End Function

    Private Sub CheckEDB()
        'may need to add a check for Glycol/Water mix in here and adjust the
        ' max value for entering air temp accordingly
        Dim rHeatARIminEDB As Single
        ' A glycol percentage above zero lowers the EDB floor from 0 to -20 °F; the ceiling is 100
        ' in both cases.
        Select Case intGlycolPercentage

            Case Is > 0
                rHeatARIminEDB = cstHeatARIminEDBG
            Case Else
                rHeatARIminEDB = cstHeatARIminEDB
        End Select

        If sngEDB < rHeatARIminEDB Or sngEDB > cstHeatARImaxEDB Then

            'If any are in error, intErrorNum > 0 Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "EDB" & ", "
        End If
    End Sub
    Private Sub CheckMinimumTubeSurfaceTemp()
        ' Uses the wall temperature from the last GetCapacity run. Below 32 °F it adds a tag that
        ' carries the limit, "Tube Temp < 32°F".
        If tubeWallSurfaceTemp < AriMinTubeWallSurfaceTemp Then
            intErrorNum += 1
            strARIError = strARIError & "Tube Temp < " & AriMinTubeWallSurfaceTemp & "°F, "
        End If

    End Sub
    Private Sub CheckFFI()
        Dim rAriMinFluidFoulingFactor As Single = 0.001

        ' Fouling is checked only for WATER. A factor above 0.001 fails, so the default of 0.0005
        ' passes.
        If Trim(strGlycolType) = "WATER" Then
            If ffi - rAriMinFluidFoulingFactor > 0 Then
                intErrorNum = intErrorNum + 1
                strARIError = strARIError & "FFI" & ", "
            End If
        End If

    End Sub
    Private Sub CheckFaceVelocity()
        ' Checks the actual per-bank face velocity from CFM, not the standard one; 100 to 1500
        ' passes.
        If sngActFaceVelocity < cstHeatARIminFV Or sngActFaceVelocity > cstHeatARImaxFV Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "FV" & ", "
        End If
    End Sub
    Private Sub CheckTubeVelocity()
        Dim rARImaxVel As Single

        ' Both branches allow up to 8 fps, with a 0.5 fps minimum.
        Select Case intGlycolPercentage
            Case Is > 0
                rARImaxVel = 8
            Case Else
                rARImaxVel = 8
        End Select

        If sngGlycolVelocity < cstHeatARIminWV Or sngGlycolVelocity > rARImaxVel Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "WV" & ", "
        End If
    End Sub
    Private Sub CheckReynoldsNumber()
        Dim rARIminReynolds As Single
        ' The minimum Reynolds number is 700 with glycol and 3100 without, decided by percentage
        ' rather than type. A value equal to the minimum fails.
        Select Case intGlycolPercentage
            Case Is > 0
                rARIminReynolds = cstHeatARIminReynoldsG

            Case Else
                rARIminReynolds = cstHeatARIminReynolds
        End Select

        If dblReynoldsNum <= rARIminReynolds Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Reynolds Num" & ", "
        End If
    End Sub
    Private Sub CheckFluidTemp()

        ' A glycol mix accepts EWT from 0 to 200 °F and plain water from 120 to 250 °F; both
        ' bounds are inclusive.
        If (intGlycolPercentage > 0) Then
            If sngEWT < cstHeatARIminEGT Or sngEWT > cstHeatARImaxEGT Then
                intErrorNum = intErrorNum + 1
                strARIError = strARIError & "EWT" & ", "
            End If
        Else
            If sngEWT < cstHeatARIminEWT Or sngEWT > cstHeatARImaxEWT Then
                intErrorNum = intErrorNum + 1
                strARIError = strARIError & "EWT" & ", "
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds a "Glycol" tag and counts an error for any positive glycol percentage.
    ''' </summary>
    Private Sub CheckForGlycol()

        If intGlycolPercentage > 0 Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Glycol" & ", "
        End If
    End Sub
    ''' <summary>
    ''' Brings results up to date first when any input has changed, so the range checks see current
    ''' velocity, Reynolds number and wall temperature.
    ''' </summary>
    Public Function GetARICert() As AhriCertificationLevel
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        Return ValidARIRange()
    End Function

    Public Function GetARIErrorMessage() As String
        Return strARIError
    End Function

    Public Function GetARICertMessage() As String
        Return strARICertMessage
    End Function


    ''' <summary>
    ''' All the Get functions share this pattern: recompute through SetSCFM and then GetCapacity
    ''' only when bolChangedFlag is set, then return the cached field. SetSCFM must come first
    ''' because CalculateConstantStuff reads sngSCFM.
    ''' </summary>
    Public Function GetQT() As Single
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        Return sngCalcTotalQt
    End Function


    ''' <summary>
    ''' Returns per-bank SCFM, not the total.
    ''' </summary>
    Public Function GetSCFM() As Single
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        Return sngSCFM
    End Function

    ''' <summary>
    ''' Returns the actual face velocity per bank.
    ''' </summary>
    Public Function GetFV() As Single
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        Return sngActFaceVelocity
    End Function

    Public Function GetLDB() As Single
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        Return sngCalcLDB
    End Function

    Public Function GetAirPD() As Single

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        Return sngAirsidePD
    End Function

    Public Function GetFluidPD() As Single

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        Return sngTubesidePD
    End Function

    ''' <summary>
    ''' CalcGoodCircuits relies on this getter to drive its capacity runs. If GetCapacity stopped on
    ''' a configuration error, the previous leaving temperature is returned.
    ''' </summary>
    Public Function GetLeavingLiquidTemp() As Single

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        Return sngLWT
    End Function
    ''' <summary>
    ''' Returns total flow across all banks.
    ''' </summary>
    Public Function GetGPM() As Single

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        Return sngGPM
    End Function

    Public Function GetLeavingLiquidVelocity() As Single

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        Return sngGlycolVelocity
    End Function

#Region "Properties"

    ''' <summary>
    ''' Every setter in this region except FluidFoulingFactor raises bolChangedFlag, so the next
    ''' getter recomputes.
    ''' </summary>
    Public WriteOnly Property ProgramLimits() As Boolean
        Set(ByVal Value As Boolean)
            bolProgramLimits = Value
            bolChangedFlag = True
        End Set
    End Property
    ''' <summary>
    ''' Decides how CalcGoodCircuits estimates the initial heat when it solves for flow.
    ''' </summary>
    Public WriteOnly Property RatingMode() As Boolean
        Set(ByVal Value As Boolean)
            bolRatingMode = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property CoilType() As String
        Set(ByVal Value As String)
            strCoilType = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Selection may raise this while searching, so reading it afterward gives the chosen row
    ''' count.
    ''' </summary>
    Public Property NumRows() As Int16
        Get
            NumRows = intRows
        End Get
        Set(ByVal Value As Int16)
            intRows = Value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' The bank count divides airflow and fluid flow throughout, so it must be nonzero.
    ''' </summary>
    Public WriteOnly Property CoilQty() As Int16
        Set(ByVal Value As Int16)
            intNumberOfBanks = Value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Given in inches. Combined with FinL, it yields face area in sq ft after dividing by 144.
    ''' </summary>
    Public WriteOnly Property FinH() As Double
        Set(ByVal Value As Double)
            sngFinHeight = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinL() As Double
        Set(ByVal Value As Double)
            sngFinLength = Value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Total actual airflow across all banks.
    ''' </summary>
    Public WriteOnly Property CFM() As Integer
        Set(ByVal Value As Integer)
            sngCFM = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property CalcSCFM() As Boolean
        Set(ByVal Value As Boolean)
            bolCalcSCFM = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property BP() As Single
        Set(ByVal Value As Single)
            sngBPHG = Value
            ' Scales the barometer reading by 14.696/29.921 to give the psia that Volume takes, so
            ' 29.921 becomes 14.696.
            sngBP = sngBPHG / 29.921 * 14.696
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property EDB() As Single
        Set(ByVal Value As Single)
            sngEDB = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property EWT() As Single
        Set(ByVal Value As Single)
            sngEWT = Value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Total flow across all banks. It is used as given when CalcGPM is false and overwritten by
    ''' the solve otherwise.
    ''' </summary>
    Public WriteOnly Property GPM() As Single
        Set(ByVal Value As Single)
            sngGPM = Value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Fluid temperature drop target: the flow solve aims for a leaving temperature of EWT minus
    ''' this value.
    ''' </summary>
    Public WriteOnly Property WaterDT() As Single
        Set(ByVal Value As Single)
            sngWaterDT = Value
            bolChangedFlag = True
        End Set
    End Property


    Public WriteOnly Property GlycolType() As String
        Set(ByVal Value As String)
            strGlycolType = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property GlycolPerc() As Int16
        Set(ByVal Value As Int16)
            intGlycolPercentage = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property CalcGPM() As Boolean
        Set(ByVal Value As Boolean)
            bolCalcGPM = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property DesiredLDB() As Single
        Set(ByVal Value As Single)
            sngDesiredLDB = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property DesiredQt() As Single
        Set(ByVal Value As Single)
            sngDesiredQt = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property DesiredQs() As Single
        Set(ByVal Value As Single)
            sngDesiredQs = Value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' A value of 0 or less falls back to 5 in CoilAcceptanceTest.
    ''' </summary>
    Public WriteOnly Property DesiredMaxPD() As Single
        Set(ByVal Value As Single)
            sngDesiredMaxPD = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinMaterial() As String
        Set(ByVal Value As String)

            strFinMaterial = Value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Selection resets this to 8 each time it adds a row.
    ''' </summary>
    Public Property FPI() As Int16

        Get
            FPI = intFPI
        End Get

        Set(ByVal Value As Int16)
            intFPI = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinThickness() As Double
        Set(ByVal Value As Double)
            sngFinThickness = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinType() As String
        Set(ByVal Value As String)
            strFinType = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property TubeDiam() As String
        Set(ByVal Value As String)
            strTubeDia = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property TubeEnhancement() As String
        Set(ByVal Value As String)
            strTubeEnhancement = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property TubeWallThick() As Single
        Set(ByVal Value As Single)
            sngTubeWallThickness = Value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Rating and SelectionTest set this to the chosen circuiting. GetCapacity uses it to derate
    ''' one-row coils.
    ''' </summary>
    Public Property CircuitRatio() As Single
        Get
            Return sngCircuitRatio
        End Get

        Set(ByVal Value As Single)
            sngCircuitRatio = Value
            bolChangedFlag = True
        End Set
    End Property


    ''' <summary>
    ''' 0 lets Rating choose a circuiting. A positive value is used only when it exactly matches a
    ''' stored ratio.
    ''' </summary>
    Public Property DesiredCircuitRatio() As Single
        Get
            Return sngDesiredCircuitRatio
        End Get

        Set(ByVal Value As Single)
            sngDesiredCircuitRatio = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property ConnectSizingMethod() As String
        Set(ByVal Value As String)
            strConnectSizingMethod = Value

            bolChangedFlag = True

        End Set
    End Property

    ''' <summary>
    ''' DetermineConnections overwrites this on every capacity run and every flow-solve step.
    ''' </summary>
    Public Property ConnectSize() As Single
        Get
            Return sngConnectSize
        End Get

        Set(ByVal Value As Single)
            sngConnectSize = Value
            bolChangedFlag = True

        End Set
    End Property


    ''' <summary>
    ''' DetermineConnections sets this to 1 on every capacity run.
    ''' </summary>
    Public Property ConnectNum() As Int16
        Get
            ConnectNum = intNumConnections
        End Get
        Set(ByVal Value As Int16)
            intNumConnections = Value
            bolChangedFlag = True
        End Set
    End Property

    ' Casing and model number as NortaTec shows them; they do not enter the rating.
    Public Property Casing As String
    Public Property ModelNumber As String

    Public WriteOnly Property Manufacturer() As String
        Set(ByVal Value As String)
            strManufacturer = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property


    Public WriteOnly Property Hand() As String
        Set(ByVal Value As String)
            strHand = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property


    Public ReadOnly Property GoodCircuits() As Int16

        Get
            GoodCircuits = intGoodCircuits
        End Get
    End Property

    ''' <summary>
    ''' Returns a copy of the circuiting table, so callers cannot change the stored rows. The table
    ''' exists only after Rating or Selection has built it.
    ''' </summary>
    Public ReadOnly Property CircuitingInfo() As Single(,)

        Get
            Return CType(sngSerp.Clone, Single(,))
        End Get

    End Property


    Public ReadOnly Property SelectionError() As Boolean

        Get
            SelectionError = bolSelectionError
        End Get

    End Property

    Public ReadOnly Property CoilDoesDuty() As Boolean

        Get
            CoilDoesDuty = bolCoilDoesDuty
        End Get
    End Property

    Public ReadOnly Property ConfigurationError() As Boolean
        Get
            ConfigurationError = bolConfigurationError
        End Get
    End Property

    Public ReadOnly Property ConfigurationErrorDescription() As String
        Get
            ConfigurationErrorDescription = strConfigurationErrorDescription
        End Get
    End Property



    Public ReadOnly Property ConnectSizingMethodChanged() As Boolean
        Get
            ConnectSizingMethodChanged = bolConnectSizingMethodChanged
        End Get
    End Property


    Public ReadOnly Property ValidCircuitNotice() As String
        Get
            ValidCircuitNotice = strValidCircuitNotice
        End Get
    End Property

    Public ReadOnly Property GlycolNotice() As String
        Get
            GlycolNotice = strGlycolNotice
        End Get
    End Property


    Public ReadOnly Property FluidVelocityNotice() As String
        Get
            FluidVelocityNotice = strFluidVelocityNotice
        End Get
    End Property


    Public ReadOnly Property SelectionNotice() As String
        Get
            SelectionNotice = strSelectionNotice
        End Get
    End Property


    ''' <summary>
    ''' Descriptive text chosen by tube diameter; any other diameter gives "NA".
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
            Else
                Return "NA"
            End If
        End Get
    End Property

    Public ReadOnly Property TubeSpacing() As String
        Get
            If strTubeDia = "1/2" Then
                Dim x As String = "1.25"" x 1.083"""
                Return x
            ElseIf strTubeDia = "5/8" Then
                Dim xx As String = "1.5"" x 1.299"""
                Return xx
            ElseIf strTubeDia = "1-1/8" Then
                Dim xxx As String = "3.0"" x 1 row"
                Return xxx
            Else
                Return "NA"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other inputs, this does not raise bolChangedFlag. The new value takes effect at
    ''' the next recomputation triggered by another input, Rating or Selection.
    ''' </summary>
    Public WriteOnly Property FluidFoulingFactor() As Single

        Set(ByVal Value As Single)
            ffi = Value
        End Set

    End Property


#End Region

End Class
