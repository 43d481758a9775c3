' Rates and selects direct-expansion cooling coils. Callers set air, refrigerant and geometry
' through properties, each of which raises bolChangedFlag, and any public getter then reruns
' SetSCFM and GetCapacity. GetCapacity searches for the total capacity whose required external
' area equals the coil's real area, with GetTotalExternalArea splitting that area into dry and wet
' parts; it backs off whenever a trial is flagged too high. Rating and Selection build candidate
' circuitings, score each one through GetQT, choose one and hand it to DXCircuitSplits to be
' divided into distributor feeds. ValidARIRange then grades the result against the standard's
' limits. Nearly all state lives in shared fields, so the order of calls matters.
Option Compare Text
Option Explicit On

#Region "Imports"
Imports System.Math
#End Region

Public Class DXCoilBuzz

#Region "Global Variable Section"
    ''' <summary>
    ''' Pressure-drop helpers. GetCapacity replaces both with new instances at its start and sets
    ''' them to Nothing once a rating converges, so they only carry state within one capacity
    ''' solution.
    ''' </summary>
    Private AirPDrop As New AirPD
    Private FluidPDrop As New FluidPD
    ''' <summary>
    ''' clsRadRaw supplies the dry air-side resistance for the current fin, tube and face velocity,
    ''' and clsPhysConfig holds the geometry and derived areas. clsNistRefProp is created for each
    ''' set of property lookups and released right after. CalculateConstantStuff recreates all
    ''' three, so anything set on them earlier is discarded.
    ''' </summary>
    Private clsRadRaw As New RaDRaW
    Private clsPhysConfig As New PhysicalConfig
    Private clsNistRefProp As New Nist7

    ''' <summary>
    ''' Every property setter raises bolChangedFlag, and so do the circuit loops before each GetQT.
    ''' The public getters rerun SetSCFM and GetCapacity only while it is True, and GetCapacity
    ''' clears it only on a converged rating. A failed rating therefore leaves it raised, and the
    ''' next getter retries.
    ''' </summary>
    Private bolChangedFlag As Boolean
    Private bolProgramLimits As Boolean
    Private bolSelectionError As Boolean
    Private bolCalcSCFM As Boolean
    ''' <summary>
    ''' bolFullyWet, bolFullyDry, bolCapTooHigh and bolTooMuchRPD are outputs of the latest
    ''' GetTotalExternalArea call. The capacity loops read them right after each call, so no other
    ''' area evaluation may run in between.
    ''' </summary>
    Private bolFullyWet As Boolean
    Private bolCapTooHigh As Boolean
    Private bolFullyDry As Boolean
    Private bolProblemInReduceCap As Boolean
    Private bolCoilDoesDuty As Boolean
    Private bolTooMuchRPD As Boolean
    Private bolConfigurationError As Boolean
    Private bolForcedCircuiting As Boolean
    Private bolEnableDebug As Boolean
    Private bolReturnAllGoodCircuits As Boolean

    ''' <summary>
    ''' intGoodCircuits counts the usable rows of sngSerp. intNumberOfBanks divides the supplied
    ''' airflow into a per-bank flow, and capacities are multiplied back by it. intNumberOfCircuits
    ''' is overwritten by every circuit loop before a rating.
    ''' </summary>
    Private intGoodCircuits As Integer,
        intNumberOfCircuits As Short,
        intGoodPhysicalCircuits As Short,
        intRows As Short,
        intNumberOfBanks As Short,
        intFPI As Short,
        intNumFeed As Short,
        intNozzleNo As Short,
        intFPImin As Short,
        intMaxFPI As Short,
        intSuperHeat As Short,
        intErrorNum As Short,
        intDebugFileNum As Short

    ''' <summary>
    ''' These hold air enthalpies in Btu/lb dry air, refrigerant enthalpies and pressures from the
    ''' property library, resistances per unit area and areas in ft². dblReduceCapArea carries the
    ''' area of the last capacity accepted by ReduceCapTillTotalExternalAreaOk back to GetCapacity.
    ''' </summary>
    Private dblEnteringAirEnth As Double,
        dblLeavingAirEnth As Double,
        dblSatEnthAtDewPoint As Double,
        dblAirEnthalpyBoun As Double,
        dblDryCoilArea As Double,
        dblTotalCrossSectionalArea As Double,
        dblWetCoilArea As Double,
        dblRmD As Double,
        dblRaD As Double,
        dblRaW As Double,
        dblRmW As Double,
        dblReynoldsNum As Double,
        dblReduceCapArea As Double,
        dblLiquidEnthalpy As Double,
        dblSuctionEnthalpy As Double,
        dblSuctionEnthalpySH As Double,
        dblSatPressEntering As Double,
        dblSatPressLvg As Double,
        dblRefrate As Double

    ''' <summary>
    ''' Temperatures are in °F, airflow in cfm and capacities in Btu/h, as the 12,000-per-ton
    ''' conversions show. sngSerp has one row per usable circuiting: columns 1 to 3 are copied from
    ''' the physical table (column 3 is the circuit count), column 5 holds tons per circuit and
    ''' column 6 the refrigerant pressure drop. In sngCircuitTable, rows 1 to 4 are distributor
    ''' feeds, with columns for circuits, suction connection size and load in tons.
    ''' </summary>
    Private sngEnteringRefTemp As Single,
        sngBPHG As Single,
        sngBP As Single,
        sngSatSuctionTemp As Single,
        sngLiquidTemp As Single,
        sngCFMProvided As Single,
        sngCFM As Single,
        sngSCFM As Single,
        sngAirMassFlow As Single,
        sngEDB As Single,
        sngEWB As Single,
        sngFinHeight As Single,
        sngFinLength As Single,
        sngStdFaceVelocity As Single,
        sngFaceArea As Single,
        sngActFaceVelocity As Single,
        sngFinThickness As Single,
        sngTubeWallThickness As Single,
        sngCircuitRatio As Single,
        sngDesiredCircuitRatio As Single,
        sngSerp(,) As Single,
        sngCircuitTable(4, 3) As Single,
        sngDXCircuitPercent(4) As Single,
        sngSpecificVolume As Single,
        sngCalcQs As Single,
        sngCalcTotalQs As Single,
        sngDesiredQs As Single,
        sngCalcQt As Single,
        sngCalcTotalQt As Single,
        sngDesiredQt As Single,
        sngDesiredLWB As Single,
        sngDesiredLDB As Single,
        sngCalcLDB As Single,
        sngCalcLWB As Single,
        sngEnteringAirDewPointTemp As Single,
        sngWetPortion As Single,
        sngTotalExternalArea As Single,
        sngAirsidePD As Single,
        sngTubesidePD As Single,
        sngCIRLoad As Single,
        sngTotalCIRLoad As Single,
        sngSuctionConn As Single,
        sngConnectSize As Single

    ''' <summary>
    ''' Option Compare Text is in force, so equality tests such as strTubeDia = "1/2" or
    ''' strTubeEnhancement = "RIFLED" ignore letter case. The notice and error strings are outputs
    ''' read back through properties.
    ''' </summary>
    Private strRefrigType As String,
        strCoilType As String,
        strFinMaterial As String,
        strTubeDia As String,
        strFinType As String,
        strTubeEnhancement As String,
        strHand As String,
        strManufacturer As String,
        strCompany As String,
        strCircuitingType As String,
        strCircuitSplitError As String,
        strSelectionNotice As String,
        strValidCircuitNotice As String,
        strRefrigPDNotice As String,
        strARIError As String,
        strARICertMessage As String,
        strConfigurationErrorDescription As String

    ''' <summary>
    ''' Fin surface temperature read by CheckFinSurfaceTemp. It starts at the 32 °F limit, so that
    ''' check passes until a wet-coil evaluation overwrites it with the leaving-side surface
    ''' temperature.
    ''' </summary>
    Private finSurfaceTemp As Single = AriMinFinSurfaceTemp

    '3 letter acronym after cst = constant common to all coils. 
    '/next 3 letters donate a specific coil type if applicable.  
    '/next 3 letters is either lim, min, or max.
    Const cstDXARIminFV As Short = 200
    ''' <summary>
    ''' Face velocity limits in ft/min. CheckFaceVelocity compares them with the actual face
    ''' velocity, not the standard one.
    ''' </summary>
    Const cstDXARImaxFV As Short = 800

    ''' <summary>
    ''' Entering dry-bulb and wet-bulb ranges for the standard rating conditions. CheckEDB and
    ''' CheckEWB each count one scope error when a value is outside its range, and the bounds
    ''' themselves are allowed.
    ''' </summary>
    Const cstDXARIminEDB As Short = 65
    Const cstDXARImaxEDB As Short = 100
    Const cstDXARIminEWB As Short = 60
    Const cstDXARImaxEWB As Short = 85

    Const cstDXminEWB As Short = 45
    Const cstDXmaxEWB As Short = 100

    ''' <summary>
    ''' Saturated suction, liquid and superheat ranges in °F, used by CheckSuctionTemp, CheckLiqTemp
    ''' and CheckSHTemp; each comparison accepts the bounds themselves.
    ''' </summary>
    Const cstDXminST As Short = 30 'Suction Temperature °F
    Const cstDXmaxST As Short = 55

    Const cstDXminLIQT As Short = 80 'Liquid Temperature °F
    Const cstDXmaxLIQT As Short = 135

    Const cstDXminSH As Short = 6 'Superheat °F
    Const cstDXmaxSH As Short = 15

    ''' <summary>
    ''' Maximum recommended refrigerant pressure drop in psi. CheckTubePD quotes it in its notice,
    ''' while the acceptance tests compare against a literal 15.
    ''' </summary>
    Const cstDXmaxRPD As Short = 15

    ''' <summary>
    ''' Minimum fins per inch for the fin-reduction loops. Selection uses the 5/8 value for 5/8 tube
    ''' and the 3/8 value for every other tube size.
    ''' </summary>
    Const cstMin38FPI As Short = 8
    Const cstMin12FPI As Short = 8
    Const cstMin58FPI As Short = 6

    ''' <summary>
    ''' Freezing point in °F. It also switches SaturationPressure and DewPoint between their ice and
    ''' water fits.
    ''' </summary>
    Const AriMinFinSurfaceTemp As Single = 32

    ''' <summary>
    ''' Coefficients of the saturation-pressure fit over ice, taking absolute temperature in °R; C8
    ''' to C13 below are the fit over liquid water.
    ''' </summary>
    Const SaturationPressure_C1 As Double = -10214.16462
    Const SaturationPressure_C2 As Double = -4.89350301
    Const SaturationPressure_C3 As Double = -0.00537657944
    Const SaturationPressure_C4 As Double = 1.92023769E-07
    Const SaturationPressure_C5 As Double = 3.55758316E-10
    Const SaturationPressure_C6 As Double = -9.03446883E-14
    Const SaturationPressure_C7 As Double = 4.1635019

    Const SaturationPressure_C8 As Double = -10440.39708
    Const SaturationPressure_C9 As Double = -11.2946496
    Const SaturationPressure_C10 As Double = -0.027022355
    Const SaturationPressure_C11 As Double = 0.00001289036
    Const SaturationPressure_C12 As Double = -2.478068E-09
    Const SaturationPressure_C13 As Double = 6.5459673

    ''' <summary>
    ''' Certification texts returned by ValidARIRange through strARICertMessage and strARIError.
    ''' </summary>
    Const ARICertified As String = "Certified in accordance with the AHRI Forced-Circulation Air-Cooling and Air-Heating Coils Certification Program which is based on AHRI Standard 410 within the Range of Standard Rating Conditions listed in Table 1 of the Standard.  Certified units may be found in the AHRI Directory at www.ahridirectory.org."
    Const ARICompliance As String = "Coil is outside the scope of AHRI Standard 410."
    Const ARINotCertified As String = "Coil is NOT certified by AHRI"
    Const NASNotCertified As String = "Coil is outside the scope of AHRI Standard 410. The calculations used to predict coil performance are the same as those used for coils within the scope of AHRI Standard 410."

    Private bolWebApp As Boolean = False

#End Region

#Region "Private Subs and Functions"

    ''' <summary>
    ''' Copies the user's geometry into clsPhysConfig ahead of SetPhysicalProperties and
    ''' CalcPhysicalCircuits. Rating, Selection and every fin-reduction step call it first, so a
    ''' change to intRows or intFPI only reaches the physical model through this copy.
    ''' </summary>
    Private Sub AssignToPhyClass()
        'Move all Users Input to Physical config Class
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
    ''' <summary>
    ''' Splits the supplied airflow across the banks and, when bolCalcSCFM is set, scales it by a
    ''' fixed reference specific volume over the actual one from Volume. For example, 10,000 cfm on
    ''' 2 banks gives 5,000 cfm per bank, and with an actual volume of 13.82 the standard flow is
    ''' 5,000 × 13.353531 / 13.82 ≈ 4,831. It also resets sngWetPortion before GetCapacity runs.
    ''' </summary>
    Private Sub SetSCFM()

        Dim sngCalcVolume As Single
        Dim sngAssumedRefVolume As Single

        sngCFM = sngCFMProvided / intNumberOfBanks
        sngCalcVolume = Volume(sngBP, sngEDB, sngEWB)
        sngAssumedRefVolume = 13.353531

        If bolCalcSCFM = True Then
            sngSCFM = sngCFM * (sngAssumedRefVolume / sngCalcVolume)
        Else
            sngSCFM = sngCFM
        End If
        sngWetPortion = 0
    End Sub
    ''' <summary>
    ''' Moist-air specific volume from the ideal-gas law. 1545.32/28.9645 is the gas constant of dry
    ''' air, 1.6078 is the ratio of the molecular weights of air and water, and PSia × 144 converts
    ''' to lb/ft². At 80 °F, a humidity ratio of 0.01 and 14.696 psia it gives about 13.8 ft³/lb. A
    ''' zero wet bulb is treated as dry air.
    ''' </summary>
    Private Function Volume(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double

        Dim dblHumRat As Double

        If WB = 0 Then
            dblHumRat = 0
        Else
            dblHumRat = HumRat(PSia, DB, WB, 0, 1)
        End If
        Volume = 1545.32 * (DB + 459.67) * (1 + 1.6078 * dblHumRat) / (28.9645 * PSia * 144)

    End Function
    ''' <summary>
    ''' Humid specific heat: 0.24 for dry air plus 0.447 times the humidity ratio, which always
    ''' comes from the wet-bulb branch of HumRat.
    ''' </summary>
    Private Function SpecHeat(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double
        SpecHeat = 0.24 + HumRat(PSia, DB, WB, 0, 1) * 0.447
    End Function
    ''' <summary>
    ''' Moist-air enthalpy in Btu/lb dry air. The saturation humidity ratio at the wet bulb is
    ''' corrected to the actual ratio by the psychrometric wet-bulb relation, then h = 0.24·DB +
    ''' W·(1061 + 0.444·DB). Passing the same temperature as DB and WB gives the enthalpy of
    ''' saturated air, which is how surface enthalpies are formed throughout the class.
    ''' </summary>
    Private Function Enthalpy(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double

        Dim DewPressure As Double, hum As Double, humRatio As Double

        DewPressure = SaturationPressure(WB)
        hum = 0.62198 * DewPressure / (PSia - DewPressure)
        humRatio = ((1093 - (0.556 * WB)) * hum - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)
        Enthalpy = 0.24 * DB + humRatio * (1061 + 0.444 * DB)

    End Function
    ''' <summary>
    ''' Saturation pressure of water in psia from a temperature in °F. It uses the ice fit below 32
    ''' °F and the water fit otherwise; Exp(Log(absTemp)*4) is absTemp to the fourth power.
    ''' </summary>
    Private Function SaturationPressure(ByRef temp As Single) As Double

        Dim absTemp As Double

        absTemp = temp + 459.67

        If temp < AriMinFinSurfaceTemp Then
            SaturationPressure = Exp(SaturationPressure_C1 / absTemp + SaturationPressure_C2 +
                                     SaturationPressure_C3 * absTemp +
                                     SaturationPressure_C4 * (absTemp * absTemp) +
                                     SaturationPressure_C5 * (absTemp * absTemp * absTemp) +
                                     SaturationPressure_C6 * Exp(Log(absTemp) * 4.0) + SaturationPressure_C7 * Log(absTemp)) 'This is ice
        Else
            SaturationPressure = Exp(SaturationPressure_C8 / absTemp + SaturationPressure_C9 + SaturationPressure_C10 * absTemp +
                        SaturationPressure_C11 * (absTemp * absTemp) + SaturationPressure_C12 * (absTemp * absTemp * absTemp) +
                        SaturationPressure_C13 * Log(absTemp)) 'Water 
        End If
    End Function
    ''' <summary>
    ''' FunType 1 follows the same wet-bulb route as Enthalpy. Any other value builds the vapor
    ''' pressure from relative humidity times the saturation pressure at the dry bulb.
    ''' </summary>
    Private Function HumRat(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single, ByRef RelHum As Double, ByRef FunType As Short) As Double

        Dim theWaterVaporPressure As Double

        If (FunType = 1) Then
            'First case is used to determine humidity ratio with the use of WB and DB temperatures.
            theWaterVaporPressure = SaturationPressure(WB)
            HumRat = 0.62198 * theWaterVaporPressure / (PSia - theWaterVaporPressure)
            HumRat = ((1093 - (0.556 * WB)) * HumRat - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)
        Else
            'The second case is used to determine humidity with the use of relative humidity and DB temperature.
            theWaterVaporPressure = RelHum * SaturationPressure(DB)
            HumRat = 0.62198 * theWaterVaporPressure / (PSia - theWaterVaporPressure)
        End If

    End Function
    ''' <summary>
    ''' Dew point in °F. It computes the humidity ratio from DB and WB, converts it back to a vapor
    ''' pressure, then applies the logarithmic fit. The ratio is floored at 0.00001 so Log stays
    ''' finite for very dry air. The ice or water formula is chosen by comparing the dry bulb, not
    ''' the dew point, with 32 °F.
    ''' </summary>
    Private Function DewPoint(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double
        Dim DewPressure As Double, hum As Double

        DewPressure = SaturationPressure(WB)
        hum = 0.62198 * DewPressure / (PSia - DewPressure)
        hum = ((1093 - (0.556 * WB)) * hum - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)

        If hum < 0.00001 Then hum = 0.00001
        DewPressure = PSia * hum / (0.62198 + hum)
        Dim Temp1 As Double = Log(DewPressure)

        '    Calculation of dewpoint temperature based on water vapor pressure
        '         ASHRAE 1985 Fundamentals pages 6.10 and 6.11
        '
        '      90.12 <= Dewpoint temp (°F) <= 200
        '      0.08854 <= Dewpoint pressure (psia) <= 694.1
        '
        '      -30.07 <= Dewpoint temp (°F) < 90.12
        '      0.0000616  <=  Dewpoint pressure (psia)  <  0.0884

        If DB >= AriMinFinSurfaceTemp Then
            DewPoint = 100.45 + 33.193 * Temp1 + 2.319 * Temp1 ^ 2.0 + 0.17074 * Temp1 ^ 3.0 + 1.2063 * Exp(Log(DewPressure) * 0.1984) 'This one's for liquid... above freezing temps.
        Else
            DewPoint = 90.12 + 26.142 * Temp1 + 0.8927 * Temp1 ^ 2.0  'This is for ice... below freezing temps.
        End If

    End Function
    ''' <summary>
    ''' Uses the secant method to solve for the surface temperature T at which H − (T −
    ''' RefTemp)/dblCoilChar equals the saturated enthalpy at T. The two seeds sit 28 and 30 °F
    ''' below the entering wet bulb, so with an EWB of 67 they are 39 and 37. The loop stops when
    ''' the residual is under 0.01 Btu/lb and has no iteration cap.
    ''' </summary>
    Private Function GetSurfaceTemp(ByRef dblCoilChar As Double, ByRef RefTemp As Single, ByRef H As Double) As Double

        Dim dblDeltaTemp As Double, sngCalcSurfaceTemp As Single, dblTotalDeltaTemp As Double, tempGuess As Single, previousTemp As Single

        ' Try two values that straddle solution, and get how far off they are.
        previousTemp = sngEWB - 28.0F
        tempGuess = previousTemp - 2
        dblTotalDeltaTemp = H - (previousTemp - RefTemp) / dblCoilChar - Enthalpy(sngBP, previousTemp, previousTemp)

        ' Now iterate and secant method.
        Do
            dblDeltaTemp = H - (tempGuess - RefTemp) / dblCoilChar - Enthalpy(sngBP, tempGuess, tempGuess)
            sngCalcSurfaceTemp = tempGuess
            tempGuess = tempGuess - dblDeltaTemp * ((tempGuess - previousTemp) / (dblDeltaTemp - dblTotalDeltaTemp))
            previousTemp = sngCalcSurfaceTemp
            dblTotalDeltaTemp = dblDeltaTemp
        Loop Until Abs(dblDeltaTemp) < 0.01
        GetSurfaceTemp = tempGuess
    End Function
    ''' <summary>
    ''' Effectiveness estimate. The dry resistance per unit area, plus an assumed tube coefficient
    ''' of 250, gives an approximate NTU; efficiency is 1 − e^−NTU and capacity is m·cp·eff·(EDB −
    ''' suction). For example, 21,700 lb/h, cp 0.2445, efficiency 0.8 and 80 − 45 °F give about
    ''' 148,600 Btu/h. CalculateConstantStuff must already have set dblRaD, dblRmD, sngFaceArea and
    ''' sngAirMassFlow.
    ''' </summary>
    Private Function GetBuzzRatingCapFirstGuess() As Single
        '   This function calculates a performance guess at what a new
        '   rating might be for a coil.  This is not intended to be real
        '   accurate, just a good start for a guess.

        Dim sngApproxRatingCoilCapacity As Single, sngSurfRes As Single, sngSurfaceRatio As Single
        Dim dblTubeRes As Double
        Dim dblAssumedTubesideCoef As Double = 250

        sngSurfaceRatio = clsPhysConfig.SurfaceRatio
        dblTubeRes = sngSurfaceRatio / dblAssumedTubesideCoef
        sngSurfRes = dblRaD + dblRmD + dblTubeRes
        Dim dblApproxNTU As Double
        Dim dblAreaOverRes As Double = clsPhysConfig.A0OverAfNr / sngSurfRes
        dblApproxNTU = dblAreaOverRes * intRows * sngFaceArea / (sngAirMassFlow * SpecHeat(sngBP, sngEDB, sngEWB))
        Dim dblApproxEfficiency As Double = 1 - Exp(-dblApproxNTU)
        sngApproxRatingCoilCapacity = sngAirMassFlow * SpecHeat(sngBP, sngEDB, sngEWB) * dblApproxEfficiency * (sngEDB - sngSatSuctionTemp)
        GetBuzzRatingCapFirstGuess = sngApproxRatingCoilCapacity
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetBuzzRatingCapFirstGuess", String.Format("{0:0}", sngApproxRatingCoilCapacity))

    End Function
    ''' <summary>
    ''' Evaluates a quadratic in refrigerant rate per circuit (lb/h divided by 100), chosen by
    ''' refrigerant and tube size and clamped at both ends to the curve's own end values. For R-22
    ''' on 3/8 tube, a rate of 100 gives 375 − 25 = 350, anything below 16 gives 59.36, and 200 or
    ''' more gives 650. Rifled tubes multiply the value by 1.55. The result is SurfaceRatio divided
    ''' by that value, in the same per-area form as dblRaD and dblRmD.
    ''' </summary>
    Private Function GetTubesideThermalRes() As Double

        Select Case strRefrigType
            Case Is = "R-22"
                Select Case strTubeDia
                    Case Is = "3/8"
                        GetTubesideThermalRes = 375.0F * (dblRefrate / 100) - 25.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 16.0F Then GetTubesideThermalRes = 59.36
                        If dblRefrate >= 200.0F Then GetTubesideThermalRes = 650.0F
                    Case Is = "1/2"
                        GetTubesideThermalRes = 225.0F * (dblRefrate / 100) - 15.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 30.0F Then GetTubesideThermalRes = 66.15
                        If dblRefrate >= 450.0F Then GetTubesideThermalRes = 708.75
                    Case Is = "5/8"
                        GetTubesideThermalRes = 150.0F * (dblRefrate / 100) - 10.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 50.0F Then GetTubesideThermalRes = 72.5
                        If dblRefrate >= 750.0F Then GetTubesideThermalRes = 562.5
                End Select
            Case Is = "R-410A"
                Select Case strTubeDia
                    Case Is = "3/8"
                        GetTubesideThermalRes = 500.0F * (dblRefrate / 100) - 35.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 20.0F Then GetTubesideThermalRes = 98.6
                        If dblRefrate >= 250.0F Then GetTubesideThermalRes = 1031.25
                    Case Is = "1/2"
                        GetTubesideThermalRes = 300.0F * (dblRefrate / 100) - 20.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 40.0F Then GetTubesideThermalRes = 116.8
                        If dblRefrate >= 500.0F Then GetTubesideThermalRes = 1000.0F
                    Case Is = "5/8"
                        GetTubesideThermalRes = 200.0F * (dblRefrate / 100) - 12.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 60.0F Then GetTubesideThermalRes = 115.68
                        If dblRefrate >= 800.0F Then GetTubesideThermalRes = 832
                End Select
            Case Is = "R-407C"
                Select Case strTubeDia
                    Case Is = "3/8"
                        GetTubesideThermalRes = 410.0F * (dblRefrate / 100) - 28.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 15.0F Then GetTubesideThermalRes = 60.87
                        If dblRefrate >= 180.0F Then GetTubesideThermalRes = 647.28
                    Case Is = "1/2"
                        GetTubesideThermalRes = 250.0F * (dblRefrate / 100) - 17.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 30.0F Then GetTubesideThermalRes = 73.47
                        If dblRefrate >= 400.0F Then GetTubesideThermalRes = 728.0F
                    Case Is = "5/8"
                        GetTubesideThermalRes = 165.0F * (dblRefrate / 100) - 11.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 50.0F Then GetTubesideThermalRes = 79.75
                        If dblRefrate >= 700.0F Then GetTubesideThermalRes = 616.0F
                End Select
            Case Is = "R-134A"
                Select Case strTubeDia
                    Case Is = "3/8"
                        GetTubesideThermalRes = 260.0F * (dblRefrate / 100) - 17.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 15.0F Then GetTubesideThermalRes = 38.6175
                        If dblRefrate >= 150.0F Then GetTubesideThermalRes = 351.75
                    Case Is = "1/2"
                        GetTubesideThermalRes = 160.0F * (dblRefrate / 100) - 10.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 25.0F Then GetTubesideThermalRes = 39.375
                        If dblRefrate >= 300.0F Then GetTubesideThermalRes = 390.0F
                    Case Is = "5/8"
                        GetTubesideThermalRes = 105.0F * (dblRefrate / 100) - 7.0F * ((dblRefrate / 100) ^ 2)
                        If dblRefrate <= 40.0F Then GetTubesideThermalRes = 40.88
                        If dblRefrate >= 500.0F Then GetTubesideThermalRes = 350.0F
                End Select
        End Select

        If strTubeEnhancement = "RIFLED" Then GetTubesideThermalRes = GetTubesideThermalRes * 1.55 'enhance thermal resistance value

        GetTubesideThermalRes = clsPhysConfig.SurfaceRatio / GetTubesideThermalRes

    End Function
    ''' <summary>
    ''' Computes everything that stays fixed while capacity is iterated. That covers face area,
    ''' velocities, air mass flow, entering enthalpy and dew point, refrigerant saturation pressure,
    ''' liquid and suction enthalpies, suction specific volume, and the dry air-side and fin
    ''' resistances. It must run before GetBuzzRatingCapFirstGuess and GetTotalExternalArea, which
    ''' read these fields.
    ''' </summary>
    Private Sub CalculateConstantStuff()

        'This gets the constant things that don't change with refrigerant rate.

        Const bolTrue = True ' set calcsfm equal to true to calculate scfm from cfm and given dry bulb temp.

        Dim sngCalcVolume As Single, sngAssumedVolume As Single
        Dim dblRefTemp As Double, dblPress As Double, dblDensity As Double
        Dim strFluidName As String = ""

        clsRadRaw = New RaDRaW
        clsPhysConfig = New PhysicalConfig
        clsNistRefProp = New Nist7

        'Set the name of the current fluid to use when referencing the NIST database dll
        Select Case strRefrigType
            Case Is = "R-12"
                strFluidName = "R12"
            Case Is = "R-22"
                strFluidName = "R22"
            Case Is = "R-134A"
                strFluidName = "R134A"
            Case Is = "R-407C"
                strFluidName = "R407C.MIX"
            Case Is = "R-410A"
                strFluidName = "R410A.MIX"
        End Select

        'Coil Section
        sngFaceArea = sngFinLength * sngFinHeight / 144.0F

        ' clsPhysConfig was just recreated, so the geometry is copied again before
        ' SetPhysicalProperties. Hand and CoilType are not among the fields set on this fresh
        ' instance.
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

        'This will set the physical properties for other classes
        clsPhysConfig.SetPhysicalProperties()

        'Air Section
        sngStdFaceVelocity = sngSCFM / sngFaceArea
        ' The standard face velocity from the line above feeds the air-side resistance lookup,
        ' while the actual velocity is the one the range check uses. With 4,500 cfm on 18 ft² (72
        ' × 36 in / 144), the actual velocity is 250 ft/min.
        sngActFaceVelocity = sngCFM / sngFaceArea

        ' Mass flow in lb/h of dry air is cfm × 60 over specific volume. It uses the actual volume
        ' when bolCalcSCFM is set and the fixed reference volume otherwise, so 5,000 cfm at 13.82
        ' ft³/lb gives about 21,700 lb/h.
        sngCalcVolume = Volume(sngBP, sngEDB, sngEWB)
        sngAssumedVolume = 13.353531
        If bolCalcSCFM = bolTrue Then
            sngAirMassFlow = sngCFM * 60 / sngCalcVolume
        Else
            sngAirMassFlow = sngCFM * 60 / sngAssumedVolume
        End If

        ' The entering enthalpy, dew point and saturated enthalpy at that dew point anchor the
        ' dry/wet boundary search in GetTotalExternalArea.
        dblEnteringAirEnth = Enthalpy(sngBP, sngEDB, sngEWB)
        sngEnteringAirDewPointTemp = CType(DewPoint(sngBP, sngEDB, sngEWB), Single)
        dblSatEnthAtDewPoint = Enthalpy(sngBP, sngEnteringAirDewPointTemp, sngEnteringAirDewPointTemp)

        'Refrigerant Section
        'used to get the refrigerant saturation pressure dblSatPressLvg
        dblRefTemp = sngSatSuctionTemp
        ' Suction enthalpy minus liquid enthalpy, both obtained here, is the per-pound effect that
        ' GetTotalExternalArea divides capacity by to get refrigerant rate. The specific volume
        ' feeds the tube pressure drop.
        dblSatPressLvg = clsNistRefProp.Pressure(strFluidName, "T", "E", dblRefTemp, 1)
        'used to get the liquid enthalpy
        dblRefTemp = sngLiquidTemp
        dblLiquidEnthalpy = clsNistRefProp.Enthalpy(strFluidName, "TQ", "E", dblRefTemp, 0)
        'used to get the specific volume, reciprocal of density
        dblPress = dblSatPressLvg
        dblDensity = clsNistRefProp.Density(strFluidName, "PQ", "E", dblPress, 1)
        sngSpecificVolume = CType(1 / dblDensity, Single)
        'used to find the total refrigerant specific enthalpy
        dblRefTemp = sngSatSuctionTemp + intSuperHeat
        dblPress = dblSatPressLvg
        dblSuctionEnthalpy = clsNistRefProp.Enthalpy(strFluidName, "TP", "E", dblRefTemp, dblPress)

        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "CalculateConstantStuff- sngSatSuctionTemp", String.Format("{0:0.0}", sngSatSuctionTemp))
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "CalculateConstantStuff- dblSatPressLvg", String.Format("{0:0.0}", dblSatPressLvg))
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "CalculateConstantStuff- dblLiquidEnthalpy", String.Format("{0:0.00}", dblLiquidEnthalpy))
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "CalculateConstantStuff- sngSpecificVolume", String.Format("{0:0.000}", sngSpecificVolume))
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "CalculateConstantStuff- dblSuctionEnthalpy", String.Format("{0:0.00}", dblSuctionEnthalpy))

        With clsRadRaw
            .CoilType = strCoilType
            .FinType = strFinType
            .TubeDia = strTubeDia
            .FPI = intFPI
            .Rows = intRows
            .FaceVelocity = sngStdFaceVelocity
        End With

        ' The wet air-side resistance starts equal to the dry one. On a configuration error the
        ' fin resistance is not computed, and GetCapacity stops at once.
        dblRaD = clsRadRaw.RaD
        dblRaW = dblRaD
        If clsRadRaw.ConfigurationError = True Then
            strConfigurationErrorDescription = clsRadRaw.ConfigurationErrorDescription
            bolConfigurationError = clsRadRaw.ConfigurationError
        Else
            bolConfigurationError = False
            ' Fin resistance for the dry coil, from the air-side conductance 1/RaD.
            dblRmD = clsPhysConfig.GetRm(1 / dblRaD)
            clsNistRefProp = Nothing
        End If

    End Sub
    ''' <summary>
    ''' For an assumed capacity, returns the external area the coil would need to deliver it,
    ''' splitting the coil into a dry entering part and a wet leaving part at the dew-point
    ''' boundary. When the duty is impossible at that capacity it sets bolCapTooHigh or
    ''' bolTooMuchRPD and exits with the return value left at its default of zero, so callers must
    ''' test the flags rather than the area. It also updates the leaving enthalpy, wet portion,
    ''' refrigerant rate and fin surface temperature fields.
    ''' </summary>
    Private Function GetTotalExternalArea(ByRef sngAssumedQt As Single) As Double
        Const bolTrue = True ' set Trues

        Dim dblRminusSpiral As Double, dblY As Double, dblApproxCoilChar As Double, dblBoundaryAirEnth As Double, dblMeanAirEnth As Double
        Dim sngMeanSurfaceTempD As Single, sngMeanSurfaceTempW As Single
        Dim dblCoilChar As Double, dblQtDry As Double, dblDBTempBoundary As Double, dblTmBoundary As Double, dblLMTDdry As Double, dblQtWet As Double
        Dim sngWetSurfaceTemp1 As Single, sngWetSurfaceTemp2 As Single
        Dim dblEnthalpySat1 As Double, dblEnthalpySat2 As Double
        Dim objsngEnteringAirEnth As Object
        Dim dblDTM As Double, dblCoilArea As Double, dblMOverCp As Double, dblCalcLDB As Double, dblPressEntering As Double, dblEnthEntering As Double
        Dim strFluidName As String = ""
        Const sngPointOne = 0.05

        clsNistRefProp = New Nist7
        bolCapTooHigh = False
        Dim bolSetFullyDryToTrue As Boolean = False

        ' The refrigerant rate per circuit set above is capacity divided by the
        ' suction-minus-liquid enthalpy, divided again by the circuit count. For example, 120,000
        ' Btu/h, 70 Btu/lb and 10 circuits give about 171 lb/h.
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea")
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - sngAssumedQt", String.Format("{0:0}", sngAssumedQt))

        'Refrigerant rate per circuit for the assumed capacity.
        dblRefrate = sngAssumedQt / (dblSuctionEnthalpy - dblLiquidEnthalpy) / intNumberOfCircuits

        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblRefrate, intNumberOfCircuits", String.Format("{0:0.0}", dblRefrate), String.Format("{0:0}", intNumberOfCircuits))

        ' The tube-side pressure drop at this rate decides an early exit below, and together with
        ' the header drop it sets the inlet pressure.
        FluidPDrop.Refrate = dblRefrate
        FluidPDrop.SpecificVolume = sngSpecificVolume
        FluidPDrop.TubeDia = strTubeDia
        FluidPDrop.InsideDia = clsPhysConfig.TubeID
        FluidPDrop.TubeEnhancement = strTubeEnhancement
        FluidPDrop.FinnedLength = sngFinLength
        FluidPDrop.Kb = clsPhysConfig.Kb
        FluidPDrop.NumTubesInFace = clsPhysConfig.NumberOfTubesInFace
        FluidPDrop.Rows = intRows
        FluidPDrop.NumberOfCircuits = intNumberOfCircuits
        sngTubesidePD = CType(FluidPDrop.EvapRefrigPD(strRefrigType), Single)
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - sngTubesidePD", String.Format("{0:0.00}", sngTubesidePD))
        ' Above 65 psi of tube drop the trial is abandoned with bolTooMuchRPD set and a zero area
        ' returned.
        If sngTubesidePD > 65.0F Then
            bolTooMuchRPD = True
            clsNistRefProp = Nothing
            Exit Function
        End If

        ' Same refrigerant-to-fluid mapping as in CalculateConstantStuff.
        Select Case strRefrigType

            Case Is = "R-12"
                strFluidName = "R12"
            Case Is = "R-22"
                strFluidName = "R22"
            Case Is = "R-134A"
                strFluidName = "R134A"
            Case Is = "R-407C"
                strFluidName = "R407C.MIX"
            Case Is = "R-410A"
                strFluidName = "R410A.MIX"
        End Select

        ' Inlet saturation pressure is the outlet pressure plus the tube and header drops. The
        ' inlet refrigerant temperature is then looked up at that pressure with the liquid-line
        ' enthalpy.
        dblSatPressEntering = dblSatPressLvg + sngTubesidePD + FluidPDrop.GetHeaderPD
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblSatPressEntering", String.Format("{0:0.0}", dblSatPressEntering))
        dblPressEntering = dblSatPressEntering
        dblEnthEntering = dblLiquidEnthalpy
        sngEnteringRefTemp = clsNistRefProp.Temperature(strFluidName, "PH", "E", dblPressEntering, dblEnthEntering)
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - sngEnteringRefTemp", String.Format("{0:0.0}", sngEnteringRefTemp))
        ' Leaving air enthalpy follows from an energy balance: entering enthalpy minus capacity
        ' over air mass flow, e.g. 31.6 − 120,000/21,700 ≈ 26.1 Btu/lb.
        dblLeavingAirEnth = dblEnteringAirEnth - sngAssumedQt / sngAirMassFlow
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblLeavingAirEnth", String.Format("{0:0.00}", dblLeavingAirEnth))

        'This test reverts to a simple dry coil calculation if either of these cases is true:

        '1: If Entering Refrig Temp > Suction Temp AND Entering Air Dewpoint Temp < Suction Temp then Fully Dry.
        If sngEnteringRefTemp > sngSatSuctionTemp And sngEnteringAirDewPointTemp < sngSatSuctionTemp Then bolSetFullyDryToTrue = True

        '2: If Entering Refrig Temp < Suction Temp AND Entering Air Dewpoint Temp < Entering Refrig Temp then Fully Dry.
        If sngEnteringRefTemp < sngSatSuctionTemp And sngEnteringAirDewPointTemp < sngEnteringRefTemp Then bolSetFullyDryToTrue = True

        ' Shortcut for when the dew point is below the colder end of the refrigerant, so the whole
        ' duty is sensible. If the leaving dry bulb would fall to the suction or inlet refrigerant
        ' temperature, the log-mean difference has no valid value, so the capacity is flagged too
        ' high.
        If bolSetFullyDryToTrue = True Then
            bolFullyDry = True
            bolFullyWet = False
            dblQtWet = 0.0F

            dblQtDry = sngAssumedQt
            If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblQtDry", String.Format("{0:0}", dblQtDry))

            dblCalcLDB = sngEDB - dblQtDry / (SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow)
            If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblCalcLDB", String.Format("{0:0.0}", dblCalcLDB))
            If sngSatSuctionTemp >= dblCalcLDB Then
                bolCapTooHigh = True
                clsNistRefProp = Nothing        ' If CapTooHigh is TRUE, calling procedure will reduce capacity
            ElseIf sngEnteringRefTemp >= dblCalcLDB Then
                bolCapTooHigh = True
                clsNistRefProp = Nothing
            Else
                ' Counterflow log-mean difference, pairing entering air with leaving suction and
                ' leaving air with entering refrigerant. End differences of 80 − 45 = 35 and 60 −
                ' 48 = 12 give (35 − 12)/ln(35/12) ≈ 21.5 °F. Area is the duty times the total
                ' tube, air and fin resistance over that difference.
                dblLMTDdry = (sngEDB - sngSatSuctionTemp - (dblCalcLDB - sngEnteringRefTemp)) / Log((sngEDB - sngSatSuctionTemp) / (dblCalcLDB - sngEnteringRefTemp))
                If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblLMTDdry", String.Format("{0:0.0}", dblLMTDdry))
                dblRminusSpiral = GetTubesideThermalRes()
                dblDryCoilArea = dblQtDry * (dblRminusSpiral + dblRaD + dblRmD) / dblLMTDdry
                If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblDryCoilArea", String.Format("{0:0.00}", dblDryCoilArea))
                GetTotalExternalArea = dblDryCoilArea
                clsNistRefProp = Nothing
            End If
            Exit Function
        End If

        ' Saturated-air enthalpy at the inlet refrigerant temperature is the lowest enthalpy the
        ' wet surface can reach. If the leaving air is within 0.05 Btu/lb of it, the required area
        ' grows without bound, so the trial is flagged too high.
        objsngEnteringAirEnth = Enthalpy(sngBP, sngEnteringRefTemp, sngEnteringRefTemp)

        '1: If saturated enthalpy at entering refrigerant temp >= (dblLeavingAirEnth - 0.05) then infinite coil length
        If objsngEnteringAirEnth >= (dblLeavingAirEnth - sngPointOne) Then
            If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblSatEnthAtEntRefrigTemp - EXIT SUB", String.Format("{0:0.00}", objsngEnteringAirEnth))
            bolCapTooHigh = True
            clsNistRefProp = Nothing
            Exit Function
        End If
        '2: If Entering Refrig Temp >= Entering Air Dry Bulb Temperature then Very High Load or TooMuchRPD
        If sngEnteringRefTemp >= sngEDB Then
            bolCapTooHigh = True
            bolTooMuchRPD = True
            clsNistRefProp = Nothing
            Exit Function
        End If

        ' The coil characteristic is tube plus fin resistance over cp times the wet air
        ' resistance. This first approximation uses the dry fin resistance and is refined below
        ' once the wet fin resistance is known.
        dblRminusSpiral = GetTubesideThermalRes()

        'Algorithm starts here
        dblApproxCoilChar = (dblRminusSpiral + dblRmD) / (SpecHeat(sngBP, sngEDB, sngEWB) * dblRaW) 'This value is used as a "first approximation" of coil characteristic
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblApproxCoilChar", String.Format("{0:0.000}", dblApproxCoilChar))
        ' dblY is the refrigerant temperature rise per unit of air enthalpy drop, so the
        ' refrigerant temperature is taken as linear in air enthalpy along the coil. When it
        ' reaches the coil characteristic, the boundary formula below divides by zero or changes
        ' sign, so the capacity is treated as too high.
        dblY = (sngEnteringRefTemp - sngSatSuctionTemp) / (dblEnteringAirEnth - dblLeavingAirEnth)
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblY", String.Format("{0:0.000}", dblY))

        If dblY > dblApproxCoilChar Then
            bolCapTooHigh = True
            clsNistRefProp = Nothing
            Exit Function
        ElseIf dblApproxCoilChar = dblY Then
            dblY = dblApproxCoilChar - 0.02
            bolCapTooHigh = True
            clsNistRefProp = Nothing
            Exit Function
        End If

        ' Solves in closed form for the air enthalpy at which the surface temperature equals the
        ' entering dew point, using the linear refrigerant profile and the coil characteristic. A
        ' value above the entering enthalpy means the coil is wet from the face, and one at or
        ' below the leaving enthalpy means it stays dry.
        dblBoundaryAirEnth = (sngEnteringAirDewPointTemp - sngSatSuctionTemp - dblY * dblEnteringAirEnth +
                              dblApproxCoilChar * dblSatEnthAtDewPoint) / (dblApproxCoilChar - dblY)
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - sngEnteringAirDewPointTemp", String.Format("{0:0.00}", sngEnteringAirDewPointTemp))
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblSatEnthAtDewPoint", String.Format("{0:0.00}", dblSatEnthAtDewPoint))
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblBoundaryAirEnth", String.Format("{0:0.00}", dblBoundaryAirEnth))
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblEnteringAirEnth", String.Format("{0:0.00}", dblEnteringAirEnth))

        ' CheckIfFullyDry resets bolFullyDry and sets it from an effective surface temperature;
        ' the boundary test on the next line can only turn it on.
        CheckIfFullyDry()
        If dblBoundaryAirEnth <= dblLeavingAirEnth Then bolFullyDry = True

        ' A boundary above the entering enthalpy is clamped to it, and the coil is marked fully
        ' wet.
        If dblBoundaryAirEnth > dblEnteringAirEnth Then
            dblBoundaryAirEnth = dblEnteringAirEnth
            bolFullyWet = True
        Else
            bolFullyWet = False
        End If
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - bolFullyWet", bolFullyWet)
        ' Refrigerant temperature at the boundary from the linear profile. Averaged with the
        ' suction temperature, it seeds the mean wet-surface temperature used for the
        ' fin-efficiency slope.
        dblTmBoundary = sngSatSuctionTemp + dblY * (dblEnteringAirEnth - dblBoundaryAirEnth)

        If bolFullyWet = True Then
            sngMeanSurfaceTempD = CType(0.5 * (sngSatSuctionTemp + sngEnteringRefTemp), Single)
        Else
            sngMeanSurfaceTempD = CType(0.5 * (sngSatSuctionTemp + dblTmBoundary), Single)
        End If
        If bolFullyWet = True Then
            dblMeanAirEnth = 0.5 * (dblEnteringAirEnth + dblLeavingAirEnth)
        Else
            dblMeanAirEnth = 0.5 * (dblBoundaryAirEnth + dblLeavingAirEnth)
        End If
        sngMeanSurfaceTempW = CType(GetSurfaceTemp(dblApproxCoilChar, sngMeanSurfaceTempD, dblMeanAirEnth), Single)
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - sngMeanSurfaceTempW", String.Format("{0:0.0}", sngMeanSurfaceTempW))
        ' Slope of saturated enthalpy over one °F at the mean wet-surface temperature, divided by
        ' cp. It scales the wet fin conductance passed to GetRm, and the refined characteristic
        ' uses the resulting wet fin resistance.
        dblMOverCp = (Enthalpy(sngBP, sngMeanSurfaceTempW + 1, sngMeanSurfaceTempW + 1) - Enthalpy(sngBP, sngMeanSurfaceTempW, sngMeanSurfaceTempW)) / SpecHeat(sngBP, sngMeanSurfaceTempW, sngMeanSurfaceTempW) 'McQuiston Eqn 9.16
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblMOverCp", String.Format("{0:0.0000}", dblMOverCp))
        dblRmW = clsPhysConfig.GetRm(dblMOverCp / dblRaW)
        dblCoilChar = (dblRminusSpiral + dblRmW) / (SpecHeat(sngBP, sngEDB, sngEWB) * dblRaW)
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblCoilChar", String.Format("{0:0.000}", dblCoilChar))

        ' Check to see if another dewpoint boundary value is needed
        dblBoundaryAirEnth = (sngEnteringAirDewPointTemp - sngSatSuctionTemp - dblY * dblEnteringAirEnth + dblApproxCoilChar * dblSatEnthAtDewPoint) / (dblApproxCoilChar - dblY)
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblBoundaryAirEnth", String.Format("{0:0.00}", dblBoundaryAirEnth))
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblEnteringAirEnth", String.Format("{0:0.00}", dblEnteringAirEnth))

        ' The boundary was recomputed above with the first-approximation characteristic. When it
        ' lies below the entering enthalpy, part of the coil is dry, and that dry section is sized
        ' first.
        If dblBoundaryAirEnth < dblEnteringAirEnth Then

            'Start Dry Coil Algorithm
            bolFullyWet = False  'it must not be totally wet
            CheckIfFullyDry()
            'If boundary enthalpy <= leaving enthalpy then the coil is fully dry.
            If dblBoundaryAirEnth <= dblLeavingAirEnth Then bolFullyDry = True
            If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblBoundaryAirEnth, dblLeavingAirEnth, bolFullyDry", String.Format("{0:0.00}", dblBoundaryAirEnth), String.Format("{0:0.00}", dblLeavingAirEnth), bolFullyDry)

            If bolFullyDry = False Then
                ' Dry-section duty is the enthalpy drop down to the boundary, and its leaving dry
                ' bulb comes from sensible cooling alone. The inlet refrigerant and the boundary
                ' refrigerant temperature must both stay below that dry bulb, or the dry log-mean
                ' difference has no valid value.
                dblQtDry = sngAirMassFlow * (dblEnteringAirEnth - dblBoundaryAirEnth)
                If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblQtDry", String.Format("{0:0}", dblQtDry))
                dblDBTempBoundary = sngEDB - dblQtDry / (SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow)
                If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblDBTempBoundary", String.Format("{0:0.0}", dblDBTempBoundary))
                If sngEnteringRefTemp >= dblDBTempBoundary Then
                    bolCapTooHigh = True
                    clsNistRefProp = Nothing
                    Exit Function
                End If
                dblTmBoundary = sngSatSuctionTemp + dblY * (dblEnteringAirEnth - dblBoundaryAirEnth)
                If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblRefrigTempBoundary", String.Format("{0:0.0}", dblTmBoundary))
                If dblTmBoundary >= dblDBTempBoundary Then
                    bolCapTooHigh = True
                    clsNistRefProp = Nothing
                    Exit Function
                End If
                ' Log-mean difference of the dry section: entering air against the suction
                ' temperature at one end, and the boundary dry bulb against the boundary
                ' refrigerant temperature at the other.
                dblLMTDdry = (sngEDB - sngSatSuctionTemp - (dblDBTempBoundary - dblTmBoundary)) / Log((sngEDB - sngSatSuctionTemp) / (dblDBTempBoundary - dblTmBoundary))
                If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblLMTDdry", String.Format("{0:0.0}", dblLMTDdry))
            Else
                ' Fully dry by either the boundary or CheckIfFullyDry: the whole duty is sized as
                ' dry, with the same guards as the shortcut near the top.
                bolFullyWet = False
                dblQtWet = 0.0F
                dblQtDry = sngAirMassFlow * (dblEnteringAirEnth - dblLeavingAirEnth)
                If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblQtDry", String.Format("{0:0}", dblQtDry))
                dblCalcLDB = sngEDB - dblQtDry / (SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow)
                If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblCalcLDB", String.Format("{0:0.0}", dblCalcLDB))
                If sngSatSuctionTemp >= dblCalcLDB Then
                    bolCapTooHigh = True
                    clsNistRefProp = Nothing
                    Exit Function  ' If CapTooHigh is TRUE, calling procedure will reduce capacity
                End If
                If sngEnteringRefTemp >= dblCalcLDB Then
                    bolCapTooHigh = True
                    clsNistRefProp = Nothing
                    Exit Function  ' If CapTooHigh is TRUE, calling procedure will reduce capacity
                End If
                dblLMTDdry = (sngEDB - sngSatSuctionTemp - (dblCalcLDB - sngEnteringRefTemp)) / Log((sngEDB - sngSatSuctionTemp) / (dblCalcLDB - sngEnteringRefTemp))
                If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblLMTDdry", String.Format("{0:0.0}", dblLMTDdry))
            End If
            ' Dry area is duty times the tube, air and fin resistances over the log-mean
            ' difference; a fully dry coil returns here.
            dblDryCoilArea = dblQtDry * (dblRminusSpiral + dblRaD + dblRmD) / dblLMTDdry
            If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblDryCoilArea", String.Format("{0:0.00}", dblDryCoilArea))
            If bolFullyDry = True Then
                GetTotalExternalArea = dblDryCoilArea
                clsNistRefProp = Nothing
                Exit Function
            End If

        Else
            'Entering air is below the dewpoint boundary, the coil is fully wet.
            bolFullyWet = True
            bolFullyDry = False
            dblDryCoilArea = 0.0F
            dblQtDry = 0.0F
        End If

        'Wet Calculations
        If bolFullyWet = bolTrue Then
            dblQtWet = sngAssumedQt
        Else
            dblQtWet = sngAssumedQt - dblQtDry
        End If
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblQtWet", String.Format("{0:0}", dblQtWet))
        ' Wet duty is whatever remains after the dry part. If nothing remains, the coil is fully
        ' dry and the dry area is the answer.
        If dblQtWet <= 0.0F Then
            dblQtWet = 0.0F
            bolFullyDry = True
            GetTotalExternalArea = dblDryCoilArea
            clsNistRefProp = Nothing
            Exit Function
        End If
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - bolFullyWet", bolFullyWet)

        ' Surface temperatures at the two ends of the wet section. The first is at the entering
        ' face, or at the entering dew point when a dry section comes first; the second is at the
        ' leaving face against the inlet refrigerant and is also stored for the fin-temperature
        ' scope check.
        If bolFullyWet = bolTrue Then
            sngWetSurfaceTemp1 = CType(GetSurfaceTemp(dblCoilChar, sngSatSuctionTemp, dblEnteringAirEnth), Single)
        Else
            sngWetSurfaceTemp1 = sngEnteringAirDewPointTemp
        End If
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - sngWetSurfaceTemp1", String.Format("{0:0.0}", sngWetSurfaceTemp1))
        sngWetSurfaceTemp2 = CType(GetSurfaceTemp(dblCoilChar, sngEnteringRefTemp, dblLeavingAirEnth), Single)
        finSurfaceTemp = sngWetSurfaceTemp2
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - sngWetSurfaceTemp2", String.Format("{0:0.0}", sngWetSurfaceTemp2))

        If bolFullyWet = bolTrue Then
            dblEnthalpySat1 = Enthalpy(sngBP, sngWetSurfaceTemp1, sngWetSurfaceTemp1)
        Else
            dblEnthalpySat1 = dblSatEnthAtDewPoint
        End If
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblEnthalpySat1", String.Format("{0:0.00}", dblEnthalpySat1))
        dblEnthalpySat2 = Enthalpy(sngBP, sngWetSurfaceTemp2, sngWetSurfaceTemp2)
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblEnthalpySat2", String.Format("{0:0.00}", dblEnthalpySat2))
        ' Leaving air cannot fall below the saturated enthalpy of the coldest wet surface. If it
        ' would, the capacity is flagged too high before the logarithm below sees a non-positive
        ' argument.
        If dblLeavingAirEnth < dblEnthalpySat2 Then
            bolCapTooHigh = True
            clsNistRefProp = Nothing
            Exit Function
        End If
        ' Log-mean enthalpy difference between the air and the saturated surface over the wet
        ' section. It starts from the entering air when the coil is fully wet and from the
        ' boundary otherwise.
        If bolFullyWet = True Then
            dblDTM = (dblEnteringAirEnth - dblEnthalpySat1 - (dblLeavingAirEnth - dblEnthalpySat2)) / Log((dblEnteringAirEnth - dblEnthalpySat1) / (dblLeavingAirEnth - dblEnthalpySat2))
        Else
            dblDTM = (dblBoundaryAirEnth - dblEnthalpySat1 - (dblLeavingAirEnth - dblEnthalpySat2)) / Log((dblBoundaryAirEnth - dblEnthalpySat1) / (dblLeavingAirEnth - dblEnthalpySat2))
        End If
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblDeltahm", String.Format("{0:0.00}", dblDTM))

        ' Wet area is cp times the wet air resistance times the wet duty, over the mean enthalpy
        ' difference. Its share of the total becomes sngWetPortion, which later feeds the air
        ' pressure drop.
        dblWetCoilArea = SpecHeat(sngBP, sngEDB, sngEWB) * dblRaW * dblQtWet / dblDTM
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblWetCoilArea", String.Format("{0:0.00}", dblWetCoilArea))

        If bolFullyWet = False Then
            dblCoilArea = dblDryCoilArea + dblWetCoilArea
            sngWetPortion = CType(dblWetCoilArea / dblCoilArea, Single)
        Else
            dblCoilArea = dblWetCoilArea
            sngWetPortion = 1
        End If
        GetTotalExternalArea = dblCoilArea
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - sngWetPortion", String.Format("{0:0.00}", sngWetPortion))
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetTotalExternalArea - dblTotalCalcArea", String.Format("{0:0.00}", dblCoilArea))

        clsNistRefProp = Nothing

    End Function
    ''' <summary>
    ''' Decides dryness from the whole coil's area. With dblExpFD = e^−FD acting as a bypass factor,
    ''' the effective surface enthalpy is h_in − (h_in − h_out)/(1 − dblExpFD), which is turned into
    ''' a saturated temperature; at or above the entering dew point the coil counts as dry. Before
    ''' sngTotalExternalArea is set the factor is zero, so the surface enthalpy equals the leaving
    ''' enthalpy. Negative surface enthalpies are clamped to zero.
    ''' </summary>
    Private Sub CheckIfFullyDry()
        Dim dblFD As Double, dblExpFD As Double, EffectiveSurfaceTemp As Double

        bolFullyDry = False
        If sngTotalExternalArea <> 0 Then
            dblFD = sngTotalExternalArea * 60.0F / (14.58 * dblRaD * sngAirMassFlow)
            dblExpFD = Exp(-dblFD)
        Else
            dblExpFD = 0
        End If
        Dim objEnthligAirLeavingCoil As Double = dblEnteringAirEnth - (dblEnteringAirEnth - dblLeavingAirEnth) / (1 - dblExpFD)
        If objEnthligAirLeavingCoil <= 0 Then objEnthligAirLeavingCoil = 0
        EffectiveSurfaceTemp = EnthToLWB(sngBP, objEnthligAirLeavingCoil)
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "CheckIfFullyDry - EffectiveSurfaceTemp, sngEnteringAirDewPointTemp", String.Format("{0:0.000}", EffectiveSurfaceTemp), String.Format("{0:0.000}", sngEnteringAirDewPointTemp))
        If EffectiveSurfaceTemp >= sngEnteringAirDewPointTemp Then bolFullyDry = True
    End Sub
    ''' <summary>
    ''' Saturated temperature for a given enthalpy. A logarithmic fit supplies the starting guess,
    ''' and Interate refines it in place through the ByRef argument.
    ''' </summary>
    Private Function EnthToLWB(ByRef PSia As Single, ByRef hGoal As Double) As Double
        Dim InitialGuess As Single = CType(InverseEnth(hGoal), Single) 'Better first guess.
        Interate(InitialGuess, PSia, hGoal, 0, "WB without DB")
        EnthToLWB = InitialGuess
    End Function
    ''' <summary>
    ''' Fit noted for about 14.7 psia and 60 to 100 °F. Outside that band it only seeds the
    ''' iteration.
    ''' </summary>
    Private Function InverseEnth(ByRef Enthalpy As Double) As Double
        '14.7 psia and 60F to 100F
        InverseEnth = 39.069629 * Log(Enthalpy) - 67.735163
    End Function
    ''' <summary>
    ''' Wet bulb for a given enthalpy and dry bulb, seeded at the dry bulb itself, which is the
    ''' saturated upper limit.
    ''' </summary>
    Private Function GetWB(ByRef PSia As Single, ByRef H As Double, ByRef DB As Single) As Double
        Dim sngGuess As Single = DB
        Interate(sngGuess, PSia, H, DB, "WB with DB")
        GetWB = sngGuess
    End Function
    ''' <summary>
    ''' Newton-style solve of myEnthalpy − Enthalpy(...) = 0 for x, with a numerical derivative over
    ''' a step of the larger of 1e−6 and x × 1e−6. The inner loop halves a step that starts at twice
    ''' the Newton step, so its first try is the full Newton step and later tries shrink until the
    ''' residual improves, up to 11 halvings. It stops when the relative step falls below 1e−6 and
    ''' returns 1 after more than 200 passes, else 0.
    ''' </summary>
    Private Function Interate(ByRef x As Single, ByRef myPSia As Single, ByRef myEnthalpy As Double, ByRef myDB As Single, ByRef strMode As String) As Short
        ' Iterates to obtain accurate results.  

        Dim intItterationCounter As Short = 0
        Dim intSecondCounter As Short
        Dim dblFinalOne As Double, dblFinalTwo As Double, dblDerivative As Double
        Dim sngNextX As Single
        Dim dblCurrentAnswer As Double, dblNextAnswer As Double

        'This Procedure finds the root of F(x) = 0 by the Secant Method
        Do
            intItterationCounter = intItterationCounter + 1
            ' Evaluate function for current values of x
            Select Case strMode
                Case Is = "WB with DB"
                    dblCurrentAnswer = myEnthalpy - Enthalpy(myPSia, myDB, x)
                Case Is = "WB without DB"
                    dblCurrentAnswer = myEnthalpy - Enthalpy(myPSia, x, x)
            End Select

            ' Now evaluate derivative
            ' Adjust value of x slightly
            sngNextX = CType(x + Max(0.000001, x * 0.000001), Single)
            ' Now find the corresponding function value
            Select Case strMode
                Case Is = "WB with DB"
                    dblNextAnswer = myEnthalpy - Enthalpy(myPSia, myDB, sngNextX)
                Case Is = "WB without DB"
                    dblNextAnswer = myEnthalpy - Enthalpy(myPSia, sngNextX, sngNextX)
            End Select

            ' Find the derivative
            dblDerivative = (dblNextAnswer - dblCurrentAnswer) / (sngNextX - x)
            ' Now get the delta for the next iteration
            dblFinalOne = 2.0 * dblCurrentAnswer / dblDerivative
            ' To avoid big jumps, "damper" is needed.  This is accomplished
            ' by dividing the jump "DeltaX" by a factor of two.  If the jump
            ' is getting smaller, the process is ended.

            intSecondCounter = 0
            Do
                intSecondCounter = intSecondCounter + 1
                dblFinalOne = dblFinalOne / 2
                sngNextX = CType(x - dblFinalOne, Single)
                Select Case strMode
                    Case Is = "WB with DB"
                        dblNextAnswer = myEnthalpy - Enthalpy(myPSia, myDB, sngNextX)
                    Case Is = "WB without DB"
                        dblNextAnswer = myEnthalpy - Enthalpy(myPSia, sngNextX, sngNextX)
                End Select

            Loop Until Abs(dblNextAnswer) < Abs(dblCurrentAnswer) Or intSecondCounter > 10

            ' Calculate the convergence parameter
            dblFinalTwo = Abs(dblFinalOne / sngNextX)
            ' Iterates until condition is satisfied
            x = sngNextX
        Loop Until dblFinalTwo < 0.000001 Or intItterationCounter > 200
        If intItterationCounter > 200 Then
            Interate = 1
        Else
            Interate = 0
        End If

    End Function
    ''' <summary>
    ''' Same damped Newton scheme as Interate, applied to the target area minus
    ''' GetTotalExternalArea(x). Each pass therefore costs at least three area evaluations, each
    ''' with its flag side effects.
    ''' </summary>
    Private Function InterateCapacity(ByRef x As Single) As Short
        ' Iterates to obtain accurate results.  

        Dim intItterationCounter As Short = 0
        Dim intSecondCounter As Short
        Dim dblFinalOne As Double, dblFinalTwo As Double

        'This Procedure finds the root of F(x) = 0 by the Secant Method
        Do
            intItterationCounter = intItterationCounter + 1
            Dim dblDerivative As Double
            Dim sngNextX As Single
            ' Evaluate function for current values of x
            Dim dblCurrentAnswer As Double = sngTotalExternalArea - GetTotalExternalArea(x)
            Dim dblNextAnswer As Double
            ' Adjust value of x slightly
            sngNextX = CType(x + Max(0.000001, x * 0.000001), Single)
            ' Now find the corresponding function value
            dblNextAnswer = sngTotalExternalArea - GetTotalExternalArea(sngNextX)
            ' Find the derivative
            dblDerivative = (dblNextAnswer - dblCurrentAnswer) / (sngNextX - x)
            ' Now get the delta for the next iteration
            dblFinalOne = 2.0 * dblCurrentAnswer / dblDerivative
            ' To avoid big jumps, "damper" is needed.  This is accomplished
            ' by dividing the jump "DeltaX" by a factor of two.  If the jump
            ' is getting smaller, the process is ended.

            intSecondCounter = 0
            Do
                intSecondCounter = intSecondCounter + 1
                dblFinalOne = dblFinalOne / 2
                sngNextX = CType(x - dblFinalOne, Single)
                dblNextAnswer = sngTotalExternalArea - GetTotalExternalArea(sngNextX)
            Loop Until Abs(dblNextAnswer) < Abs(dblCurrentAnswer) Or intSecondCounter > 10

            dblFinalTwo = Abs(dblFinalOne / sngNextX)
            ' Iterates until condition is satisfied
            x = sngNextX
        Loop Until dblFinalTwo < 0.000001 Or intItterationCounter > 200
        If intItterationCounter > 200 Then
            InterateCapacity = 1
        Else
            InterateCapacity = 0
        End If
    End Function
    ''' <summary>
    ''' This class member takes precedence over the imported System.Math.Max, and it is the Max used
    ''' by the step-size calculations.
    ''' </summary>
    Private Function Max(ByRef x As Double, ByRef Y As Double) As Double
        If x > Y Then Max = x Else Max = Y
    End Function
    ''' <summary>
    ''' Leaving dry bulb when part of the coil is wet. NTU is area over cp·RaD·mass flow, the
    ''' effective surface enthalpy comes from the converged capacity, and LDB = Ts + (EDB −
    ''' Ts)·e^−NTU. With Ts 50, EDB 80 and e^−NTU 0.2, that gives 56 °F.
    ''' </summary>
    Private Function GetLDB1() As Double
        Dim dblLeavingEnth As Double

        'Leaving dry bulb from the coil bypass factor and the effective surface temperature.
        Dim dblNTU As Double = sngTotalExternalArea / (SpecHeat(sngBP, sngEDB, sngEWB) * dblRaD * sngAirMassFlow)
        Dim dblExpNTU As Double = Exp(-dblNTU)
        dblLeavingEnth = dblEnteringAirEnth - sngCalcQt / sngAirMassFlow
        Dim dblSurfaceEnth As Double = dblEnteringAirEnth - (dblEnteringAirEnth - dblLeavingEnth) / (1 - dblExpNTU)
        Dim dblSurfaceTemp As Double = EnthToLWB(sngBP, dblSurfaceEnth)
        GetLDB1 = dblSurfaceTemp + (sngEDB - dblSurfaceTemp) * dblExpNTU
    End Function
    ''' <summary>
    ''' Fallback after the secant loop reaches its pass limit. It raises capacity in steps of 10
    ''' until the required area reaches the coil's or a flag trips, backs off 10 and repeats in
    ''' steps of 1, then lowers capacity by 1 until the required area is below the coil's. qtValue
    ''' is ByRef, so the caller's variable moves with it.
    ''' </summary>
    Private Function TryPlanB(ByRef qtValue As Single) As Double
        'This will take the first guess at capacity and raise it until the area is reached,
        'then lower it until the coil can do it.
        Dim myoValue As Double
        Dim someCount As Short = 0

        Do
            qtValue = qtValue + 10
            someCount = someCount + 1
            ' The drop flag is cleared before each trial because GetTotalExternalArea only ever
            ' sets it.
            bolTooMuchRPD = False
            myoValue = GetTotalExternalArea(qtValue)
        Loop Until myoValue >= sngTotalExternalArea Or bolCapTooHigh = True Or bolTooMuchRPD = True
        If bolCapTooHigh = True Or bolTooMuchRPD = True Then
            qtValue = qtValue - 10
            someCount = 0
            Do
                qtValue = qtValue + 1
                someCount = someCount + 1
                bolTooMuchRPD = False
                myoValue = GetTotalExternalArea(qtValue)
            Loop Until myoValue >= sngTotalExternalArea Or bolCapTooHigh = True Or bolTooMuchRPD = True

            If bolCapTooHigh = True Or bolTooMuchRPD = True Then
                qtValue = qtValue - 1
                bolTooMuchRPD = False
                myoValue = GetTotalExternalArea(qtValue)
            End If
        End If
        Do Until myoValue < sngTotalExternalArea
            someCount = someCount + 1
            qtValue = qtValue - 1
            myoValue = GetTotalExternalArea(qtValue)
        Loop
        TryPlanB = qtValue
    End Function
    ''' <summary>
    ''' Capacity solver. It prepares the constants, guesses a capacity, then searches for the
    ''' capacity whose required area equals the coil area, A0OverAfNr × face area × rows. Exits for
    ''' an impossible duty set sngCalcTotalQt to zero. On success it fills the capacities, leaving
    ''' temperatures and both pressure drops, and clears bolChangedFlag.
    ''' </summary>
    Private Sub GetCapacity()
        'New Capacity calculations rewrite begin here.
        Const bolTrue = True

        'Create all classes that don't need user input.               
        AirPDrop = New AirPD
        FluidPDrop = New FluidPD

        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetCapacity - sngCircuitRatio", String.Format("{0:0.0000}", sngCircuitRatio))

        'This calls all the code we need to calculate stuff that does not change on every iteration of this loop.
        CalculateConstantStuff()
        If bolConfigurationError = True Then Exit Sub

        Dim sngMyInitialQt As Single
        ' First come up with a reasonable guess about the end result.
        Dim sngApproxRatingCoilCapacity As Single = GetBuzzRatingCapFirstGuess()

        ' Now compute the coil's total surface area.
        sngTotalExternalArea = clsPhysConfig.A0OverAfNr * sngFaceArea * intRows
        If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetBuzzMammothCapacity - sngTotalExternalArea", String.Format("{0:0.0000}", sngTotalExternalArea))
        ' Both flags are cleared before the first trial because GetTotalExternalArea never resets
        ' bolTooMuchRPD.
        bolCapTooHigh = False
        bolTooMuchRPD = False

        Dim sngPrevQt As Single
        Dim dblDrop As Double, dblDropOld As Double, dblError As Double, dblNewArea As Double

        ' Find out how bad the error is for the assumed value of capacity.
        ' If GetTotalExternalArea returns a true in CapTooHigh, then there aren't enough rows to do the duty.
        ' Reduce Qt until the coil does the job.
        Dim dblActualArea As Double = GetTotalExternalArea(sngApproxRatingCoilCapacity)

        ' Too much refrigerant drop at the first guess ends the rating with zero capacity. A
        ' capacity that is too high is first reduced in 2.5% steps, and the area of the last
        ' accepted trial replaces the guess's area.
        If bolTooMuchRPD = True Then
            sngCalcTotalQt = 0.0F
        Else
            If bolCapTooHigh = True Then ' Reduce the capacity until the coil can provide it
                sngApproxRatingCoilCapacity = CType(ReduceCapTillTotalExternalAreaOk(sngApproxRatingCoilCapacity), Single)
                If bolProblemInReduceCap = True Then
                    sngCalcTotalQt = 0.0F
                    Exit Sub
                Else
                    dblActualArea = dblReduceCapArea
                End If
                If bolTooMuchRPD = True Then
                    sngCalcTotalQt = 0.0F
                    Exit Sub
                End If
            End If

            ' error between the coil area and the calculated area.
            dblDrop = sngTotalExternalArea - dblActualArea

            ' adjust total capacity by the fraction of the area error compared to the calculated area.
            sngMyInitialQt = CType(sngApproxRatingCoilCapacity + (sngTotalExternalArea - dblActualArea) / (3 * dblActualArea) * sngApproxRatingCoilCapacity, Single)
            ' See if we go too high or low, and adjust
            dblNewArea = GetTotalExternalArea(sngMyInitialQt)
            ' The second trial above moved the guess by a third of the relative area error. For
            ' example, 100,000 Btu/h needing 500 ft² on a 600 ft² coil becomes 100,000 + 100/1,500
            ' × 100,000 ≈ 106,667. That trial gets the same reduction treatment when flagged.
            If bolCapTooHigh = True Then
                sngMyInitialQt = CType(ReduceCapTillTotalExternalAreaOk(sngMyInitialQt), Single)
                If bolProblemInReduceCap = True Then
                    sngCalcTotalQt = 0.0F
                    Exit Sub
                Else
                    dblNewArea = dblReduceCapArea
                End If
                If bolTooMuchRPD = True Then
                    sngCalcTotalQt = 0.0F
                    Exit Sub
                End If
            End If
            dblError = sngTotalExternalArea - dblNewArea

            'Iterate until the area error is less than 0.05%.
            Dim counter As Short = 0
            ' Secant iteration on capacity until the area error is within 0.05% or 200 passes have
            ' run. Each update extrapolates through the last two capacity/area pairs.
            Do While Abs(dblError / sngTotalExternalArea) > 0.0005 And counter < 200

                ' Now find the change in coil capacity to restore the error to zero (secant method)
                sngPrevQt = sngMyInitialQt
                dblDropOld = dblError
                sngMyInitialQt = CType(sngMyInitialQt + dblError * ((sngMyInitialQt - sngApproxRatingCoilCapacity) / (dblNewArea - dblActualArea)), Single)
                ' Guards: if the coil is too small for the last trial but the step raises
                ' capacity, or too big but the step lowers it, the step is replaced by 100 Btu/h
                ' in the right direction. A negative result is replaced by half the previous
                ' capacity.
                dblActualArea = dblNewArea

                ' protect against unworkable results
                If sngTotalExternalArea < dblNewArea And sngMyInitialQt > sngPrevQt Then
                    sngMyInitialQt = sngPrevQt - 100
                ElseIf sngTotalExternalArea > dblNewArea And sngMyInitialQt < sngPrevQt Then
                    sngMyInitialQt = sngPrevQt + 100
                Else
                    If sngMyInitialQt < 0 Then sngMyInitialQt = sngPrevQt / 2
                End If

                dblNewArea = GetTotalExternalArea(sngMyInitialQt)
                ' When a trial is flagged, the area of the reduced capacity is used; if that area
                ' is below the coil's, the rating gives up with zero capacity.
                If bolCapTooHigh = True Then
                    sngMyInitialQt = CType(ReduceCapTillTotalExternalAreaOk(sngMyInitialQt), Single)
                    If bolProblemInReduceCap = True Then
                        sngCalcTotalQt = 0.0F
                        Exit Sub
                    Else
                        dblNewArea = dblReduceCapArea
                        If sngTotalExternalArea > dblNewArea Then
                            sngCalcTotalQt = 0.0F
                            Exit Sub
                        End If
                    End If
                End If
                If bolTooMuchRPD = True Then
                    sngCalcTotalQt = 0.0F
                    Exit Sub
                End If
                If bolCapTooHigh = True And sngTotalExternalArea < dblNewArea Then
                    sngMyInitialQt = CType(ReduceCapTillTotalExternalAreaOk(sngMyInitialQt), Single)
                    If bolProblemInReduceCap = True Then
                        sngCalcTotalQt = 0.0F
                        Exit Sub
                    Else
                        dblNewArea = dblReduceCapArea
                        If sngTotalExternalArea > dblNewArea Then
                            sngCalcTotalQt = 0.0F
                            Exit Sub
                        End If
                    End If
                End If

                dblError = sngTotalExternalArea - dblNewArea
                dblDrop = dblDropOld
                ' The previous capacity and its area become the second secant point for the next
                ' pass.
                sngApproxRatingCoilCapacity = sngPrevQt
                counter = counter + 1
            Loop

            'Forces coil reduction if we are out of Surface Area.
            If counter = 200 Then sngMyInitialQt = CType(TryPlanB(sngMyInitialQt), Single)
            ' Once the loop ends (a run of 200 passes hands over to TryPlanB), the per-bank
            ' capacity is multiplied by the bank count for the reported total.
            sngCalcQt = sngMyInitialQt
            sngCalcTotalQt = sngCalcQt * intNumberOfBanks

            ' Once a converged solution has been found, get the resulting DB temp. 
            If bolFullyDry = False Then
                ' The leaving dry bulb comes from the bypass-factor relation when part of the coil
                ' is wet, and otherwise from sensible cooling over the whole duty.
                sngCalcLDB = CType(GetLDB1(), Single)
            Else
                sngCalcLDB = sngEDB - sngCalcQt / (SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow)
            End If

            ' Sensible capacity follows from the leaving dry bulb, and the leaving wet bulb from
            ' the leaving enthalpy. Each is capped so sensible never exceeds total and wet bulb
            ' never exceeds dry bulb.
            sngCalcQs = SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow * (sngEDB - sngCalcLDB)
            sngCalcTotalQs = sngCalcQs * intNumberOfBanks
            sngCalcLWB = CType(GetWB(sngBP, dblEnteringAirEnth - sngCalcQt / sngAirMassFlow, sngCalcLDB), Single)

            ' Guard against weird results
            If sngCalcTotalQs > sngCalcTotalQt Then sngCalcTotalQs = sngCalcTotalQt
            If sngCalcLWB > sngCalcLDB Then sngCalcLWB = sngCalcLDB

            'Airside Pressure Drop
            With AirPDrop
                .FPI = intFPI
                .Rows = intRows
                .TubeDia = strTubeDia
                .FaceVelocity = sngStdFaceVelocity
                .WetPortion = sngWetPortion
            End With
            ' Air pressure drop depends on the standard face velocity and the wet portion; with
            ' bolCalcSCFM set it is scaled by the actual over the reference specific volume.
            sngAirsidePD = CType(AirPDrop.GetAirPD, Single)
            Dim sngCalcVolume As Single = Volume(sngBP, sngEDB, sngEWB)
            Dim sngAssumedRefVolume As Single = 13.353531
            If bolCalcSCFM = bolTrue Then
                sngAirsidePD = sngAirsidePD * (sngCalcVolume / sngAssumedRefVolume)
            Else
                sngAirsidePD = sngAirsidePD
            End If

            'Tubeside Pressure Drop
            FluidPDrop.Refrate = dblRefrate
            FluidPDrop.SpecificVolume = sngSpecificVolume
            FluidPDrop.TubeDia = strTubeDia
            FluidPDrop.InsideDia = clsPhysConfig.TubeID
            FluidPDrop.TubeEnhancement = strTubeEnhancement
            FluidPDrop.FinnedLength = sngFinLength
            FluidPDrop.Kb = clsPhysConfig.Kb
            FluidPDrop.NumTubesInFace = clsPhysConfig.NumberOfTubesInFace
            FluidPDrop.Rows = intRows
            FluidPDrop.NumberOfCircuits = intNumberOfCircuits
            sngTubesidePD = CType(FluidPDrop.EvapRefrigPD(strRefrigType), Single)

            bolChangedFlag = False
            clsRadRaw = Nothing
            AirPDrop = Nothing
            FluidPDrop = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Lowers qtValue by 2.5% per pass until GetTotalExternalArea stops flagging it, e.g. 10,000 →
    ''' 9,750 → 9,506.25, leaving the accepted trial's area in dblReduceCapArea. Below 2,000 Btu/h
    ''' it sets bolProblemInReduceCap and returns zero. qtValue is ByRef, so the caller's value
    ''' changes too. A trial flagged only for refrigerant drop ends the loop, because only
    ''' bolCapTooHigh keeps it going.
    ''' </summary>
    Private Function ReduceCapTillTotalExternalAreaOk(ByRef qtValue As Single) As Double

        'This subprocedure reduces the input qt until the output calculates a useable total area.
        bolProblemInReduceCap = False
        Do
            If qtValue < 2000 Then
                bolProblemInReduceCap = True
                Exit Function
            End If
            dblReduceCapArea = GetTotalExternalArea(qtValue)
            If bolCapTooHigh = True Then qtValue = (qtValue - (0.025 * qtValue))
        Loop Until bolCapTooHigh = False

        Return qtValue

    End Function
    ''' <summary>
    ''' Rates every physical circuiting in clsPhysConfig's serpentine table and keeps the usable
    ''' ones in sngSerp. With program limits off, every rating with a positive load is kept. With
    ''' limits on, a drop above 15 stops the scan, and too little drop or too low a load for the
    ''' tube size skips a row. Unless bolReturnAllGoodCircuits is set, only the latest row whose
    ''' capacity beat the one before survives, and the first row without a gain ends the scan.
    ''' </summary>
    Private Sub CalcGoodCircuits()

        Dim intGoodCount As Short, intCounter1 As Short, intCounter2 As Short
        Dim sngMaxCirLoad As Single, sngQt As Single, sngQtOld As Single
        ' this table is so we can read the serpentine table that the algorithms use
        Dim sngPhysSerp(20, 6) As Single

        sngTubesidePD = 0.0F

        For intCounter1 = 1 To 20
            For intCounter2 = 1 To 6
                sngPhysSerp(intCounter1, intCounter2) = clsPhysConfig.GetMySerp(intCounter1, intCounter2)
            Next intCounter2
        Next intCounter1

        ' ReDim clears sngSerp before it is refilled, so a shorter list keeps no rows from a
        ' previous call.
        ReDim sngSerp(20, 6)
        intGoodCount = 0

        For intCounter1 = 1 To intGoodPhysicalCircuits
            sngCircuitRatio = sngPhysSerp(intCounter1, 1)
            intNumberOfCircuits = CType(sngPhysSerp(intCounter1, 3), Short)
            bolChangedFlag = True
            ' GetQT reruns the capacity solver because bolChangedFlag was just raised.
            sngQt = GetQT() ' Get total capacity
            If bolConfigurationError = True Then ' Bad coil configuration
                Exit Sub
            End If
            sngCircuitRatio = sngPhysSerp(intCounter1, 1)
            intNumberOfCircuits = CType(sngPhysSerp(intCounter1, 3), Short)
            ' Tons per circuit in one bank at 12,000 Btu/h per ton. For example, 120,000 / 1 bank /
            ' 12,000 / 10 = 1.0.
            sngCIRLoad = sngQt / intNumberOfBanks / 12000.0F / intNumberOfCircuits
            ' sngMaxCirLoad holds the 15 psi pressure-drop limit that sngTubesidePD is compared
            ' with.
            sngMaxCirLoad = 15.0F
            If sngTubesidePD > sngMaxCirLoad And bolProgramLimits = True Then Exit For
            ' When limits apply, ratings are skipped if the drop is under 0.25 psi or if tons per
            ' circuit fall below 0.25, 0.5 or 0.75 for 3/8, 1/2 or 5/8 tube. A zero load is
            ' skipped in either mode.
            If sngTubesidePD < 0.25 And bolProgramLimits = True Then Continue For
            If strTubeDia = "3/8" And sngCIRLoad < 0.25 And bolProgramLimits = True Then Continue For
            If strTubeDia = "1/2" And sngCIRLoad < 0.5 And bolProgramLimits = True Then Continue For
            If strTubeDia = "5/8" And sngCIRLoad < 0.75 And bolProgramLimits = True Then Continue For
            If Not sngCIRLoad > 0.0F Then Continue For

            If Not bolProgramLimits Then
                intGoodCount = intGoodCount + 1
                sngSerp(intGoodCount, 1) = sngPhysSerp(intCounter1, 1)
                sngSerp(intGoodCount, 2) = sngPhysSerp(intCounter1, 2)
                sngSerp(intGoodCount, 3) = sngPhysSerp(intCounter1, 3)
                sngSerp(intGoodCount, 5) = sngCIRLoad
                sngSerp(intGoodCount, 6) = sngTubesidePD
            Else
                If bolReturnAllGoodCircuits Then
                    intGoodCount = intGoodCount + 1
                    sngSerp(intGoodCount, 1) = sngPhysSerp(intCounter1, 1) 'Fraction
                    sngSerp(intGoodCount, 2) = sngPhysSerp(intCounter1, 2) 'Circuits per Fraction
                    sngSerp(intGoodCount, 3) = sngPhysSerp(intCounter1, 3)
                    sngSerp(intGoodCount, 5) = sngCIRLoad
                    sngSerp(intGoodCount, 6) = sngTubesidePD
                Else
                    ' Keep-best mode. sngQtOld starts at zero, so the first row that passes is
                    ' kept; a later row replaces it only with a higher capacity, and the first row
                    ' without a gain ends the scan.
                    If sngQt > sngQtOld Then
                        'Better than the previous one, keep only this one
                        intGoodCount = 1
                        sngSerp(intGoodCount, 1) = sngPhysSerp(intCounter1, 1)
                        sngSerp(intGoodCount, 2) = sngPhysSerp(intCounter1, 2)
                        sngSerp(intGoodCount, 3) = sngPhysSerp(intCounter1, 3)
                        sngSerp(intGoodCount, 5) = sngCIRLoad
                        sngSerp(intGoodCount, 6) = sngTubesidePD
                    Else
                        Exit For
                    End If ' sngQt > sngQtOld
                End If ' If bolReturnAllGoodCircuits Then
            End If ' If bolProgramLimits = False Then
            sngQtOld = sngQt
        Next intCounter1

        ' We need to determine the number of good circuits.
        ' We know there weren't any after we hit a zero or negative
        For intCounter1 = 1 To 20
            ' The first row whose ratio is zero or less marks the end of the list. If all 20 rows
            ' are filled, the For loop leaves intCounter1 at 21, so the count is 20.
            If sngSerp(intCounter1, 1) <= 0 Then Exit For
        Next intCounter1

        ' The number of good circuits is one less
        intGoodCircuits = intCounter1 - 1

    End Sub
#End Region

#Region "Main Entry Point"
    ''' <summary>
    ''' Rates the coil as currently set. With no entering wet bulb, it tries wet bulbs from 75 down
    ''' to 46 °F for one at which every usable circuiting rates all-sensible; otherwise it rates the
    ''' usable circuitings once. It then uses the desired circuit ratio if one is set, falling back
    ''' to the last usable row when the ratio has no match. With no desired ratio it takes the
    ''' highest-capacity circuiting instead, and it rates and splits whichever circuiting it chose.
    ''' </summary>
    Public Sub Rating()
        ' This procedure solves for the answer of a selected coil

        Dim bolAllCircuitsFound As Boolean
        Dim bolCircuitsOK() As Boolean
        Dim intCounter, intCounter2, intCounter3 As Short
        Dim sngMaxCapacity As Single

        ' Keyin will be zero, File temps will be > 0
        ' EWB's must be checked since they are used in Wet section.

        If sngEWB <= 0.0F Then
            ' Each trial wet bulb rebuilds the physical setup and the circuit list before the
            ' all-sensible test.
            sngEWB = 75
            Do
                AssignToPhyClass() 'Set up the physical config class.
                clsPhysConfig.SetPhysicalProperties()
                clsPhysConfig.CalcPhysicalCircuits()
                intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits ' returns # of circuits that will work on coil, not necessarily reasonable
                CalcGoodCircuits() 'calc. how many of these circuits will work under REAL conditions

                If bolConfigurationError = True Then
                    Exit Sub
                End If

                ' One flag per usable circuiting, at indices 1 to intGoodCircuits.
                ReDim bolCircuitsOK(intGoodCircuits)

                If intGoodCircuits > 0 Then
                    ' Rate each of these circuits & see if any can do the sensible duty
                    For intCounter = 1 To intGoodCircuits
                        sngCircuitRatio = sngSerp(intCounter, 1)
                        intNumberOfCircuits = CType(sngSerp(intCounter, 3), Short)
                        bolChangedFlag = True
                        GetQT()
                        ' Integer parts are compared, so totals of 50,000.4 and 50,000.9 Btu/h
                        ' count as equal.
                        If Int(sngCalcTotalQt) = Int(sngCalcTotalQs) Then
                            bolCircuitsOK(intCounter) = True
                        End If
                    Next intCounter

                    bolAllCircuitsFound = True
                    For intCounter = 1 To intGoodCircuits
                        If Not bolCircuitsOK(intCounter) Then
                            bolAllCircuitsFound = False
                        End If
                    Next intCounter

                    If bolAllCircuitsFound Then
                        Exit Do
                    Else
                        sngEWB = sngEWB - 1
                    End If
                Else
                    sngEWB = sngEWB - 1
                End If

            Loop Until sngEWB <= 45

            If Not bolAllCircuitsFound Then
                intGoodCircuits = 0
                strValidCircuitNotice = "No ALL Sensible Circuits were found for this coil."
                Exit Sub
            End If
        Else
            AssignToPhyClass() 'Set up the physical config class.
            clsPhysConfig.SetPhysicalProperties()
            clsPhysConfig.CalcPhysicalCircuits()
            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits ' returns # of circuits that will work on coil, not necessarily reasonable
            CalcGoodCircuits() 'calc. how many of these circuits will work under REAL conditions

            If bolConfigurationError = True Then
                Exit Sub
            End If
            strValidCircuitNotice = ""
            If intGoodCircuits <= 0 Then
                strValidCircuitNotice = "No valid circuits were found for this coil, probably due to too low or high refrigerant pressure drop."
                Exit Sub
            End If
        End If

        ' The capacity per bank of each row is circuits × 12,000 × tons per circuit. The first
        ' strictly largest wins, so a tie keeps the earlier row.
        If intGoodCircuits > 0 And sngDesiredCircuitRatio = 0 Then
            ' Now that we have a current list of good circuits, pick the
            ' circuit that gives the best performance
            sngMaxCapacity = 0.0F
            For intCounter = 1 To intGoodCircuits
                If sngSerp(intCounter, 3) * 12000 * sngSerp(intCounter, 5) > sngMaxCapacity Then
                    intCounter3 = intCounter
                    sngMaxCapacity = sngSerp(intCounter, 3) * 12000 * sngSerp(intCounter, 5)
                End If
            Next intCounter

            sngCircuitRatio = sngSerp(intCounter3, 1)
            sngDesiredCircuitRatio = sngCircuitRatio
            intNumberOfCircuits = CType(sngSerp(intCounter3, 3), Short)
            sngTubesidePD = sngSerp(intCounter3, 6)
            bolChangedFlag = True
            GetQT()

            DXCircuitSplits()
            ' In case of a circuit split error, back down until ok
            If Len(strCircuitSplitError) > 0 Then
                For intCounter = intGoodCircuits - 1 To 1 Step -1
                    sngCircuitRatio = sngSerp(intCounter, 1)
                    sngDesiredCircuitRatio = sngCircuitRatio
                    intNumberOfCircuits = CType(sngSerp(intCounter, 3), Short)
                    sngTubesidePD = sngSerp(intCounter, 6)
                    bolChangedFlag = True
                    intCounter2 = intNumberOfCircuits
                    GetQT()
                    intNumberOfCircuits = intCounter2
                    DXCircuitSplits()
                    If Len(strCircuitSplitError) = 0 Then Exit For
                Next intCounter
            End If
            ' The final rating and split run once more for whichever ratio is now current.
            bolChangedFlag = True
            intCounter2 = intNumberOfCircuits
            GetQT()
            intNumberOfCircuits = intCounter2
            DXCircuitSplits()

        ElseIf intGoodCircuits > 0 And sngDesiredCircuitRatio > 0 Then
            ' The desired circuit ratio is being used for rating.
            bolAllCircuitsFound = False
            ' Each row's ratio is tested for exact equality with the desired one; with no match,
            ' the last usable row becomes the desired ratio.
            For intCounter = 1 To intGoodCircuits
                If sngSerp(intCounter, 1) = sngDesiredCircuitRatio Then
                    bolAllCircuitsFound = True
                    sngCircuitRatio = sngSerp(intCounter, 1)
                    intNumberOfCircuits = CType(sngSerp(intCounter, 3), Short)
                    sngTubesidePD = sngSerp(intCounter, 6)
                    Exit For
                End If
            Next intCounter
            If Not bolAllCircuitsFound Then
                sngCircuitRatio = sngSerp(intGoodCircuits, 1)
                sngDesiredCircuitRatio = sngCircuitRatio
                intNumberOfCircuits = CType(sngSerp(intGoodCircuits, 3), Short)
                sngTubesidePD = sngSerp(intGoodCircuits, 6)
            End If
            bolChangedFlag = True
            intCounter2 = intNumberOfCircuits
            GetQT()
            intNumberOfCircuits = intCounter2
            DXCircuitSplits()
        End If
    End Sub
    ''' <summary>
    ''' Sizes a coil for the desired duty. After checking that a target was given, it rebuilds the
    ''' circuitings at the current row count and tests them with SelectionTest. Rows are added until
    ''' one circuiting does the duty without excess refrigerant drop. Beyond 4 rows the counts go 6,
    ''' 8, 10, 12, and past 12 it reports that there is no selection. Fins per inch go back to the
    ''' starting value whenever rows change.
    ''' </summary>
    Public Sub Selection()

        If strTubeDia = "5/8" Then
            intFPImin = cstMin58FPI
        Else
            intFPImin = cstMin38FPI
        End If

        sngDesiredCircuitRatio = 0.0F ' Reset circuit ratio. Want to make sure that the code gets a new circuit ratio for each selection round
        strSelectionNotice = "" ' Clear the selection notice
        bolSelectionError = False

        ' No wet bulb means an all-sensible coil, which needs a sensible heat or a leaving dry
        ' bulb. With a wet bulb, any one of the four targets is enough.
        If sngEWB <= 0 Then
            ' No cooling option was possible. This must be an all sensible coil.
            If sngDesiredQs <= 0 And sngDesiredLDB <= 0 Then strSelectionNotice = "You must enter Total Sensible Heat (TSH) or Leaving Dry Bulb (LDB) to Select an all Sensible Coil."
        Else
            If sngDesiredLWB <= 0 And sngDesiredQt <= 0 And sngDesiredLDB <= 0 And sngDesiredQs <= 0 Then strSelectionNotice = "You must enter Total Heat (TTH) or Leaving Wet Bulb (LWB) to Select a Cooling Coil when using Entering Wet Bulb (EWB)."
        End If
        ' Any notice at this point marks a selection error and ends before any rating runs.
        If Len(strSelectionNotice) > 0 Then bolSelectionError = True : Exit Sub

        ' The starting fins per inch are the ceiling that the row loop restores.
        intMaxFPI = intFPI

        Do
            AssignToPhyClass() 'Set up the physical config class.
            clsPhysConfig.SetPhysicalProperties()
            clsPhysConfig.CalcPhysicalCircuits()
            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits ' returns # of circuits that will work on coil, not necessarily reasonable
            CalcGoodCircuits() 'calc. how many of these circuits will work under REAL conditions

            If bolConfigurationError = True Then Exit Sub
            If intGoodCircuits <= 0 Then
                ' No circuits on this coil will do the duty with ANY circuiting.
                intRows = intRows + 1
                intFPI = intMaxFPI 'Reset the FPI
                If intRows > 12 Then
                    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                    bolSelectionError = True
                    Exit Sub
                Else
                    ' 5, 7, 9 and 11 rows are stepped past, so 4 rows go straight to 6.
                    Select Case intRows
                        Case Is = 5, 7, 9, 11
                            intRows = intRows + 1
                    End Select
                End If
            Else
                SelectionTest()
                If bolCoilDoesDuty And Not bolTooMuchRPD Then Exit Do

                ' Coil does not do the duty, add rows (odd row counts are skipped)
                intRows = intRows + 1
                intFPI = intMaxFPI 'Reset the FPI
                If intRows > 12 Then
                    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                    bolSelectionError = True
                    Exit Sub
                Else
                    Select Case intRows
                        Case Is = 5, 7, 9, 11
                            intRows = intRows + 1
                    End Select
                End If
            End If

        Loop

        ' The selected ratio is recorded as the desired one, so later ratings keep it.
        sngDesiredCircuitRatio = sngCircuitRatio

        DXCircuitSplits()

    End Sub
    ''' <summary>
    ''' Starting from the last usable row, it walks down until a circuiting passes
    ''' CoilAcceptanceTest. It then keeps walking while each next row still passes without losing
    ''' capacity, and steps back one. Next it removes fins one at a time, rebuilding the circuitings
    ''' each time, and restores the last fin when duty is lost. When the refrigerant drop was too
    ''' high, it first sheds fins to lower it. If all of that fails, it moves to the next lower row
    ''' at full fins.
    ''' </summary>
    Private Sub SelectionTest()
        ' Searches for the best circuit arrangement, testing from the largest
        ' to the smallest circuit ratio until one is found that can do the duty.
        ' If no solution exists, bolCoilDoesDuty is False and
        ' the calling procedure will increase the ROWS until there is a solution.

        Dim intCounter As Short, sngPrevTotalCapacity As Single

        intCounter = intGoodCircuits

        If intCounter = 0 Then
            bolCoilDoesDuty = False
            Exit Sub
        End If

        Do
            Do
                sngCircuitRatio = sngSerp(intCounter, 1)
                intNumberOfCircuits = CType(sngSerp(intCounter, 3), Short)
                bolChangedFlag = True
                GetQT()

                CoilAcceptanceTest()

                If Not bolCoilDoesDuty Then
                    intCounter = intCounter - 1 ' Too low, try a smaller one
                    If intCounter = 0 Then
                        bolCoilDoesDuty = False
                        Exit Do
                    End If
                Else ' Test shows it does duty. Now check smaller circuit
                    ' to make sure this one is OPTIMUM.
                    Do
                        sngPrevTotalCapacity = sngCalcTotalQt
                        intCounter = intCounter - 1
                        If intCounter <> 0 Then
                            sngCircuitRatio = sngSerp(intCounter, 1)
                            intNumberOfCircuits = CType(sngSerp(intCounter, 3), Short)
                            bolChangedFlag = True
                            GetQT() ' Recalculate with new circuit ratio
                            CoilAcceptanceTest()
                        Else
                            Exit Do
                        End If
                    Loop While bolCoilDoesDuty And sngCalcTotalQt >= sngPrevTotalCapacity

                    ' This is the best solution
                    intCounter = intCounter + 1
                    sngCircuitRatio = sngSerp(intCounter, 1)
                    intNumberOfCircuits = CType(sngSerp(intCounter, 3), Short)
                    bolChangedFlag = True
                    GetQT() ' Recalculate with new circuit ratio
                    CoilAcceptanceTest()
                    Exit Do
                End If
            Loop
            If Not bolCoilDoesDuty Then ' There is no solution
                Exit Sub
            End If
            ' At this point, we know that this circuit arrangement does the duty:
            ' reduce intFPI until it no longer does.
            If Not bolTooMuchRPD Then
                ' Each fin removal must redo the physical setup and the circuit list, since
                ' circuiting options and capacities depend on fins per inch. When duty is lost,
                ' the previous fin count is rebuilt and accepted as passing.
                Do While intFPI > intFPImin
                    intFPI = intFPI - 1
                    AssignToPhyClass() 'Set up the physical config class.
                    clsPhysConfig.SetPhysicalProperties()
                    clsPhysConfig.CalcPhysicalCircuits()
                    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                    CalcGoodCircuits()

                    FindHighestCapacityCircuit(intCounter)
                    If bolCoilDoesDuty = False Then
                        intFPI = intFPI + 1 ' Put the fin back
                        AssignToPhyClass()
                        clsPhysConfig.SetPhysicalProperties()
                        clsPhysConfig.CalcPhysicalCircuits()
                        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                        CalcGoodCircuits()
                        FindHighestCapacityCircuit(intCounter)
                        bolCoilDoesDuty = True
                        Exit Do ' Exit the loop, since we can't go back any more
                    End If
                Loop

                If bolCoilDoesDuty Then Exit Sub ' Done with this algorithm
            Else ' RPD Was Too High.
                ' Excess drop: fins are removed until the drop clears, then the normal reduction
                ' continues from there. Losing duty first leaves this loop and falls through to
                ' the next row.
                Do While intFPI > intFPImin
                    intFPI = intFPI - 1
                    AssignToPhyClass()
                    clsPhysConfig.SetPhysicalProperties()
                    clsPhysConfig.CalcPhysicalCircuits()
                    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                    CalcGoodCircuits()
                    FindHighestCapacityCircuit(intCounter)
                    If Not bolCoilDoesDuty Then Exit Do

                    If Not bolTooMuchRPD Then
                        Do While intFPI > intFPImin
                            intFPI = intFPI - 1
                            AssignToPhyClass()
                            clsPhysConfig.SetPhysicalProperties()
                            clsPhysConfig.CalcPhysicalCircuits()
                            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                            CalcGoodCircuits()
                            FindHighestCapacityCircuit(intCounter)
                            If bolCoilDoesDuty = False Then
                                intFPI = intFPI + 1 ' Put the fin back
                                AssignToPhyClass()
                                clsPhysConfig.SetPhysicalProperties()
                                clsPhysConfig.CalcPhysicalCircuits()
                                intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                                CalcGoodCircuits()
                                FindHighestCapacityCircuit(intCounter)
                                bolCoilDoesDuty = True
                                Exit Do ' Exit the loop, since we can't go back any more
                            End If
                        Loop

                        If bolCoilDoesDuty Then Exit Do ' Done with this algorithm
                    End If
                Loop

            End If
            ' Moves to the next lower row at the reset maximum fins; reaching row zero ends the
            ' search with no solution.
            intCounter = intCounter - 1
            If intCounter = 0 Then
                bolCoilDoesDuty = False
                Exit Do
            End If
            sngCircuitRatio = sngSerp(intCounter, 1)
            intNumberOfCircuits = CType(sngSerp(intCounter, 3), Short)
            bolChangedFlag = True

            ' Reset the max FPI
            intFPI = intMaxFPI
            AssignToPhyClass()
            clsPhysConfig.SetPhysicalProperties()
            clsPhysConfig.CalcPhysicalCircuits()
            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
            CalcGoodCircuits()

        Loop

    End Sub
    ''' <summary>
    ''' Rates the last usable row, then walks down while each next row still passes
    ''' CoilAcceptanceTest without losing capacity, and steps back one to the best row.
    ''' intMyCircuitNo hands that row back to the caller. The final acceptance test decides
    ''' bolCoilDoesDuty.
    ''' </summary>
    Private Sub FindHighestCapacityCircuit(ByRef intMyCircuitNo As Short)
        Dim sngPrevTotalCapacity As Single

        ' Used by SelectionTest to find the highest capacity circuit that still does the duty.
        If intGoodCircuits <= 0 Then bolCoilDoesDuty = False : Exit Sub
        intMyCircuitNo = intGoodCircuits ' Get the current number of available circuits
        sngCircuitRatio = sngSerp(intMyCircuitNo, 1)
        intNumberOfCircuits = CType(sngSerp(intMyCircuitNo, 3), Short)
        bolChangedFlag = True
        GetQT()

        Do
            sngPrevTotalCapacity = sngCalcTotalQt
            intMyCircuitNo = intMyCircuitNo - 1 ' go to smaller circuit ratio
            If intMyCircuitNo <> 0 Then
                sngCircuitRatio = sngSerp(intMyCircuitNo, 1)
                intNumberOfCircuits = CType(sngSerp(intMyCircuitNo, 3), Short)
                bolChangedFlag = True
                GetQT() ' Recalculate with new circuit ratio
                CoilAcceptanceTest()
            Else
                Exit Do ' Out of circuits
            End If
        Loop Until Not bolCoilDoesDuty Or sngCalcTotalQt < sngPrevTotalCapacity

        intMyCircuitNo = intMyCircuitNo + 1 ' return to highest capacity
        sngCircuitRatio = sngSerp(intMyCircuitNo, 1)
        intNumberOfCircuits = CType(sngSerp(intMyCircuitNo, 3), Short)
        bolChangedFlag = True

        GetQT()
        CoilAcceptanceTest()

    End Sub
    ''' <summary>
    ''' Sets bolCoilDoesDuty and the tons per circuit from the desired targets. With a wet bulb or a
    ''' wet target and a positive total capacity, it checks the leaving wet bulb and total capacity,
    ''' then the leaving dry bulb or sensible capacity when those are unset; with zero total
    ''' capacity it falls back to sensible checks. With limits on, a drop over 15 psi also sets
    ''' bolTooMuchRPD, and 1/2 or 5/8 tube needs at least 0.5 or 0.75 tons per circuit.
    ''' </summary>
    Private Sub CoilAcceptanceTest()
        ' This is used to determine if a circuitry for a given coil can do
        ' a given duty.

        bolTooMuchRPD = False ' Assume that the given circuitry can do the duty
        bolCoilDoesDuty = True

        If sngDesiredQt > 0 Or sngDesiredLWB > 0 Or sngEWB > 0 Then
            If sngCalcTotalQt > 0 Then
                If sngDesiredLWB > 0 And sngCalcLWB > sngDesiredLWB Then bolCoilDoesDuty = False
                If sngDesiredQt > 0 And sngCalcTotalQt < sngDesiredQt Then bolCoilDoesDuty = False
                If sngDesiredQt <= 0 And sngDesiredLWB <= 0 And sngCalcTotalQt < sngDesiredQt Then bolCoilDoesDuty = False
                If sngDesiredQt <= 0 And sngDesiredLWB <= 0 And sngDesiredLDB > 0 And sngCalcLDB > sngDesiredLDB Then bolCoilDoesDuty = False
                If sngDesiredQt <= 0 And sngDesiredLWB <= 0 And sngDesiredLDB <= 0 And sngCalcTotalQs < sngDesiredQs Then bolCoilDoesDuty = False
                ' Example: 240,000 Btu/h on 2 banks and 10 circuits is 240,000 / 2 / 10 / 12,000 =
                ' 1.0 ton per circuit.
                sngCIRLoad = sngCalcTotalQt / intNumberOfBanks / intNumberOfCircuits / 12000.0F
            Else
                If sngCalcTotalQs < sngDesiredQs Then bolCoilDoesDuty = False
                If sngDesiredLDB > 0 And sngCalcLDB > sngDesiredLDB Then bolCoilDoesDuty = False
                sngCIRLoad = sngCalcTotalQs / intNumberOfBanks / intNumberOfCircuits / 12000.0F
            End If

        Else ' Determine coil duty here based on sensible output only
            If sngCalcLDB > sngDesiredLDB And sngDesiredLDB > 0 Then bolCoilDoesDuty = False
            If sngDesiredQs > 0 And sngCalcTotalQs < sngDesiredQs Then bolCoilDoesDuty = False
        End If
        ' If the tube pressure drop exceeds 15 psi, set the RPD exceeded flag to true
        Dim sngMaxRPD As Single = 15.0F
        If sngTubesidePD > sngMaxRPD And bolProgramLimits = True Then
            bolTooMuchRPD = True
            bolCoilDoesDuty = False
        ElseIf strTubeDia = "1/2" And sngCIRLoad < 0.5 And bolProgramLimits = True Then
            bolCoilDoesDuty = False
        ElseIf strTubeDia = "5/8" And sngCIRLoad < 0.75 And bolProgramLimits = True Then
            bolCoilDoesDuty = False
        End If

    End Sub
#End Region

#Region "Circuiting Program"
    ''' <summary>
    ''' sngConnectSize selects the pattern: 1 is one feed, 2 a 50/50 split, 3 four face-split feeds,
    ''' and 4 up to four feeds by percentage. Three circuits or fewer force a single feed.
    ''' DXMaxDistribFeedCheck raises the pattern when a feed would exceed 36 circuits, which is why
    ''' sngConnectSize is tested again after each check.
    ''' </summary>
    Public Sub DXCircuitSplits()

        ' The main consideration of this algorithm is to avoid odd feed
        ' sizes at all costs.  Circuits that divide into more than one feed
        ' will be nominally evenly divided between the feeds.  This makes
        ' physical construction easier and avoids asymetric connection
        ' distances for suction connections.

        ' INPUT:    intNumberOfCircuits, sngCalcTotalQt / sngCalcTotalQs
        ' OUTPUT:   strCircuitSplitError (returns message if error in circuit arrangement)
        '           sngCircuitTable (circuits, suction connection and load per feed)
        '           sngDXCircuitPercent, strCircuitingType

        Dim intIndex As Short, intNumCircuit As Short, intNumFeeds As Short, intFeedIndex As Short
        Dim aDXCircuitSplitRatio() As Single

        ' sngCircuitTable(intIndx, 1)=circuits on feed, sngCircuitTable(intIndx, 2)=suction connection size, sngCircuitTable(intIndx, 3)=total load on feed
        For intIndex = 1 To 4
            sngCircuitTable(intIndex, 1) = 0.0F
            sngCircuitTable(intIndex, 2) = 0.0F
            sngCircuitTable(intIndex, 3) = 0.0F
        Next intIndex

        ' Tons per circuit per bank, taken from the total capacity or, for an all-sensible rating,
        ' from the sensible capacity.
        If sngCalcTotalQt > 0 Then
            sngCIRLoad = sngCalcTotalQt / intNumberOfBanks / intNumberOfCircuits / 12000.0F
        Else
            sngCIRLoad = sngCalcTotalQs / intNumberOfBanks / intNumberOfCircuits / 12000.0F
        End If

        If intNumberOfCircuits <= 3 Then
            sngConnectSize = 1.0F
            strCircuitingType = "No Circuit Splits"
        End If
        ' With seven circuits or fewer, a face split is downgraded to 50/50.
        If intNumberOfCircuits <= 7 And sngConnectSize = 3 Then
            sngConnectSize = 2
            strCircuitingType = "Intertwine Split (50/50)"
        End If

        ' One feed: DXMaxDistribFeedCheck may raise the size to 2, in which case the 50/50 branch
        ' below runs instead of storing a single feed.
        If sngConnectSize = 1.0F Then
            For intIndex = 1 To 4
                sngDXCircuitPercent(intIndex) = 0.0F
            Next intIndex
            intNumCircuit = intNumberOfCircuits
            DXMaxDistribFeedCheck(intNumCircuit)
            sngTotalCIRLoad = CType(intNumberOfCircuits * sngCIRLoad, Single)
            CalcSuctionConn()
        End If

        If Trim(UCase(strCircuitingType)) = "NO CIRCUIT SPLITS" And sngConnectSize = 1 Then
            intIndex = 1
            StoreCircuitData(intIndex, intNumCircuit, sngSuctionConn, sngTotalCIRLoad)
            sngDXCircuitPercent(1) = 100
        Else
            If sngConnectSize = 2 Then

                For intIndex = 1 To 4
                    sngDXCircuitPercent(intIndex) = 0.0F
                Next intIndex

                If intNumberOfCircuits <= 14 Then
                    ' Up to 14 circuits, an odd count cannot split evenly and is reported as an
                    ' error. Above 14 the larger half goes to feed 1, so 15 circuits give 8 and 7,
                    ' at 53% and 47%.
                    If intNumberOfCircuits Mod 2 <> 0 Then
                        ' If the number of circuits do NOT divide evenly into 2, this is
                        ' reported back to the calling program in strCircuitSplitError.
                        sngTotalCIRLoad = intNumberOfCircuits * sngCIRLoad
                        CalcSuctionConn()
                        strCircuitSplitError = "Selected coil requires UNEQUAL FEEDS - Intertwine Split (50/50) is not available."
                        Exit Sub
                    End If
                End If

                intNumCircuit = intNumberOfCircuits \ 2
                If intNumCircuit < intNumberOfCircuits - intNumCircuit Then
                    intNumCircuit = intNumCircuit + 1
                End If
                sngTotalCIRLoad = intNumCircuit * sngCIRLoad
                sngDXCircuitPercent(1) = CType(intNumCircuit / intNumberOfCircuits * 100, Short)
                CalcSuctionConn()
                DXMaxDistribFeedCheck(intNumCircuit)

                If strCircuitSplitError <> "" Then Exit Sub
                If sngConnectSize = 2 Then
                    intIndex = 1 'first feed
                    StoreCircuitData(intIndex, intNumCircuit, sngSuctionConn, sngTotalCIRLoad)
                    ' number of circuits for the second feed
                    intNumCircuit = CType(intNumberOfCircuits - intNumCircuit, Short)
                    sngDXCircuitPercent(2) = 100 - sngDXCircuitPercent(1)
                    sngTotalCIRLoad = intNumCircuit * sngCIRLoad
                    CalcSuctionConn()
                    DXMaxDistribFeedCheck(intNumCircuit)

                    If strCircuitSplitError <> "" Then Exit Sub
                    If sngConnectSize = 2 Then
                        intIndex = 2 ' second feed
                        StoreCircuitData(intIndex, intNumCircuit, sngSuctionConn, sngTotalCIRLoad)
                        Exit Sub
                    End If
                End If
            End If

            If sngConnectSize = 3 Then
                ' Face split: divide the circuits by 4, spreading any remainder.
                Dim intSplitFourC As Integer
                ' Face split into four. 13 circuits give 3 each with one left over, so the feeds
                ' get 4, 3, 3, 3; a remainder of 2 goes to feeds 1 and 3, and a remainder of 3 to
                ' feeds 1 to 3. Percentages are rounded to whole numbers, e.g. 4/13 → 31.
                intSplitFourC = intNumberOfCircuits \ 4

                Dim intSplitFourP As Integer
                intSplitFourP = intNumberOfCircuits Mod 4

                Dim intaDXCircuitSplitRatio(4) As Integer
                intaDXCircuitSplitRatio(0) = 0
                intaDXCircuitSplitRatio(1) = intSplitFourC
                intaDXCircuitSplitRatio(2) = intSplitFourC
                intaDXCircuitSplitRatio(3) = intSplitFourC
                intaDXCircuitSplitRatio(4) = intSplitFourC
                Select Case intSplitFourP
                    Case Is = 1
                        intaDXCircuitSplitRatio(1) += 1
                    Case Is = 2
                        intaDXCircuitSplitRatio(1) += 1
                        intaDXCircuitSplitRatio(3) += 1
                    Case Is = 3
                        intaDXCircuitSplitRatio(1) += 1
                        intaDXCircuitSplitRatio(2) += 1
                        intaDXCircuitSplitRatio(3) += 1
                End Select

                For intIndex = 1 To 4
                    SetIntertwineSplit(intIndex,
                                       intaDXCircuitSplitRatio(intIndex),
                                       CType(intaDXCircuitSplitRatio(intIndex) / intNumberOfCircuits * 100, Short))
                Next intIndex

            Else
                ReDim aDXCircuitSplitRatio(4)

                If sngConnectSize = 4 Then
                    intNumFeeds = intNumberOfCircuits

                    ' The percentage split defaults to 25% per feed when none is set. Each feed
                    ' takes its rounded share, is raised so that no single circuit is left over,
                    ' and is capped at what remains. With 10 circuits at 25%, CType(2.5) rounds to
                    ' 2, so the feeds start at 2, 2, 2, 2; the 2 circuits left over go to feeds 1
                    ' and 3, giving 3, 2, 3, 2.
                    If sngDXCircuitPercent(1) <= 0.0F Then
                        'Default percentage values
                        For intFeedIndex = 1 To 4
                            sngDXCircuitPercent(intFeedIndex) = 25.0F
                        Next intFeedIndex
                    End If

                    For intIndex = 1 To 4
                        If sngDXCircuitPercent(intIndex) > 0 And intNumFeeds > 0 Then

                            aDXCircuitSplitRatio(intIndex) = CType(intNumberOfCircuits * (sngDXCircuitPercent(intIndex) / 100), Short)
                            If aDXCircuitSplitRatio(intIndex) <= 1 Then
                                If intNumFeeds > 2 Then
                                    ' Since there are at least three circuits left,
                                    ' make the smallest a default of two
                                    aDXCircuitSplitRatio(intIndex) = aDXCircuitSplitRatio(intIndex) + 1
                                Else
                                    aDXCircuitSplitRatio(intIndex) = intNumFeeds
                                End If
                            ElseIf aDXCircuitSplitRatio(intIndex) >= intNumFeeds Then
                                aDXCircuitSplitRatio(intIndex) = intNumFeeds
                            ElseIf intNumFeeds - aDXCircuitSplitRatio(intIndex) <= 1 Then
                                ' Small feed error trap: keep the remaining feed at least two
                                If aDXCircuitSplitRatio(intIndex) > 2 Then
                                    aDXCircuitSplitRatio(intIndex) = aDXCircuitSplitRatio(intIndex) - 1
                                Else
                                    aDXCircuitSplitRatio(intIndex) = intNumFeeds
                                End If
                            End If
                            ' Reset the percentage to the actual split
                            sngDXCircuitPercent(intIndex) = aDXCircuitSplitRatio(intIndex) / intNumberOfCircuits * 100
                            ' Subtract the circuits used from the unused count
                            intNumFeeds = CType(intNumFeeds - aDXCircuitSplitRatio(intIndex), Short)
                        ElseIf intNumFeeds <= 0 Then
                            ' All of the circuits have been used up
                            sngDXCircuitPercent(intIndex) = 0
                        End If
                    Next intIndex

                    ' Place the remaining circuits in the feeds until all have been used
                    If intNumFeeds > 0 And sngDXCircuitPercent(1) > 0 Then
                        ' Leftover circuits are dealt one at a time to feeds 1 and 3 in turn until
                        ' none remain.
                        Do
                            For intIndex = 1 To 4 Step 2
                                If aDXCircuitSplitRatio(intIndex) > 0 Then
                                    aDXCircuitSplitRatio(intIndex) = aDXCircuitSplitRatio(intIndex) + 1
                                    sngDXCircuitPercent(intIndex) = aDXCircuitSplitRatio(intIndex) / intNumberOfCircuits * 100
                                    intNumFeeds = intNumFeeds - 1
                                    If intNumFeeds <= 0 Then Exit For
                                Else
                                    Exit For
                                End If
                            Next intIndex
                        Loop Until intNumFeeds <= 0
                    End If

                    ' Feeds are stored in order up to the first empty one, and an error from the
                    ' feed check stops further storing.
                    For intIndex = 1 To 4
                        If aDXCircuitSplitRatio(intIndex) > 0 Then
                            ' Set the number of circuits for each feed
                            intNumCircuit = CType(aDXCircuitSplitRatio(intIndex), Short)
                            sngTotalCIRLoad = CType(intNumCircuit * sngCIRLoad, Single)
                            CalcSuctionConn()
                            DXMaxDistribFeedCheck(intNumCircuit)
                            If strCircuitSplitError = "" Then
                                StoreCircuitData(intIndex, intNumCircuit, sngSuctionConn, sngTotalCIRLoad)
                            Else
                                Exit Sub
                            End If
                        Else
                            ' No more circuits left to enter in the table
                            Exit For
                        End If
                    Next intIndex
                    Array.Clear(aDXCircuitSplitRatio, 0, aDXCircuitSplitRatio.Length)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Works out the load, connection size and feed check for one face-split feed, and stores it
    ''' when the check passes.
    ''' </summary>
    Private Sub SetIntertwineSplit(index As Integer, numberOfCircuits As Integer, circuitPercentage As Integer)
        sngTotalCIRLoad = numberOfCircuits * sngCIRLoad
        sngDXCircuitPercent(index) = circuitPercentage
        CalcSuctionConn()
        DXMaxDistribFeedCheck(numberOfCircuits)
        If strCircuitSplitError = "" Then
            StoreCircuitData(index, numberOfCircuits, sngSuctionConn, sngTotalCIRLoad)
        End If
    End Sub
    'Called from DXCircuitSplits()
    Private Sub StoreCircuitData(ByRef intIndx As Short, ByRef intCir As Short, ByRef sngSuct As Single, ByRef sngCLoad As Single)

        sngCircuitTable(intIndx, 1) = intCir
        sngCircuitTable(intIndx, 2) = sngSuct
        sngCircuitTable(intIndx, 3) = sngCLoad
    End Sub
    ''' <summary>
    ''' Clears strCircuitSplitError, then handles a feed of more than 36 circuits by raising one
    ''' feed to 50/50, or 50/50 to a face split, and marking the circuiting as forced. A face split
    ''' or percentage split has no larger distributor, so it reports an error and zeroes
    ''' intGoodPhysicalCircuits and sngCircuitRatio. A feed of one circuit is also an error.
    ''' </summary>
    Private Sub DXMaxDistribFeedCheck(ByRef intCir As Short)
        ' Checks whether the maximum number of feeds has been exceeded.
        ' If so, the program steps up to the next circuiting arrangement.

        strCircuitSplitError = ""

        Const maxFeedTubes = 36
        If intCir > maxFeedTubes Then
            Select Case sngConnectSize
                Case Is = 1
                    sngConnectSize = 2
                    bolForcedCircuiting = True
                    strCircuitingType = "Intertwine Split (50/50)"
                Case Is = 2
                    sngConnectSize = 3
                    bolForcedCircuiting = True
                    strCircuitingType = "Intertwine/Face Split (25/25/25/25)"
                Case Is = 3, 4
                    ' No distributor big enough.
                    sngConnectSize = 0
                    strCircuitSplitError = "Too many circuits would be required under current load, no distributor available."
                    intGoodPhysicalCircuits = 0 'This forces the program to test another serpentine
                    sngCircuitRatio = 0
            End Select
        ElseIf intCir = 1 Then
            strCircuitSplitError = "Coil and duty requires a single circuit and single distributor feed tube.  Distributor and circuiting not available." & vbCr &
                "If using 5/8 tubes, try using 1/2 tubes."
            intGoodPhysicalCircuits = 0 'Forces the program to test another serpentine
            sngCircuitRatio = 0
        End If

    End Sub
    ''' <summary>
    ''' Suction connection size in inches by load band in tons, each bound inclusive: up to 8.6 →
    ''' 1.125, 15.1 → 1.375, 23.7 → 1.625, 49.5 → 2.125, above that → 2.625. A load of 10 tons gives
    ''' 1.375.
    ''' </summary>
    Private Sub CalcSuctionConn()

        ' Sets the suction connection size for the total circuit load (tons)
        ' OUTPUT: sngSuctionConn

        If sngTotalCIRLoad <= 8.6 Then
            sngSuctionConn = 1.125F
        ElseIf sngTotalCIRLoad <= 15.1 Then
            sngSuctionConn = 1.375F
        ElseIf sngTotalCIRLoad <= 23.7 Then
            sngSuctionConn = 1.625F
        ElseIf sngTotalCIRLoad <= 49.5 Then
            sngSuctionConn = 2.125F
        Else
            sngSuctionConn = 2.625F
        End If

    End Sub
#End Region

#Region "ARI Laws"
    'ARI Certification
    Private Function ValidARIRange() As AhriCertificationLevel

        ' This function is used to enforce the AHRI standard 410 limits for
        ' coil design.  Each check adds to the error count and the error list.

        intErrorNum = 0
        ' Each check appends a label plus ", " and counts one error. The trailing separator is
        ' then trimmed and the list closed, so "(" plus "EDB, EWB, " becomes "(EDB, EWB)". An
        ' untouched "(" means there was no scope error and becomes "-".
        strARIError = "("

        ' Placeholder level; each branch below assigns a real one.
        Dim cc As AhriCertificationLevel = CType(-1, AhriCertificationLevel)
        Check2RDX()
        CheckFHFL()
        CheckFaceVelocity()
        CheckEDB()
        CheckEWB()
        CheckSuctionTemp()
        CheckLiqTemp()
        CheckSHTemp()
        CheckForDortatroSurfaces()
        CheckFinSurfaceTemp()
        CheckTubePD()

        If strARIError <> "(" Then strARIError = Left(strARIError, Len(strARIError) - 2) + ")" 'remove last 2 characters from the string

        ' When fin height over fin length is the only error, the text says the coil falls outside
        ' the certified range.
        If sngFinHeight > sngFinLength And intErrorNum <= 1 Then
            strARIError = strARIError & " falls outside the range of AHRI Certified Coils"
        Else
            If strARIError <> "(" Then strARIError = strARIError & " falls outside the range of Standard Rating Conditions specified in Table 1 of 'AHRI Standard 410'." Else strARIError = "-"
        End If

        ' For these four refrigerants, the scope text and message are replaced by the
        ' not-certified texts, and the level is NotCertified whatever the checks found. Any other
        ' refrigerant is Certified with no errors and OutsideScope otherwise.
        If strRefrigType = "R-22" Or strRefrigType = "R-134A" Or strRefrigType = "R-407C" Or strRefrigType = "R-410A" Then
            strARIError = NASNotCertified
            strARICertMessage = ARINotCertified
            cc = AhriCertificationLevel.NotCertified
        Else
            If intErrorNum > 0 Then ' There is an ARI scope error
                strARICertMessage = ARICompliance
                cc = AhriCertificationLevel.OutsideScope
            Else ' NO ARI SCOPE ERROR
                strARICertMessage = ARICertified
                cc = AhriCertificationLevel.Certified
            End If
        End If
        Return cc
    End Function
    ''' <summary>
    ''' Applies to every manufacturer except the one named in the test. A 3/8 tube counts one error
    ''' and skips the remaining checks. Other tubes are checked for fin thickness, enhanced fins,
    ''' fins per inch, rifling, wall thickness, fin height and, for 1/2 tube, fin length, each
    ''' adding its own error.
    ''' </summary>
    Private Sub CheckForDortatroSurfaces()

        If strManufacturer <> "DORTATRO" Then
            If strTubeDia = "3/8" Then ' 3/8 OD tubing
                intErrorNum = intErrorNum + 1
                strARIError = strARIError & "3/8 tube, "
            Else
                If sngFinThickness < 0.006 Then
                    intErrorNum = intErrorNum + 1
                    strARIError = strARIError & "Fin Thk<0.006, "
                End If

                If strFinType = "ENHANCED" Then
                    intErrorNum = intErrorNum + 1
                    strARIError = strARIError & "Louvered Fins, "
                End If

                If intFPI > 14 Then
                    intErrorNum = intErrorNum + 1
                    strARIError = strARIError & "FPI>14, "
                End If

                If strTubeDia = "1/2" Then 'FPI < 8 for 1/2 in.
                    If intFPI < 8 Then
                        intErrorNum = intErrorNum + 1
                        strARIError = strARIError & "FPI<8, "
                    End If
                End If

                If strTubeEnhancement = "RIFLED" Then
                    intErrorNum = intErrorNum + 1
                    strARIError = strARIError & "Rifled Tube, "
                End If

                If strTubeDia = "1/2" And sngTubeWallThickness > 0.025 Then
                    intErrorNum = intErrorNum + 1
                    strARIError = strARIError & "TW>0.025, "

                End If

                If sngTubeWallThickness < 0.017 Then
                    intErrorNum = intErrorNum + 1
                    strARIError = strARIError & "TW<0.017, "
                End If

                If sngFinHeight > 60 Then
                    intErrorNum = intErrorNum + 1
                    strARIError = strARIError & "FH>60, "
                End If

                If strTubeDia = "1/2" And sngFinLength > 216 Then
                    intErrorNum = intErrorNum + 1
                    strARIError = strARIError & "FL>216, "

                End If
            End If
        End If

    End Sub

    Private Sub Check2RDX()

        If intRows < 3 Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Rows < 3, "
        End If

    End Sub
    Private Sub CheckRefrigType()

        If strRefrigType <> "R-22" Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & strRefrigType & ", "
        End If

    End Sub

    Private Sub CheckSuctionTemp()

        If sngSatSuctionTemp < cstDXminST Or sngSatSuctionTemp > cstDXmaxST Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "SuctionT, "
        End If

    End Sub

    Private Sub CheckLiqTemp()

        If sngLiquidTemp < cstDXminLIQT Or sngLiquidTemp > cstDXmaxLIQT Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "LiquidT, "
        End If

    End Sub

    Private Sub CheckSHTemp()

        If intSuperHeat < cstDXminSH Or intSuperHeat > cstDXmaxSH Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Superheat, "
        End If

    End Sub

    Private Sub CheckEWB()
        If sngEWB < cstDXARIminEWB Or sngEWB > cstDXARImaxEWB Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "EWB, "
        End If

    End Sub

    Private Sub CheckEDB()

        If sngEDB < cstDXARIminEDB Or sngEDB > cstDXARImaxEDB Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "EDB, "
        End If

    End Sub

    ''' <summary>
    ''' Reads the leaving-side wet surface temperature from the most recent wet evaluation; a dry
    ''' rating keeps whatever value was last stored.
    ''' </summary>
    Private Sub CheckFinSurfaceTemp()
        If (finSurfaceTemp < AriMinFinSurfaceTemp) Then
            intErrorNum += 1
            strARIError += "Fin Surface Temp < " & AriMinFinSurfaceTemp & "°F, "
        End If
    End Sub

    Private Sub CheckFaceVelocity()

        If sngActFaceVelocity < cstDXARIminFV Or sngActFaceVelocity > cstDXARImaxFV Then
            'This is the actual face velocity, not the standard face velocity.
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "FV, "
        End If

    End Sub

    Private Sub CheckFHFL()

        If sngFinHeight > sngFinLength Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "FH > FL, "
        End If

    End Sub

    ''' <summary>
    ''' Only fills in the notice; an excessive drop does not add to the scope errors.
    ''' </summary>
    Private Sub CheckTubePD()
        strRefrigPDNotice = ""
        If (sngTubesidePD > 15) Then
            strRefrigPDNotice = "Refrigerant PD of " & String.Format("{0:0.00}", sngTubesidePD) & " psig is higher than the maximum recommended of " & cstDXmaxRPD & " psig"
        End If
    End Sub
#End Region

#Region "Function and Subs"
    ''' <summary>
    ''' Reruns the capacity solver when inputs have changed, then grades the result. With debugging
    ''' on, a trace file named after the current circuit count is opened for output, replacing
    ''' earlier contents, and closed at the end.
    ''' </summary>
    Public Function GetARICert() As AhriCertificationLevel

        If bolEnableDebug = True Then
            intDebugFileNum = CType(FreeFile(), Short)
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        End If

        ' If any of the desired settings have been changed, get new data set from value.
        If bolChangedFlag = True Then
            SetSCFM()
            GetCapacity()
        End If

        GetARICert = ValidARIRange()

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If

    End Function
    Public Function GetARIErrorMessage() As String
        GetARIErrorMessage = strARIError
    End Function
    Public Function GetARICertMessage() As String
        GetARICertMessage = strARICertMessage
    End Function
    ''' <summary>
    ''' Total capacity for all banks, recomputed only while bolChangedFlag is set. The getters below
    ''' follow the same pattern and open the same debug file when debugging is enabled.
    ''' </summary>
    Public Function GetQT() As Single

        If bolEnableDebug = True Then
            intDebugFileNum = CType(FreeFile(), Short)
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        End If

        'This function calculates the maximum Total output for the given air flow. 
        ' If any of the desired settings have been changed, get new data set from value.
        If bolChangedFlag = True Then
            SetSCFM()
            GetCapacity()
        End If

        GetQT = sngCalcTotalQt

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If

    End Function
    Public Function GetQs() As Single

        If bolEnableDebug = True Then
            intDebugFileNum = CType(FreeFile(), Short)
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        End If

        ' If any of the desired settings have been changed, get new data set from value.
        If bolChangedFlag = True Then
            SetSCFM()
            GetCapacity()
        End If

        GetQs = sngCalcTotalQs

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If

    End Function
    Public Function GetLWB() As Single

        If bolEnableDebug = True Then
            intDebugFileNum = CType(FreeFile(), Short)
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        End If

        'This function calculates the leaving wet bulb temperature. 
        ' If any of the desired settings have been changed, get new data set from value.
        If bolChangedFlag = True Then
            SetSCFM()
            GetCapacity()
        End If

        GetLWB = sngCalcLWB

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If

    End Function
    Public Function GetLDB() As Single

        If bolEnableDebug = True Then
            intDebugFileNum = CType(FreeFile(), Short)
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        End If

        'This function calculates the leaving DB temperature. 
        ' If any of the desired settings have been changed, get new data set from value.
        If bolChangedFlag = True Then
            SetSCFM()
            GetCapacity()
        End If

        GetLDB = sngCalcLDB

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If

    End Function
    ''' <summary>
    ''' Standard airflow is stored per bank, so it is multiplied back by the bank count.
    ''' </summary>
    Public Function GetSCFM() As Single

        If bolEnableDebug = True Then
            intDebugFileNum = CType(FreeFile(), Short)
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        End If

        ' If any of the desired settings have been changed, get new data set from value.
        If bolChangedFlag = True Then
            SetSCFM()
            GetCapacity()
        End If

        GetSCFM = sngSCFM * intNumberOfBanks

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If

    End Function
    ''' <summary>
    ''' Actual face velocity per bank, in ft/min.
    ''' </summary>
    Public Function GetFV() As Single

        If bolEnableDebug = True Then
            intDebugFileNum = CType(FreeFile(), Short)
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        End If

        'This function calculates the FV for the given air flow. 
        ' If any of the desired settings have been changed, get new data set from value.
        If bolChangedFlag = True Then
            SetSCFM()
            GetCapacity()
        End If

        GetFV = sngActFaceVelocity

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If

    End Function
    Public Function GetAirPD() As Single

        If bolEnableDebug = True Then
            intDebugFileNum = CType(FreeFile(), Short)
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        End If

        'This function calculates the air PD for any wetness. 
        ' If any of the desired settings have been changed, get new data.
        If bolChangedFlag = True Then
            SetSCFM()
            GetCapacity()
        End If

        GetAirPD = sngAirsidePD

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If

    End Function
    Public Function GetFluidPD() As Single

        If bolEnableDebug = True Then
            intDebugFileNum = CType(FreeFile(), Short)
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        End If

        'This function calculates the refrigerant PD. 
        ' If any of the desired settings have been changed, get new data.
        If bolChangedFlag = True Then
            SetSCFM()
            GetCapacity()
        End If

        GetFluidPD = sngTubesidePD

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If

    End Function
    Private Function GetSuctionTemp() As Single
        GetSuctionTemp = sngSatSuctionTemp
    End Function
    Private Function GetEnteringRefTemp() As Single
        GetEnteringRefTemp = sngEnteringRefTemp
    End Function
    Private Sub SetEnteringRefTemp(ByRef TheTemp As Single)
        sngEnteringRefTemp = TheTemp
    End Sub
    Private Function GetLiquidTemp() As Single
        GetLiquidTemp = sngLiquidTemp
    End Function
#End Region

#Region "Properties"
    ''' <summary>
    ''' Every setter raises bolChangedFlag, so the next getter or GetQT reruns SetSCFM and
    ''' GetCapacity. Several string setters upper-case their value, although comparisons here ignore
    ''' case under Option Compare Text anyway.
    ''' </summary>
    Public WriteOnly Property SuperHeat() As Short
        Set(ByVal Value As Short)
            intSuperHeat = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property ProgramLimits() As Boolean
        Set(ByVal Value As Boolean)
            bolProgramLimits = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property WebApp() As Boolean
        Set(ByVal Value As Boolean)
            bolWebApp = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property EnableDebug() As Boolean
        Set(ByVal Value As Boolean)
            bolEnableDebug = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property ReturnAllGoodCircuits() As Boolean
        Set(ByVal Value As Boolean)
            bolReturnAllGoodCircuits = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property CoilType() As String
        Set(ByVal Value As String)
            strCoilType = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property RefrigType() As String
        Set(ByVal Value As String)
            strRefrigType = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property
    Public Property NumRows() As Short
        Get
            NumRows = intRows
        End Get
        Set(ByVal Value As Short)
            intRows = Value
            bolChangedFlag = True
        End Set
    End Property
    ''' <summary>
    ''' The bank count must be positive, since SetSCFM and the per-circuit loads divide by it.
    ''' </summary>
    Public WriteOnly Property CoilQty() As Short
        Set(ByVal Value As Short)
            intNumberOfBanks = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property FinH() As Double
        Set(ByVal Value As Double)
            sngFinHeight = CType(Value, Single)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property FinL() As Double
        Set(ByVal Value As Double)
            sngFinLength = CType(Value, Single)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property CFM() As Single
        Set(ByVal Value As Single)
            sngCFMProvided = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property CalcSCFM() As Boolean
        Set(ByVal Value As Boolean)
            bolCalcSCFM = Value
            bolChangedFlag = True
        End Set
    End Property
    ''' <summary>
    ''' Takes barometric pressure in inches of mercury and stores psia using the ratio
    ''' 14.696/29.921, so 29.92 inHg gives about 14.70 psia.
    ''' </summary>
    Public WriteOnly Property BP() As Single
        Set(ByVal Value As Single)
            sngBPHG = Value
            sngBP = CType(sngBPHG / 29.921 * 14.696, Single)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property EDB() As Single
        Set(ByVal Value As Single)
            sngEDB = Value
            bolChangedFlag = True
        End Set
    End Property
    Public Property EWB() As Single
        Get
            EWB = sngEWB
        End Get
        Set(ByVal Value As Single)
            sngEWB = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property SuctionTemp() As Single
        Set(ByVal Value As Single)
            sngSatSuctionTemp = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property LiquidTemp() As Single
        Set(ByVal Value As Single)
            sngLiquidTemp = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property DesiredLDB() As Single
        Set(ByVal Value As Single)
            sngDesiredLDB = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property DesiredLWB() As Single
        Set(ByVal Value As Single)
            sngDesiredLWB = Value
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
    Public WriteOnly Property FinMaterial() As String
        Set(ByVal Value As String)
            strFinMaterial = Value
            bolChangedFlag = True
        End Set
    End Property
    Public Property FPI() As Short
        Get
            FPI = intFPI
        End Get
        Set(ByVal Value As Short)
            intFPI = Value

            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property FinThickness() As Double
        Set(ByVal Value As Double)
            sngFinThickness = CType(Value, Single)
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
    ''' The circuit ratio selects a row of the circuit table; Rating and Selection overwrite it with
    ''' each row they test.
    ''' </summary>
    Public Property CircuitRatio() As Single
        Get
            CircuitRatio = sngCircuitRatio
        End Get
        Set(ByVal Value As Single)
            sngCircuitRatio = Value
            bolChangedFlag = True
        End Set
    End Property
    Public Property DesiredCircuitRatio() As Single
        Get
            Return sngDesiredCircuitRatio
        End Get
        Set(ByVal Value As Single)
            sngDesiredCircuitRatio = Value
            bolChangedFlag = True
        End Set
    End Property
    ''' <summary>
    ''' The connection size picks the feed pattern, 1 to 4, in DXCircuitSplits;
    ''' DXMaxDistribFeedCheck may raise it or set it to zero.
    ''' </summary>
    Public Property ConnectSize() As Single
        Get
            ConnectSize = sngConnectSize
        End Get
        Set(ByVal Value As Single)
            sngConnectSize = Value
            bolChangedFlag = True
        End Set
    End Property
    Public Property CircuitingType() As String
        Get
            CircuitingType = strCircuitingType
        End Get
        Set(ByVal Value As String)
            strCircuitingType = Value
            bolChangedFlag = True
        End Set
    End Property
    ''' <summary>
    ''' Default indexed property over the feed percentages, with feeds at indices 1 to 4. Values
    ''' pass as Object and are converted to Single on set. Percentages set before DXCircuitSplits
    ''' steer the pattern-4 split.
    ''' </summary>
    Default Public Property DXCircuitPercent(ByVal i As Short) As Object
        'an array property
        Get
            Return sngDXCircuitPercent(i)
        End Get
        Set(ByVal Value As Object)
            sngDXCircuitPercent(i) = CType(Value, Single)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property Manufacturer() As String
        Set(ByVal Value As String)
            strManufacturer = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property Company() As String
        Set(ByVal Value As String)
            strCompany = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property Hand() As String
        Set(ByVal Value As String)
            strHand = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property
    Public ReadOnly Property GoodCircuits() As Short
        Get
            GoodCircuits = CType(intGoodCircuits, Short)
        End Get
    End Property
    Public ReadOnly Property NumberOfCircuits() As Single
        Get
            NumberOfCircuits = intNumberOfCircuits
        End Get
    End Property
    ''' <summary>
    ''' Returns a copy of sngSerp, so callers cannot change the internal table; the columns are as
    ''' filled by CalcGoodCircuits.
    ''' </summary>
    Public ReadOnly Property CircuitingInfo() As Single(,)
        Get
            Return CType(sngSerp.Clone, Single(,))
        End Get
    End Property
    ''' <summary>
    ''' Copy of the feed table: rows 1 to 4, with columns for circuits, suction connection size and
    ''' load in tons.
    ''' </summary>
    Public ReadOnly Property CircuitTable() As Single(,)
        Get
            Return CType(sngCircuitTable.Clone, Single(,))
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
    Public ReadOnly Property ForcedCircuiting() As Boolean
        Get
            ForcedCircuiting = bolForcedCircuiting
        End Get
    End Property
    Public ReadOnly Property ConfigurationErrorDescription() As String
        Get
            ConfigurationErrorDescription = strConfigurationErrorDescription
        End Get
    End Property
    Public ReadOnly Property ValidCircuitNotice() As String
        Get
            ValidCircuitNotice = strValidCircuitNotice
        End Get
    End Property
    Public ReadOnly Property RefrigPDNotice() As String
        Get
            RefrigPDNotice = strRefrigPDNotice
        End Get
    End Property
    Public ReadOnly Property SelectionNotice() As String
        Get
            SelectionNotice = strSelectionNotice
        End Get
    End Property
    Public ReadOnly Property CircuitSplitError() As String
        Get
            Return strCircuitSplitError
        End Get
    End Property
    Public ReadOnly Property FinConfiguration() As String
        Get
            If strTubeDia = "1/2" Then
                Return "Sine Wave with Rippled Edge"
            ElseIf strTubeDia = "5/8" Then
                Return "Corrugated, Waffle with Straight Edge"
            ElseIf strTubeDia = "1-1/8" Then
                Return "Corrugated, Waffle with Straight Edge"
            Else : Return "NA"
            End If
        End Get
    End Property
    Public ReadOnly Property TubeConstruction() As String
        Get
            If strTubeDia = "1/2" Or strTubeDia = "5/8" Then
                Return "Smooth"
            Else : Return "NA"
            End If
        End Get
    End Property
    ''' <summary>
    ''' XML literals let the inch marks appear without escaping; each element converts to its text
    ''' for the String result.
    ''' </summary>
    Public ReadOnly Property TubeSpacing() As String
        Get
            If strTubeDia = "1/2" Then
                Return <String>1.25" x 1.083"</String>
            ElseIf strTubeDia = "5/8" Then
                Return <string>1.5" x 1.299"</string>
            ElseIf strTubeDia = "1-1/8" Then
                Return <String>3.0" x 1 row</String>
            Else : Return "NA"
            End If
        End Get
    End Property
#End Region

End Class
