' Sizes a water or glycol coil by finding how much external surface is needed to move a given
' total heat between an air stream and the fluid in the tubes. CalculateConstantStuff must run
' first: it rebuilds the PhysicalConfig and RaDRaW helpers and derives face area, face velocities,
' entering air enthalpy and dew point, the dry air-side and metal resistances, and the air mass
' flow, all kept in fields. GetRatingCapFirstGuess then offers a starting capacity.
' GetTotalExternalArea takes a capacity, iterates the fluid's mean temperature and properties, and
' splits the coil into dry and wet parts whose areas it adds. The freeze-protection and
' fluid-velocity checks read the same shared fields, so every result depends on which inputs were
' set before the call.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Public Class PRINOVIO_CWCoil

    'Variables declared to pass input values
    Private sngDesiredLWT As Single
    Private sngDesiredPD As Single

    'variables declared to send back output values and other information
    Private intOutRows As Integer
    Private intOutFPI As Integer

    Private dblOutSCFM As Double
    Private dblOutACFM As Double
    Private dblOutRows As Double
    Private dblOutFPI As Double

    Private dblOutFluidVelocity As Double
    Private dblOutQT As Double
    Private dblOutQS As Double
    Private dblOutLDB As Double
    Private dblOutLWB As Double

    Private dblOutGPM As Double
    Private dblOutLWT As Double
    Private dblOutFaceVelocity As Double
    Private dblOutFluidPD As Double
    Private dblOutAPD As Double
    Private dlbOutTCollar As Double

    Private strOutSupplyConn As String
    Private strOutReturnConn As String
    Private strOutTubeSpacing As String

    ''' <summary>
    ''' Property and resistance helpers. All five are created in the constructor, and
    ''' CalculateConstantStuff replaces clsRadRaw and clsPhysConfig with fresh instances each time
    ''' it runs.
    ''' </summary>
    Private GlyP As GlycolProp
    Private AirPDrop As AirPD
    Private FluidPDrop As FluidPD
    Private clsRadRaw As RaDRaW
    Private clsPhysConfig As PhysicalConfig


    ''' <summary>
    ''' Status flags shared between steps. bolCapTooHigh, bolFullyWet and bolFullyDry are set by
    ''' GetTotalExternalArea to explain its outcome, and bolCalcSCFM chooses how
    ''' CalculateConstantStuff derives air mass flow.
    ''' </summary>
    Private bolChangedFlag As Boolean
    Private bolRatingMode As Boolean
    Private bolProgramLimits As Boolean
    Private bolSelectionError As Boolean
    Private bolCalcSCFM As Boolean
    Private bolCalcGPM As Boolean
    Private bConnectSizingMethodChanged As Boolean
    Private bolConfigurationError As Boolean
    Private bolEnableDebug As Boolean
    Private bolCoilDoesDuty As Boolean
    Private bolTooMuchWPD As Boolean
    Private bolTooMuchWV As Boolean
    Private bolFullyWet As Boolean
    Private bolCapTooHigh As Boolean
    Private bolFullyDry As Boolean
    Private bolProblemInReduceCap As Boolean

    'Variables declared to store values for calculation
    Private intGoodCircuits As Short
    Private intTubesLeft As Short
    ''' <summary>
    ''' Number of tube circuits. CalculateConstantStuff multiplies it by the squared tube inside
    ''' diameter to get the total flow cross-section.
    ''' </summary>
    Private intNumberOfCircuits As Short
    Private intGoodPhysicalCircuits As Short
    Private intRows As Short
    ''' <summary>
    ''' Divides the fluid flow in GetTotalExternalArea, so the flow used there is per bank. A zero
    ''' value makes that floating division give infinity or NaN rather than raise an error.
    ''' </summary>
    Private intNumberOfBanks As Short
    Private intFPI As Short
    Private intNumConnections As Short
    ''' <summary>
    ''' Zero selects the plain-water film coefficient and the water velocity limits. Any positive
    ''' value selects the glycol correlation and the glycol limits.
    ''' </summary>
    Private intGlycolPercentage As Short
    Private intGivenNumConnections As Short
    Private intFPImin As Short
    Private intMaxFPI As Short
    Private intElevation As Short
    Private intErrorNum As Short
    ''' <summary>
    ''' Written only by SetMeanGlycolTemp and read as the temperature for all four fluid property
    ''' lookups.
    ''' </summary>
    Private dblMeanGT As Double
    ''' <summary>
    ''' Entering air enthalpy and the saturated enthalpy at the entering dew point are fixed per
    ''' setup by CalculateConstantStuff. dblLeavingAirEnth is overwritten by each capacity guess.
    ''' </summary>
    Private dblEnteringAirEnth As Double
    Private dblLeavingAirEnth As Double
    Private dblSatEnthAtDewPoint As Double
    ''' <summary>
    ''' Air enthalpy at the dry/wet boundary found by GetTotalExternalArea. A value below the
    ''' entering enthalpy means part of the coil is sized as dry.
    ''' </summary>
    Private dblAirEnthalpyBoun As Double
    Private dblDryCoilArea As Double
    Private dblTotalCrossSectionalArea As Double
    Private dblWetCoilArea As Double
    ''' <summary>
    ''' dblRmD is derived from the film coefficient 1/dblRaD. dblRmW is derived from the wet film
    ''' ratio inside GetTotalExternalArea.
    ''' </summary>
    Private dblRmD As Double
    Private dblRaD As Double
    Private dblRaW As Double
    Private dblRmW As Double
    Private dblReynoldsNum As Double
    Private sngBPHG As Single
    Private sngBP As Single
    Private sngCFMProvided As Single
    Private sngCFM As Single
    Private sngSCFM As Single
    Private sngAirMassFlow As Single
    Private sngEWB As Single
    Private sngEDB As Single
    Private sngEWT As Single
    Private sngLWT As Single
    Private sngGPM As Single
    Private sngWaterDT As Single
    Private sngFinHeight As Single
    Private sngFinLength As Single
    Private sngStdFaceVelocity As Single
    Private sngFaceArea As Single
    Private sngActFaceVelocity As Single
    Private sngFinThickness As Single
    Private sngTubeWallThickness As Single
    Private sngConnectSize As Single
    Private sngCircuitRatio As Single
    Private sngDesiredCircuitRatio As Single
    Private sngGivenConnectSize As Single
    Private strConnMaterialType As String
    Private sngSerp(,) As Single
    Private sngCalcQs As Single
    Private sngCalcTotalQs As Single
    Private sngDesiredQs As Single
    Private sngCalcQt As Single
    Private sngCalcTotalQt As Single
    Private sngDesiredQt As Single
    Private sngCalcInitialTotalHeatGuess As Single
    Private sngDesiredLWB As Single
    Private sngDesiredLDB As Single
    Private sngCalcLDB As Single
    Private sngCalcLWB As Single
    Private sngEnteringAirDewPoint As Single
    Private sngGlycolVelocity As Single
    Private sngTotalGlycolFlowRate As Single
    ''' <summary>
    ''' Fraction of the external area that is wet: 1 when fully wet, otherwise wet area over total
    ''' area.
    ''' </summary>
    Private sngWetPortion As Single
    Private sngTotalExternalArea As Single
    Private sngTubesidePD As Single
    Private sngAirsidePD As Single
    Private sngDesiredMaxPD As Single
    Private strGlycolType As String
    Private strCoilType As String
    Private strFinMaterial As String
    Private strTubeDia As String
    Private strFinType As String
    Private strTubeEnhancement As String
    Private strHand As String
    Private strManufacturer As String
    Private strCompany As String
    Private strGlycolNotice As String
    Private strFluidVelocityNotice As String
    Private strValidCircuitNotice As String
    Private strSelectionNotice As String
    Private strConnectSizingMethod As String
    Private strARIError As String
    Private strARICertMessage As String
    Private strConfigurationErrorDescription As String

    ''' <summary>
    ''' Added to the inverse fluid film coefficient when the tube inside resistance is formed.
    ''' </summary>
    Private ffi As Single
    Private tubeWallSurfaceTemp As Single
    ''' <summary>
    ''' Holds the latest surface temperature from GetTotalExternalArea. It is first the local fin
    ''' surface temperature, then it is overwritten by the leaving-end value once the wet section is
    ''' reached.
    ''' </summary>
    Private finSurfaceTemp As Object
    Private IsSensible As Boolean

    Private _validCircuitCount As Integer

    'Local Constants section - start declaring constants to be used.
    '__________________________________________________________
    Private Const cstMinFldVel As Double = 2.5 '(fps) 3.28(m/sec)

    ''' <summary>
    ''' Rating-scope limits in the units noted on each line. FluidVelocityStatus uses the fluid
    ''' velocity pairs from this group.
    ''' </summary>
    Private Const cstCoolARIminFV As Short = 100 '(fpm) 0.508(m/sec)
    Private Const cstCoolARImaxFV As Short = 800 '(fpm) 4.064(m/sec)
    Private Const cstSensibleCoolARImaxFV As Short = 1500 '(fpm)
    Private Const cstCoolARIminEDB As Short = 65 '(F)
    Private Const cstCoolARImaxEDB As Short = 120 '(F)
    Private Const cstCoolARIminEWB As Short = 60 '(F)
    Private Const cstCoolARImaxEWB As Short = 85 '(F)
    Private Const cstCoolARImaxEWBG As Short = 85 '(F)
    Private Const cstCoolARIminWV As Short = 0 '(ft3/hr)(gal/min)
    Private Const cstCoolARImaxWV As Short = 6 '(ft3/hr)(gal/min)
    Private Const cstCoolARImaxGV As Short = 6 '(ft3/hr)(gal/min)
    Private Const cstCoolARIminEWT As Short = 35 '(F)
    Private Const cstCoolARImaxEWT As Short = 65 '(F)
    Private Const cstCoolARIminEGT As Short = 0 '(F)
    Private Const cstCoolARImaxEGT As Short = 90 '(F)
    Private Const cstCoolARIminReynoldsG As Short = 700
    Private Const cstCoolARIminReynolds As Short = 3100

    ''' <summary>
    ''' A fluid or entering air temperature below this value triggers the freeze-protection check in
    ''' CheckGlycolPercent.
    ''' </summary>
    Private Const AriMinFinSurfaceTemp As Single = 32.0F '(F)
    Private Const AriFrostFinSurfaceTemp As Single = 35.0F '(F)

    ' Constants min and max values for cooling process for glycols
    Private Const cstCoolminEWB As Short = 45 '(F)
    ''' <summary>
    ''' Working fluid velocity limits. FluidVelocityStatus flags velocities below cstCoolminWV or
    ''' above the water or glycol maximum before it looks at the rating-scope limits.
    ''' </summary>
    Private Const cstCoolmaxEWB As Short = 100 '(F)
    Private Const cstCoolminWV As Double = 0.5 '(ft3/hr)(gal/min)
    Private Const cstCoolmaxWV As Short = 6 '(ft3/hr)(gal/min)
    Private Const cstCoolmaxGV As Short = 6 '(ft3/hr)(gal/min)

    Private Const cstMin38FPI As Short = 8
    Private Const cstMin12FPI As Short = 8
    Private Const cstMin58FPI As Short = 6
    Private Const cstMin118FPI As Short = 6

    Private Const cstMax4CH As Double = 72.5
    Private Const cstMax5CH As Short = 72

    ' Variables for debugging
    Dim debugFileStream As System.IO.FileStream

    Private Const SaturationPressure_C1 As Double = -10214.16462
    Private Const SaturationPressure_C2 As Double = -4.89350301
    Private Const SaturationPressure_C3 As Double = -0.00537657944
    Private Const SaturationPressure_C4 As Double = 1.92023769E-07
    Private Const SaturationPressure_C5 As Double = 3.55758316E-10
    Private Const SaturationPressure_C6 As Double = -9.03446883E-14
    Private Const SaturationPressure_C7 As Double = 4.1635019
    Private Const SaturationPressure_C8 As Double = -10440.39708
    Private Const SaturationPressure_C9 As Double = -11.2946496
    Private Const SaturationPressure_C10 As Double = -0.027022355
    Private Const SaturationPressure_C11 As Double = 0.00001289036
    Private Const SaturationPressure_C12 As Double = -2.478068E-09
    Private Const SaturationPressure_C13 As Double = 6.5459673


    ' ARI compliance Constants
    Private Const ARICertified As String = "Certified in accordance with the AHRI Forced-Circulation Air-Cooling and Air-Heating Coils Certification Program which is based on AHRI Standard 410 within the Range of Standard Rating Conditions listed in Table 1 of the Standard.  Certified units may be found in the AHRI Directory at www.ahridirectory.org."
    Private Const ARICompliance As String = "Coil is outside the scope of AHRI Standard 410."
    Private Const ARINotCertified As String = "Coil is NOT certified by AHRI"


    Private Const NASNotCertified As String = "Coil is outside the scope of AHRI Standard 410. The calculations used to predict coil performance are the same as those used for coils within the scope of AHRI Standard 410."

    Public isAHRI410Certified As Boolean
    Public isAHRICertified As Boolean

    ''' <summary>
    ''' Creates the five helper objects so each field is non-null before any calculation. clsRadRaw
    ''' and clsPhysConfig are replaced again in CalculateConstantStuff.
    ''' </summary>
    Public Sub New()

        GlyP = New GlycolProp
        AirPDrop = New AirPD
        FluidPDrop = New FluidPD
        clsRadRaw = New RaDRaW
        clsPhysConfig = New PhysicalConfig

    End Sub

    ''' <summary>
    ''' Copies the current geometry and material fields onto clsPhysConfig and writes each value to
    ''' the debug log. CalculateConstantStuff builds a new PhysicalConfig, so if it runs after this,
    ''' the ProgramLimits, CoilType and Hand values set here are not on the new object.
    ''' </summary>
    Private Sub AssignToPhyClass()

        WriteToDebugLog("AssignToPhyClass() - Start assigning coil properties to CoilEngine.", False)

        With clsPhysConfig
            .ProgramLimits = bolProgramLimits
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

            WriteToDebugLog(".ProgramLimits = " & bolProgramLimits, False)
            WriteToDebugLog(".CoilType = " & strCoilType, False)
            WriteToDebugLog(".NumRows = " & intRows, False)
            WriteToDebugLog(".FH = " & sngFinHeight, False)
            WriteToDebugLog(".FinMaterial = " & strFinMaterial, False)
            WriteToDebugLog(".FPI = " & intFPI, False)
            WriteToDebugLog(".FinThickness = " & sngFinThickness, False)
            WriteToDebugLog(".Hand = " & strHand, False)
            WriteToDebugLog(".Manufacturer = " & strManufacturer, False)
            WriteToDebugLog(".TubeDiam = " & strTubeDia, False)
            WriteToDebugLog(".TubeWallThick = " & sngTubeWallThickness, False)
        End With

        WriteToDebugLog("AssignToPhyClass() - Finished assigning coil properties to CoilEngine.", False)

    End Sub

    ''' <summary>
    ''' Sets the glycol percentage and the given temperature on the shared GlyP object, then reads
    ''' propylene properties when the type is PROPYLENE and ethylene properties for any other value.
    ''' Under Option Compare Text the match ignores case. The other three property functions follow
    ''' the same pattern, so GlyP always holds the temperature of the last lookup.
    ''' </summary>
    Private Function GlycolSpecificHeat(ByRef GlycolTemperature As Double) As Double

        GlyP.PercentGlycol = intGlycolPercentage
        GlyP.GlycolTemperature = GlycolTemperature

        Select Case strGlycolType
            Case "PROPYLENE"
                GlycolSpecificHeat = GlyP.GetPropSpecificHeat
            Case Else
                GlycolSpecificHeat = GlyP.GetEthSpecificHeat
        End Select

    End Function

    ''' <summary>
    ''' Same lookup as GlycolSpecificHeat. GetTotalExternalArea divides the result by 62.4 before
    ''' using it as a gravity ratio.
    ''' </summary>
    Private Function GlycolSpecificGravity(ByRef GlycolTemperature As Double) As Double

        GlyP.PercentGlycol = intGlycolPercentage
        GlyP.GlycolTemperature = GlycolTemperature
        Select Case strGlycolType
            Case "PROPYLENE"
                GlycolSpecificGravity = GlyP.GetPropSpecificGravity
            Case Else
                GlycolSpecificGravity = GlyP.GetEthSpecificGravity
        End Select

    End Function

    ''' <summary>
    ''' Same lookup pattern. The result feeds both the glycol film coefficient and its cube-root
    ''' property group.
    ''' </summary>
    Private Function GlycolThermalConductivity(ByRef GlycolTemperature As Double) As Double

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
    ''' Same lookup pattern. GetTotalExternalArea uses the result for kinematic viscosity and in the
    ''' cube-root group of the glycol film coefficient.
    ''' </summary>
    Private Function GlycolViscosity(ByRef GlycolTemperature As Double) As Double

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
    ''' Solves the mean fluid temperature and its specific heat together by fixed-point iteration.
    ''' Starting from a specific heat of 1.0, the mean temperature is EWT plus half the rise
    ''' qtValue/(flow × cp), and cp is then looked up at that temperature. For example, EWT 45,
    ''' qtValue 100000 and flow 50000 give 45 + 100000/(2 × 50000 × 1) = 46 on the first pass. The
    ''' loop ends when successive cp values differ by less than 0.005. sngTotalGlycolFlowRate must
    ''' be set before the call.
    ''' </summary>
    Private Sub SetMeanGlycolTemp(ByRef qtValue As Double)

        Dim cnt As Integer
        Dim sngCalcedSpecificHeat As Double
        Dim newGT As Double
        Dim oldGT As Double
        ' Records each cp value rounded to two decimals, so the loop can detect it revisiting a
        ' value.
        Dim visitedGT As Dictionary(Of Double, Double)

        visitedGT = New Dictionary(Of Double, Double)

        cnt = 0
        newGT = 1.0R

        Do

            cnt = cnt + 1
            Dim newGT2 = Math.Round(newGT, 2)
            ' Stops without converging on NaN, on a pass whose rounded cp has already been seen
            ' (which catches oscillation), or after 100 passes. In every such case dblMeanGT keeps
            ' the value from the previous pass.
            If Double.IsNaN(newGT) OrElse visitedGT.ContainsKey(newGT2) OrElse cnt > 100 Then

                'some fail over for when the heat transfer rate curve never gets a good result
                Exit Sub
            End If
            visitedGT.Add(newGT2, newGT2)

            sngCalcedSpecificHeat = newGT
            oldGT = sngCalcedSpecificHeat
            ' Half of qtValue/(flow × cp) is half the fluid temperature rise, so this is the
            ' arithmetic mean of the entering and leaving fluid temperatures.
            dblMeanGT = sngEWT + qtValue / (2.0R * sngTotalGlycolFlowRate * oldGT)
            newGT = GlycolSpecificHeat(dblMeanGT)

            If (Math.Abs(oldGT - newGT) < 0.005) Then

                Exit Do
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Returns "-" when no freeze check applies, otherwise a notice text. For a CW coil with EWT
    ''' below 32 F, or an HW coil with EDB below 32 F, a cubic in that temperature gives the
    ''' required glycol percentage for the named type. The notice is built when the set percentage
    ''' is lower. Types other than PROPYLENE or ETHYLENE give a required value of 0, and the type is
    ''' trimmed before matching.
    ''' </summary>
    Private Function CheckGlycolPercent() As String

        Dim LimitTemp As Single

        CheckGlycolPercent = "-"
        If strCoilType = "CW" And sngEWT < AriMinFinSurfaceTemp Then


            Select Case Trim(strGlycolType)

                Case "PROPYLENE"
                    ' Example: propylene at EWT 20 gives 35.882 − 14.882 − 3.322 − 0.284 ≈ 17.4. A
                    ' mixture under that value gets the notice, formatted as 17.4%.
                    LimitTemp = 35.882 - (0.74411 * sngEWT) - (0.0083052 * (sngEWT ^ 2)) - (0.000035542 * (sngEWT ^ 3))

                Case "ETHYLENE"
                    LimitTemp = 31.124 - (0.75084 * sngEWT) - (0.0059516 * (sngEWT ^ 2)) - (0.000013168 * (sngEWT ^ 3))

                Case Else
                    LimitTemp = 0

            End Select

            If intGlycolPercentage < LimitTemp Then

                CheckGlycolPercent = "Current entering fluid temperature requires a " & String.Format("{0:##.#}%", LimitTemp) & " glycol mixture to prevent freezing."
            End If

        ElseIf strCoilType = "HW" And sngEDB < AriMinFinSurfaceTemp Then


            Select Case Trim(strGlycolType)

                Case "PROPYLENE"
                    LimitTemp = 35.882 - (0.74411 * sngEDB) - (0.0083052 * (sngEDB ^ 2)) - (0.000035542 * (sngEDB ^ 3))

                Case "ETHYLENE"
                    LimitTemp = 31.124 - (0.75084 * sngEDB) - (0.0059516 * (sngEDB ^ 2)) - (0.000013168 * (sngEDB ^ 3))

                Case Else
                    LimitTemp = 0

            End Select

            ' For HW, the WATER type always gets this notice, whatever its percentage, ahead of
            ' the computed limit.
            If Trim(strGlycolType) = "WATER" Then
                CheckGlycolPercent = "A water - glycol mixture is required to protect coil if fluid flow is interrupted at the specified EDB."
            ElseIf intGlycolPercentage < LimitTemp Then

                CheckGlycolPercent = "A " & String.Format("{0:##.#}%", LimitTemp) & " glycol mixture is required to protect coil if fluid flow is interrupted at the specified EDB."

            End If
        End If

    End Function

    ''' <summary>
    ''' Classifies sngGlycolVelocity against the water or glycol limits, chosen by whether the
    ''' glycol percentage is positive. The minimum is tested first, then the maximum, then the
    ''' rating-scope range. A velocity that passes all three leaves the function at its default of
    ''' 0. With water, 0.3 returns 2, 7 returns 4 and 3 returns 0. sngGlycolVelocity is set by
    ''' GetTotalExternalArea, so that must run first.
    ''' </summary>
    Private Function FluidVelocityStatus() As Short

        'return values
        '0 = velocity within limits
        '1 = velocity outside ARI limits
        '2 = less than min (warning only)
        '4 = more than max (warning only)

        If intGlycolPercentage > 0 Then

            If sngGlycolVelocity < cstCoolminWV Then
                FluidVelocityStatus = 2

            ElseIf sngGlycolVelocity > cstCoolmaxGV Then
                FluidVelocityStatus = 4

            ElseIf sngGlycolVelocity < cstCoolARIminWV Or sngGlycolVelocity > cstCoolARImaxGV Then
                FluidVelocityStatus = 1
            End If

        Else

            If sngGlycolVelocity < cstCoolminWV Then
                FluidVelocityStatus = 2

            ElseIf sngGlycolVelocity > cstCoolmaxWV Then
                FluidVelocityStatus = 4

            ElseIf sngGlycolVelocity < cstCoolARIminWV Or sngGlycolVelocity > cstCoolARImaxWV Then
                FluidVelocityStatus = 1
            End If
        End If

    End Function

    ''' <summary>
    ''' Gives a starting total capacity from a linear fit in rows, EDB, standard face velocity, EWT
    ''' and EWB, scaled by face area; results of 15 or less are replaced by 15.25. As a side effect
    ''' it sets dblLeavingAirEnth from that guess. If the leaving enthalpy would fall below 10, it
    ''' is held at 10 and the capacity is cut back to match. The factors of 1000 convert between
    ''' this capacity and the enthalpy balance. Needs the fields set by CalculateConstantStuff.
    ''' </summary>
    Private Function GetRatingCapFirstGuess() As Double

        Dim microScopic As Double
        Dim massicScopic As Double

        massicScopic = (3.09 * intRows + 0.3042 * sngEDB + 0.01928 * sngStdFaceVelocity - 0.7413 * sngEWT + 0.6844 * sngEWB - 43.0) * sngFaceArea
        If massicScopic > 15.0R Then
            microScopic = massicScopic
        Else
            microScopic = 15.25R
        End If


        ' Example: entering enthalpy 30, air mass flow 10000 and a guess of 250 give 30 −
        ' 250000/10000 = 5. The leaving enthalpy then becomes 10 and the capacity 10000 × 20 /
        ' 1000 = 200.
        dblLeavingAirEnth = dblEnteringAirEnth - ((microScopic * 1000) / sngAirMassFlow)
        If dblLeavingAirEnth < 10.0R Then
            dblLeavingAirEnth = 10.0R
            microScopic = sngAirMassFlow * (dblEnteringAirEnth - dblLeavingAirEnth) / 1000.0R
        End If

        Return microScopic

    End Function

    ''' <summary>
    ''' Prepares every quantity that stays fixed while capacity is iterated. It rebuilds
    ''' clsPhysConfig from the geometry fields and lets it derive tube data. It then computes face
    ''' area in square feet from fin length and height (24 × 36 / 144 = 6), standard and actual face
    ''' velocity (3000 SCFM over 6 is 500), entering enthalpy, dew point, and saturated enthalpy at
    ''' the dew point. The RaDRaW helper then supplies the dry and wet air-side values.
    ''' </summary>
    Private Sub CalculateConstantStuff()

        clsRadRaw = New RaDRaW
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

        ' Scales with the square of the tube inside diameter times the circuit count. An inside
        ' diameter of 0.5 with 10 circuits gives 0.00545 × 0.25 × 10 ≈ 0.0136.
        ' GetTotalExternalArea reads it to turn fluid flow into mass flux.
        dblTotalCrossSectionalArea = 0.00545R * (clsPhysConfig.TubeID * clsPhysConfig.TubeID * intNumberOfCircuits)
        sngStdFaceVelocity = sngSCFM / sngFaceArea ' formerly called sngFPM in VB6
        sngActFaceVelocity = sngCFM / sngFaceArea

        ' The psychrometric calls use sngBP, so the pressure field must be set before this method
        ' runs.
        dblEnteringAirEnth = Enthalpy(sngBP, sngEDB, sngEWB)
        sngEnteringAirDewPoint = DewPoint(sngBP, sngEDB, sngEWB)
        dblSatEnthAtDewPoint = Enthalpy(sngBP, sngEnteringAirDewPoint, sngEnteringAirDewPoint)


        With clsRadRaw
            .CoilType = strCoilType
            .FinType = strFinType
            .TubeDia = strTubeDia
            .FPI = intFPI
            .Rows = intRows
            .FaceVelocity = sngStdFaceVelocity
        End With


        'these are all the data that array is returning
        dblRaD = clsRadRaw.RaD()
        dblRaW = clsRadRaw.RaW()

        ' Checked after both air-side values are read. On a configuration error the error fields
        ' are copied, and dblRmD and sngAirMassFlow keep whatever values they had before.
        If clsRadRaw.ConfigurationError = True Then
            strConfigurationErrorDescription = clsRadRaw.ConfigurationErrorDescription
            bolConfigurationError = clsRadRaw.ConfigurationError

        Else
            ' GetRm takes the film coefficient, which is the inverse of the dry air-side
            ' resistance.
            dblRmD = clsPhysConfig.GetRm(1.0R / dblRaD)

            Dim sngVolume As Single
            Dim sngAirMassFlowDefault As Single
            sngVolume = Volume(sngBP, sngEDB, sngEWB)
            sngAirMassFlowDefault = 13.353531F
            ' With bolCalcSCFM set, mass flow is actual CFM × 60 over the specific volume at the
            ' entering state; otherwise a fixed divisor replaces the volume. Example: 3000 CFM
            ' with a volume of 13.5 gives 3000 × 60 / 13.5 ≈ 13333.
            If bolCalcSCFM = True Then
                sngAirMassFlow = sngCFM * 60 / sngVolume
            Else
                sngAirMassFlow = sngCFM * 60 / sngAirMassFlowDefault
            End If


        End If

    End Sub


    ''' <summary>
    ''' Returns the external surface needed to transfer qtValue of total heat, or 0 when that
    ''' capacity cannot be reached. It sets the leaving air enthalpy, iterates the mean fluid
    ''' temperature, and derives fluid properties, velocity, Reynolds number and the tube-side film
    ''' coefficient. From these it finds where the surface turns wet, sizes the dry part with a
    ''' log-mean temperature difference and the wet part with a log-mean enthalpy difference, and
    ''' adds them. bolCapTooHigh, bolFullyWet, bolFullyDry, sngWetPortion, sngLWT and
    ''' sngGlycolVelocity are left set for the caller.
    ''' </summary>
    Private Function GetTotalExternalArea(ByRef qtValue As Single) As Double

        Dim dblSpecificHeatWater As Double
        Dim dblglycolSpecificGravity As Double
        Dim dblGlycolThermalCondtivity As Double
        Dim dblGlycolViscosity As Double
        Dim dblKinematicViscosity As Double
        Dim dblMassGlycolFlowRate As Double
        Dim dblHeatTransferCoefficientGlycol As Double
        Dim dblTotalTubeInsideResistance As Double
        Dim dblRatingAirTotalEnthalpy As Double
        Dim dblAirEnthalpySaturated As Double
        Dim sngAverageSurfaceTemperature As Single
        Dim dblAverageSaturatedAirEnthalpy As Double
        Dim dblAverageFilmCoefficientAir As Double
        Dim dblAverageSaturatedAirEnthalpyLocalWet As Double
        Dim dblRatioGlycolSurfaceToAirStreamHeatTransferRes As Double
        Dim dblBpfPhi As Double
        Dim sngSurfaceTempLH2WetCoil As Single
        Dim dblRambda As Double
        Dim dblRWprime As Double
        Dim dblAirEnthalpyChangeOfUnitTemp As Double
        Dim dblExpsValue As Double
        Dim dblAirEnthalpyFilmDry As Double
        Dim dblDryCoilExDryBulb As Double
        Dim sngDryCoilExDryBulb As Single
        Dim dblAirEnthalpyDifference As Double
        Dim dblAirEnthalpyChange As Double
        Dim dblTotalExternalArea As Double
        Dim sngRatingDewPointTemp As Single
        Dim sngRatingDryBulbTemp As Single

        Try

            'Beacause of the upper and lower hit limits on the 2D surface there are going to be 
            'some flow rates, Q (ie. size of the coil) that we can never hit, so don't try.
            bolCapTooHigh = False


            ' qtValue over air mass flow is the enthalpy drop. A drop that reaches the whole
            ' entering enthalpy returns 0 with bolCapTooHigh set.
            dblLeavingAirEnth = dblEnteringAirEnth - qtValue / sngAirMassFlow

            'cannot recover more total heat than there is in the inlet air
            If dblLeavingAirEnth <= 0 Then
                bolCapTooHigh = True
                Exit Function
            End If

            'first guess
            sngTotalGlycolFlowRate = sngGPM / intNumberOfBanks * 500


            'now need to know FLAIT which is variable
            'this is a four variable problem and all four need to be consistient to solve. Also SG is very important
            '  SO when sngTotalGlycolFlowRate is used in the glycol functions then it must match the glycol concentration


            'changing the way this section works, now need to always qt as argument to this function
            'this means that all this must be done iteratively
            'iterations:
            '   wt
            '   sg
            '   specific heat
            '   kinematic viscosity
            '   thermal conductivity
            '   Nu and therefor h2


            SetMeanGlycolTemp(qtValue)

            ' All four properties are taken at the mean temperature just solved. The flow used to
            ' solve it was the unweighted first guess of GPM × 500 per bank, set just above.
            dblSpecificHeatWater = GlycolSpecificHeat(dblMeanGT)      '502
            ' Dividing by 62.4 gives the ratio used below. Both the fluid mass flow and the
            ' kinematic viscosity depend on it.
            dblglycolSpecificGravity = GlycolSpecificGravity(dblMeanGT) / 62.4R

            'thermal conductivity must be in Btu/(hr.ft.F*12)
            dblGlycolThermalCondtivity = GlycolThermalConductivity(dblMeanGT)

            dblGlycolViscosity = GlycolViscosity(dblMeanGT)

            'kinematic viscosity  (vk)m2/sec
            dblKinematicViscosity = dblGlycolViscosity / (224500 * dblglycolSpecificGravity)

            'now the flow rate through the heat exchanger per circuit
            'lb/hr = SG * gpm * 500
            sngTotalGlycolFlowRate = sngGPM / intNumberOfBanks * dblglycolSpecificGravity * 500

            ' Flow per bank, now weighted by the gravity ratio, spread over the total circuit
            ' cross-section.
            dblMassGlycolFlowRate = sngTotalGlycolFlowRate / dblTotalCrossSectionalArea


            ' Divides out the same 224500 × gravity-ratio factor as the kinematic viscosity, so
            ' velocity and viscosity share one unit basis for the Reynolds number.
            sngGlycolVelocity = dblMassGlycolFlowRate / (224500 * dblglycolSpecificGravity)

            'first check the glycol flow rate
            dblReynoldsNum = (sngGlycolVelocity * clsPhysConfig.TubeID) / (12.0R * dblKinematicViscosity)
            Dim tmpReynoldsNum As Double


            Dim FiArea, LTD, FiLTD As Single
            FiArea = 1
            ' The ratio of fin length to tube inside diameter picks the correction curve below.
            ' FiArea stays 1 and only scales the glycol coefficient.
            LTD = (sngFinLength / (clsPhysConfig.TubeID))

            ' A NaN Reynolds number ends the function, returning 0 without setting bolCapTooHigh.
            If Double.IsNaN(dblReynoldsNum) Then
                'error out
                Exit Function
            End If


            ' Up to Reynolds 10000, the correction FiLTD comes from curve fits in Reynolds number
            ' at LTD 25, 50, 75, 100, 150, 250 and 500, blended linearly between neighbours; above
            ' 10000 it is 1. The curves are evaluated with Reynolds held at no less than 2100, and
            ' the real value is restored afterwards for HTFactorG.
            If dblReynoldsNum <= 10000 Then

                tmpReynoldsNum = dblReynoldsNum

                If dblReynoldsNum <= 2100 Then
                    dblReynoldsNum = 2100
                End If

                If LTD < 25 Then
                    FiLTD = 1.712401 - (0.0003312894 * dblReynoldsNum) + (0.00000006281569 * dblReynoldsNum ^ 2) - (0.000000000005414633 * dblReynoldsNum ^ 3) +
                    (0.0000000000000001733872 * dblReynoldsNum ^ 4)
                ElseIf LTD >= 25 And LTD < 50 Then

                    Dim FiArea_25And50 As Single
                    Dim FiArea_50 As Single

                    FiArea_25And50 = 1.712401 - (0.0003312894 * dblReynoldsNum) + (0.00000006281569 * dblReynoldsNum ^ 2) - (0.000000000005414633 * dblReynoldsNum ^ 3) +
                    (0.0000000000000001733872 * dblReynoldsNum ^ 4)
                    FiArea_50 = 1
                    ' Between 25 and 50 the blend runs from the low curve at 25 to exactly 1 at
                    ' 50. The next branch starts from 1 at LTD 50, so the result is continuous
                    ' there.
                    FiLTD = FiArea_50 - (FiArea_50 - FiArea_25And50) * ((50 - LTD) / 25)

                ElseIf LTD >= 50 And LTD < 75 Then

                    Dim FiArea_50, FiArea_100 As Single

                    FiArea_50 = 1
                    FiArea_100 = 0.5748875 + (0.0002241561 * dblReynoldsNum) - (0.00000004794713 * dblReynoldsNum ^ 2) + (0.000000000004641851 * dblReynoldsNum ^ 3) -
                      (0.0000000000000001664469 * dblReynoldsNum ^ 4)
                    ' Example: LTD 60 gives FiLTD = F100 − (F100 − 1) × 15/25 = 0.4 × F100 + 0.6,
                    ' where F100 is the fit on the line above.
                    FiLTD = FiArea_100 - (FiArea_100 - FiArea_50) * ((75 - LTD) / 25)

                ElseIf LTD >= 75 And LTD < 100 Then

                    Dim FiArea_50, FiArea_100 As Single

                    FiArea_50 = 0.5748875 + (0.0002241561 * dblReynoldsNum) - (0.00000004794713 * dblReynoldsNum ^ 2) + (0.000000000004641851 * dblReynoldsNum ^ 3) -
                      (0.0000000000000001664469 * dblReynoldsNum ^ 4)
                    FiArea_100 = 0.492085 + (0.000197677 * dblReynoldsNum) - (0.00000002947252 * dblReynoldsNum ^ 2) + (0.000000000001931469 * dblReynoldsNum ^ 3) -
                      (0.0000000000000000452728 * dblReynoldsNum ^ 4)
                    FiLTD = FiArea_100 - (FiArea_100 - FiArea_50) * ((100 - LTD) / 25)

                ElseIf LTD >= 100 And LTD < 150 Then

                    Dim FiArea_100, FiArea_150 As Single
                    FiArea_100 = 0.492085 + (0.000197677 * dblReynoldsNum) - (0.00000002947252 * dblReynoldsNum ^ 2) + (0.000000000001931469 * dblReynoldsNum ^ 3) -
                      (0.0000000000000000452728 * dblReynoldsNum ^ 4)
                    FiArea_150 = 0.05583115 + (0.0004399479 * dblReynoldsNum) - (0.0000000815469 * dblReynoldsNum ^ 2) + (0.000000000006889958 * dblReynoldsNum ^ 3) -
                    (0.0000000000000002191246 * dblReynoldsNum ^ 4)
                    FiLTD = FiArea_150 - (FiArea_150 - FiArea_100) * ((150 - LTD) / 50)

                ElseIf LTD >= 150 And LTD < 250 Then
                    Dim FiArea_150, FiArea_250 As Single
                    FiArea_150 = 0.05583115 + (0.0004399479 * dblReynoldsNum) - (0.0000000815469 * dblReynoldsNum ^ 2) + (0.000000000006889958 * dblReynoldsNum ^ 3) -
                    (0.0000000000000002191246 * dblReynoldsNum ^ 4)
                    FiArea_250 = -0.08048907 + (0.0004853104 * dblReynoldsNum) - (0.00000008979356 * dblReynoldsNum ^ 2) + (0.000000000007715178 * dblReynoldsNum ^ 3) -
                    (0.0000000000000002509077 * dblReynoldsNum ^ 4)
                    FiLTD = FiArea_250 - (FiArea_250 - FiArea_150) * ((250 - LTD) / 100)

                ElseIf LTD >= 250 And LTD < 500 Then
                    Dim FiArea_250, FiArea_500 As Single
                    FiArea_250 = -0.08048907 + (0.0004853104 * dblReynoldsNum) - (0.00000008979356 * dblReynoldsNum ^ 2) + (0.000000000007715178 * dblReynoldsNum ^ 3) -
                    (0.0000000000000002509077 * dblReynoldsNum ^ 4)
                    FiArea_500 = -0.1054744 + (0.0004096119 * dblReynoldsNum) - (0.00000006064335 * dblReynoldsNum ^ 2) + (0.000000000004094915 * dblReynoldsNum ^ 3) -
                    (0.0000000000000001020834 * dblReynoldsNum ^ 4)
                    FiLTD = FiArea_500 - (FiArea_500 - FiArea_250) * ((500 - LTD) / 250)
                Else
                    ' LTD of 500 or more uses the last curve without blending.
                    FiLTD = -0.1054744 + (0.0004096119 * dblReynoldsNum) - (0.00000006064335 * dblReynoldsNum ^ 2) + (0.000000000004094915 * dblReynoldsNum ^ 3) -
                    (0.0000000000000001020834 * dblReynoldsNum ^ 4)
                End If

                dblReynoldsNum = tmpReynoldsNum

            ElseIf dblReynoldsNum > 10000 Then
                FiLTD = 1
            End If


            Dim FactorG As Double
            ' HTFactorG receives the unclamped Reynolds number restored above.
            FactorG = HTFactorG(dblReynoldsNum)

            ' Energy balance on the fluid. For example, EWT 45, qtValue 100000, flow 50000 and cp
            ' 1 give 47.
            sngLWT = sngEWT + qtValue / (sngTotalGlycolFlowRate * dblSpecificHeatWater)

            ' A leaving fluid temperature above the entering air dry bulb is treated as an
            ' unreachable capacity.
            If sngLWT > sngEDB Then
                bolCapTooHigh = True
                Exit Function
            End If

            'the slope of the entering and leaving air enthalpy
            dblAirEnthalpyChange = (sngLWT - sngEWT) / (dblEnteringAirEnth - dblLeavingAirEnth)

            ' Water uses a velocity-power correlation with the mean fluid temperature and the tube
            ' diameter. Glycol uses the Reynolds-based factor, the LTD correction and a cube-root
            ' property group.
            If intGlycolPercentage = 0 Then
                dblHeatTransferCoefficientGlycol = 150 * (1 + 0.011 * ((sngEWT + sngLWT) / 2)) * Math.Exp(Math.Log(sngGlycolVelocity) * 0.8R) / Math.Exp(Math.Log(clsPhysConfig.TubeID) * 0.2R)
            Else
                dblHeatTransferCoefficientGlycol = 16.1 * FactorG * FiArea * FiLTD * (dblGlycolThermalCondtivity / clsPhysConfig.TubeID) * Math.Exp(Math.Log(dblSpecificHeatWater * dblGlycolViscosity / 2.42R / dblGlycolThermalCondtivity) * 0.3333333333333333)
            End If

            ' tube inside resistance
            dblTotalTubeInsideResistance = clsPhysConfig.SurfaceRatio * (1 / dblHeatTransferCoefficientGlycol + ffi)

            'the ratio of the total heat transfer coefficient over the air side coefficient
            dblRatioGlycolSurfaceToAirStreamHeatTransferRes = (dblTotalTubeInsideResistance + dblRmD) / (0.243R * dblRaW)

            'BPF
            dblBpfPhi = (sngEnteringAirDewPoint - sngLWT + (dblAirEnthalpyChange * dblEnteringAirEnth) + (dblRatioGlycolSurfaceToAirStreamHeatTransferRes * dblSatEnthAtDewPoint)) /
             (dblRatioGlycolSurfaceToAirStreamHeatTransferRes + dblAirEnthalpyChange)

            ' dblBpfPhi is the boundary air enthalpy estimated with the dry metal resistance. A
            ' value above the entering enthalpy is clamped to it and marks the coil fully wet for
            ' the first surface estimate.
            If dblBpfPhi > dblEnteringAirEnth Then
                dblBpfPhi = dblEnteringAirEnth
                bolFullyWet = True
                dblDryCoilArea = 0.0R
            Else
                bolFullyWet = False
            End If

            'local leaving air dry bulb
            dblDryCoilExDryBulb = sngLWT - dblAirEnthalpyChange * (dblEnteringAirEnth - dblBpfPhi)

            'set surface temp average for raw
            If bolFullyWet = True Then

                ' The average surface temperature for the first wet estimate is taken midway
                ' between EWT and either LWT (fully wet) or the local dry exit temperature.
                sngSurfaceTempLH2WetCoil = 0.5R * (sngEWT + sngLWT)
            Else

                ' this is the surface temp for what I call "Local" Wet coil
                sngSurfaceTempLH2WetCoil = 0.5R * (sngEWT + dblDryCoilExDryBulb)
            End If


            'set surface average air enthalpy for rawprime
            If bolFullyWet = True Then

                dblAverageSaturatedAirEnthalpy = 0.5R * (dblEnteringAirEnth + dblLeavingAirEnth)
            Else

                dblAverageSaturatedAirEnthalpy = 0.5R * (dblBpfPhi + dblLeavingAirEnth)
            End If


            'this is the "Local" fin surface temperature
            sngAverageSurfaceTemperature = GetSurfaceTemp(dblRatioGlycolSurfaceToAirStreamHeatTransferRes, sngSurfaceTempLH2WetCoil, dblAverageSaturatedAirEnthalpy)

            ' This result is stored as the local fin surface temperature, then used to find the
            ' wet film coefficient.
            finSurfaceTemp = sngAverageSurfaceTemperature

            ' Saturated enthalpy gain over one degree at the surface temperature, divided by the
            ' specific heat there. Dividing this by dblRaW gives the input GetRm needs for the wet
            ' metal resistance.
            dblAverageFilmCoefficientAir = (Enthalpy(sngBP, sngAverageSurfaceTemperature + 1, sngAverageSurfaceTemperature + 1) - Enthalpy(sngBP, sngAverageSurfaceTemperature, sngAverageSurfaceTemperature)) / SpecHeat(sngBP, sngAverageSurfaceTemperature, sngAverageSurfaceTemperature)


            dblRWprime = dblAverageFilmCoefficientAir / dblRaW
            dblRmW = clsPhysConfig.GetRm(dblRWprime)

            'average film coefficient of air is calculated using the air temperature leaving the dry coil.
            'For all calculations below the dry coil, the air conditions remain constant, So the same Rmprime is used
            'throughout. This value is calculated using the average surface temperature of all the dry coil value,
            'which is the same as the fin surface temp value calculated above,

            dblRambda = (dblTotalTubeInsideResistance + dblRmW) / (0.243R * dblRaW)
            ' The boundary enthalpy is solved again with dblRmW in place of dblRmD. This second
            ' value decides the dry/wet split.
            dblAirEnthalpyBoun = (sngEnteringAirDewPoint - sngLWT + (dblAirEnthalpyChange * dblEnteringAirEnth) + (dblRambda * dblSatEnthAtDewPoint)) /
             (dblRambda + dblAirEnthalpyChange)

            'below calculates the area of the dry portion of the coil
            If dblAirEnthalpyBoun < dblEnteringAirEnth Then


                bolFullyWet = False

                ' bolFullyDry, read right after CheckIfFullyDry, chooses between sizing the dry
                ' part up to the boundary and sizing the whole duty as dry.
                CheckIfFullyDry()
                If bolFullyDry = False Then


                    ' Heat removed before the boundary, and the air dry bulb there, using the same
                    ' 0.243 factor applied elsewhere to dblRaW.
                    dblAirEnthalpyDifference = sngAirMassFlow * (dblEnteringAirEnth - dblAirEnthalpyBoun)
                    dblDryCoilExDryBulb = sngEDB - (dblAirEnthalpyDifference / (0.243R * sngAirMassFlow))
                    dblAirEnthalpySaturated = sngLWT - (dblAirEnthalpyChange * (dblEnteringAirEnth - dblAirEnthalpyBoun))

                    ' If the fluid temperature at the boundary is not below the air temperature
                    ' there, the logarithm below has no valid argument, so the capacity is
                    ' rejected.
                    If dblAirEnthalpySaturated >= dblDryCoilExDryBulb Then
                        bolCapTooHigh = True
                        Exit Function
                    End If

                    'LMTD  lmtdDryPortionOfCoil
                    dblExpsValue = (sngEDB - sngLWT - (dblDryCoilExDryBulb - dblAirEnthalpySaturated)) / Math.Log((sngEDB - sngLWT) / (dblDryCoilExDryBulb - dblAirEnthalpySaturated))
                Else
                    bolFullyWet = False
                    dblAirEnthalpyFilmDry = 0.0#
                    dblAirEnthalpyDifference = sngAirMassFlow * (dblEnteringAirEnth - dblLeavingAirEnth)

                    sngDryCoilExDryBulb = sngEDB - (dblAirEnthalpyDifference / (0.243R * sngAirMassFlow))


                    If sngEWT >= sngDryCoilExDryBulb Then
                        bolCapTooHigh = True
                        Exit Function
                    End If
                    ' Example: EDB 80, LWT 55, a dry exit of 65 and EWT 50 give (25 −
                    ' 15)/ln(25/15) ≈ 19.6.
                    dblExpsValue = (sngEDB - sngLWT - (sngDryCoilExDryBulb - sngEWT)) / Math.Log(CDbl((sngEDB - sngLWT) / (sngDryCoilExDryBulb - sngEWT)))

                End If

                ' Dry area is the heat moved times the total dry resistance (fluid side, dry air
                ' side and dry metal) over that log-mean difference.
                dblDryCoilArea = (dblAirEnthalpyDifference * ((dblTotalTubeInsideResistance + dblRaD) + dblRmD)) / dblExpsValue

                If bolFullyDry Then

                    GetTotalExternalArea = dblDryCoilArea
                    Exit Function

                End If


            Else
                ' A boundary at or above the entering enthalpy means there is no dry part, so the
                ' dry area and dry heat are zero.
                bolFullyWet = True
                bolFullyDry = False
                dblDryCoilArea = 0.0R
                dblAirEnthalpyDifference = 0.0#

            End If


            'Start calculate the air enthalpy change for the local wet portion of the coil
            If bolFullyWet = True Then

                dblAirEnthalpyChangeOfUnitTemp = qtValue

            Else
                ' The wet part must move what the dry part did not. If nothing is left, the coil
                ' is fully dry and the dry area is returned.
                dblAirEnthalpyChangeOfUnitTemp = qtValue - dblAirEnthalpyDifference

            End If

            If dblAirEnthalpyChangeOfUnitTemp <= 0 Then
                dblAirEnthalpyChangeOfUnitTemp = 0
                bolFullyDry = True
                GetTotalExternalArea = dblDryCoilArea
                Exit Function
            End If

            If bolFullyWet = True Then

                ' Surface temperatures at the two ends of the wet section. For a partly wet coil,
                ' the entering end sits at the entering dew point.
                sngRatingDewPointTemp = GetSurfaceTemp(dblRambda, sngLWT, dblEnteringAirEnth)
            Else

                sngRatingDewPointTemp = sngEnteringAirDewPoint
            End If

            sngRatingDryBulbTemp = GetSurfaceTemp(dblRambda, sngEWT, dblLeavingAirEnth)

            finSurfaceTemp = sngRatingDryBulbTemp

            If bolFullyWet = True Then

                dblRatingAirTotalEnthalpy = Enthalpy(sngBP, sngRatingDewPointTemp, sngRatingDewPointTemp)
            Else

                dblRatingAirTotalEnthalpy = dblSatEnthAtDewPoint
            End If

            dblAirEnthalpySaturated = Enthalpy(sngBP, sngRatingDryBulbTemp, sngRatingDryBulbTemp)
            ' Both log-mean terms below need a positive difference at each end. A leaving enthalpy
            ' at or below the saturated surface value, or a boundary at or below the entering-end
            ' value, rejects the capacity.
            If dblLeavingAirEnth <= dblAirEnthalpySaturated Then
                bolCapTooHigh = True
                Exit Function
            End If

            If dblAirEnthalpyBoun <= dblRatingAirTotalEnthalpy Then
                bolCapTooHigh = True
                Exit Function
            End If

            If bolFullyWet = True Then


                ' Log-mean enthalpy difference across the wet section. It starts from the entering
                ' enthalpy if the coil is fully wet, or from the boundary enthalpy otherwise.
                dblAverageSaturatedAirEnthalpyLocalWet = (dblEnteringAirEnth - dblRatingAirTotalEnthalpy - (dblLeavingAirEnth - dblAirEnthalpySaturated)) / Math.Log(CDbl((dblEnteringAirEnth - dblRatingAirTotalEnthalpy) / (dblLeavingAirEnth - dblAirEnthalpySaturated)))
            Else


                dblAverageSaturatedAirEnthalpyLocalWet = (dblAirEnthalpyBoun - dblRatingAirTotalEnthalpy - (dblLeavingAirEnth - dblAirEnthalpySaturated)) / Math.Log(CDbl((dblAirEnthalpyBoun - dblRatingAirTotalEnthalpy) / (dblLeavingAirEnth - dblAirEnthalpySaturated)))
            End If

            ' Wet area is 0.243 × dblRaW × wet heat over that mean difference.
            dblWetCoilArea = 0.243 * dblRaW * dblAirEnthalpyChangeOfUnitTemp / dblAverageSaturatedAirEnthalpyLocalWet

            ' Example: a dry area of 30 and a wet area of 70 give a total of 100 and sngWetPortion
            ' 0.7.
            If bolFullyWet = False Then

                dblTotalExternalArea = dblDryCoilArea + dblWetCoilArea
                sngWetPortion = dblWetCoilArea / dblTotalExternalArea
            Else

                dblTotalExternalArea = dblWetCoilArea
                sngWetPortion = 1.0R
            End If

            ' An exception anywhere in the Try block ends the function, returning 0 with no error
            ' raised.
            GetTotalExternalArea = dblTotalExternalArea

        Catch ex As Exception

        End Try

    End Function

End Class
