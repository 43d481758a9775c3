Option Compare Text

Imports System.Math


''' <summary>
''' Rates and selects one air-cooled condenser coil from the inputs set through the properties
''' below. All results are per bank, and only the totals are multiplied by the number of banks.
''' Option Compare Text makes every string "=" and Select Case here case-insensitive, so "r-22" and
''' "R-22" match alike.
''' </summary>
Public Class CXCoilBuzz
    Private intDebugFileNum As Short
#Region " New Parameters & Stuff created as classes need their own variable names "
    Private AirPDrop As New AirPD
    Private FluidPDrop As New FluidPD
    Private clsRadRaw As New RaDRaW
    Private clsPhysConfig As New PhysicalConfig

    Private clsNistRefProp As New Nist7
#End Region

#Region " My Built in Intelligence variables"
    Private bolChangedFlag As Boolean       'tracks input changes
    Private bolProgramLimits As Boolean     'tracks whether to use program control limits

    Private bolSelectionError As Boolean    'tracks selection errors
    Private bolCalcSCFM As Boolean     'tracks if hitting coil hard

    Private bolConfigurationError As Boolean    'Coil type and properties do not add up

    Private bolCoilDoesDuty As Boolean
    Private bolProblemInReduceCap As Boolean    'Coil did not qualify for TotalExtArea
    Private bolTooMuchRPD As Boolean
    Private bolCapTooHigh As Boolean
    Private bolTooLowRPD As Boolean

    Private bolEnableDebug As Boolean
    Private bolReturnAllGoodCircuits As Boolean

    Private intGoodCircuits As Short
    Private intNumberOfCircuits As Short

    Private intGoodPhysicalCircuits As Short

    Private intRows As Short
    Private intNumberOfBanks As Short
    Private intFPI As Short
    Private intNumConnections As Short 'Number of connections, supply and return if coil is circuit split

    Private intFPImin As Short              'Min fpi for selection tests
    Private intMaxFPI As Short          'Temp Fpi used for selection tests


    Private intErrorNum As Short        'Counter for number of errors

#End Region

#Region " My Constants "
    'Sppcifics of Coil and Ratings
    Private dblRaDX As Double
    Private dblRmD As Double
    Private dblRaD As Double
    Private dblRmW As Double
    Private dblSuperheatEnthalpy As Double
    Private dblCondEnthalpy As Double
    Private dblBubbleEnthalpy As Double
    Private dblSatVaporCondP As Double
    Private dblRefrate As Double

    Private sngBPHG As Single               '(in hg)
    ''' <summary>
    ''' Derived from sngBPHG in the BP setter.
    ''' </summary>
    Private sngBP As Single             'Barometric Pressure in psia
    Private sngVaporTemp As Single
    Private sngCondTemp As Single
    Private sngBubbleTemp As Single
    Private sngLiquidTemp As Single
    Private sngSubCoolTemp As Single
    Private sngCFMProvided As Single
    Private sngCFM As Single
    Private sngSCFM As Single
    Private sngAirMassFlow As Single        'Mass flow in lbm/min
    Private sngSpecVolStdAir As Single      'ft3/lbm
    Private sngSpecVolActualAir As Single   '(ft3/lbm)
    Private sngEDB As Single
    Private sngFinHeight As Single
    Private sngFinLength As Single
    Private sngStdFaceVelocity As Single
    Private sngFaceArea As Single
    Private sngActFaceVelocity As Single
    Private sngFinThickness As Single

    Private sngTubeWallThickness As Single         'Used for TOTO Coils

    'Circuiting Constants - Decimal circuit ratios are needed to calculate the specific
    '   number of circuits in tray
    Private sngCircuitRatio As Single '(decimal)
    Private sngDesiredCircuitRatio As Single  '(decimal)
    ''' <summary>
    ''' Filled by CalcGoodCircuits, rows from 1. Column 1 circuit ratio, 3 number of circuits, 5
    ''' tons per circuit, 6 refrigerant pressure drop.
    ''' </summary>
    Private sngSerp(,) As Single            'A graph that provides coil performance by change in circuit ratio
    ''' <summary>
    ''' Rows 1 to 4 are suction connections. Column 1 circuits, 2 connection size from
    ''' CXSuctionSize, 3 load in tons. Row and column 0 are unused.
    ''' </summary>
    Private sngCircuitTable(4, 3) As Single 'Array containing Col 1=number of circuits, col 2=Suction Connect, col3=Cir Load
    Private sngCXCircuitPercent(4) As Single     'Ideal circuit Percentages for CX coils

    Private sngSpecificVolume As Single
    Private sngCalcTotalQs As Single 'Total calculated sensible load
    Private sngCalcQt As Single         'Calculated Capacity
    Private sngCalcTotalQt As Single 'Total capacity of coil(s)

    Private sngDesiredQt As Single
    Private sngDesiredLDB As Single
    Private sngCalcLDB As Single    'Calculated Leaving dry bulb

    Private sngTotalExternalArea As Single
    Private sngTubesidePD As Single 'Actual Pressure drop based on assumed circuit ratio
    Private sngAirsidePD As Single
    Private sngDesiredMaxPD As Single

    Private sngCIRLoad As Single 'Circuit Load in Tons
    Private sngTotalCIRLoad As Single 'Circuit Load in Tons

    Private sngSuctionConn As Single
    Private sngConnectSize As Single    'Suction pipe size

    'Other - mainly product specifications
    Private strRefrigType As String
    Private strCoilType As String
    Private strFinMaterial As String
    Private strTubeDia As String
    Private strFinType As String
    Private strTubeEnhancement As String
    Private strHand As String
    Private strManufacturer As String
    Private strCircuitingType As String

    'Error & Selection notes
    Private strFluidVelocityNotice As String
    Private strValidCircuitNotice As String         'For Valid Circuit notices
    Private strSelectionNotice As String            'For selection issues
    Private strLiquidTempNotice As String
    Private strRefrigPDNotice As String
    Private strCondTempNotice As String
    Private strVaporTempNotice As String
    Private strARIError As String
    Private strARICertMessage As String

    'Error Messages
    Private strConfigurationErrorDescription As String

    'Limits
    Private Const cstCXminFV As Short = 300
    Private Const cstCXmaxFV As Short = 1000
    Private Const cstCXminEDB As Short = 55
    Private Const cstCXmaxEDB As Short = 125
    Private Const cstCXmaxRPD As Short = 15
    Private Const cstCXminRPD As Short = 1
    Private Const cstCXmaxCONDT As Short = 145
    Private Const cstCXminCONDT As Short = 80
    Private Const cstCXmaxVAPT As Short = 250
    Private Const cstMin38FPI As Short = 8
    Private Const cstMin12FPI As Short = 8
    Private Const cstMin58FPI As Short = 6
    ''' <summary>
    ''' Specific heat of air. Used with mass flow per hour, so capacities are in Btu/hr.
    ''' </summary>
    Private Const cstCp As Double = 0.241

    'AHRI messages
    Private Const ARICertified As String = "Certified in accordance with the AHRI Forced-Circulation Air-Cooling and Air-Heating Coils Certification Program which is based on AHRI Standard 410 within the Range of Standard Rating Conditions listed in Table 1 of the Standard.  Certified units may be found in the AHRI Directory at www.ahridirectory.org."
    Private Const ARICompliance As String = "Coil is outside the scope of AHRI Standard 410."
    Private Const ARINotCertified As String = "Coil is NOT certified by AHRI"
#End Region

#Region " Assigning properties to internal variables"
    'This is called from other functions to make sure our physical config class
    '   is correctly assigned properies and is up to date with the properties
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
#End Region

#Region " General Fucntions"
    'This section of the class holds functions that impart various calculations
    'Some may be replicators of other classes for efficiency while others were
    '   created for stand alone purposes

#Region " SENSIBLE COOLING METHODS"

    ''' <summary>
    ''' Splits the supplied CFM over the banks. With bolCalcSCFM, it converts actual CFM to standard
    ''' by the ratio of standard to actual specific volume. Example: 10,000 CFM at 13.98 ft3/lb
    ''' becomes 10000 * 13.3535 / 13.98 = 9,552 SCFM. CoilQty must be at least 1.
    ''' </summary>
    Private Sub SetSCFM()
        'Sets sensible cooling standard cubic feet per meter based on volume
        'We are using an ACTUAL Cubic feet/pound for the original CalcSCFM approach
        'SCFM is 13.353531 cfm/lb

        sngCFM = sngCFMProvided / intNumberOfBanks
        Dim sngActualsv As Single = CType(Volume(sngBP, sngEDB), Single)
        Dim sngSV As Single = 13.353531
        If bolCalcSCFM = True Then
            sngSCFM = sngCFM * (sngSV / sngActualsv)
        Else
            sngSCFM = sngCFM
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Dry-air specific volume from the ideal gas law. Humidity is fixed at 0, so D is 1. PSia and
    ''' DB are ByRef but not changed.
    ''' </summary>
    Private Function Volume(ByRef PSia As Single, ByRef DB As Single) As Double
        'Returns the specific volume of the humid air in cu.ft./lb. of dry air

        Const p_Rw = 1545.32
        Const p_Ma = 28.9645

        Dim c As Double
        Dim T As Double
        Dim D As Double

        c = 0#
        T = DB + 459.67
        D = 1# + 1.6078 * c
        ' Example: 14.696 psia and 70 °F give 1545.32 * 529.67 / (28.9645 * 14.696 * 144) =
        ' 13.3535. That is the standard volume used throughout, so at those conditions SCFM equals
        ' CFM.
        Volume = p_Rw * T * D / (p_Ma * PSia * 144)

    End Function
#End Region

#Region " Rating Subroutine"

    ''' <summary>
    ''' The flag is cleared even when the rating exits early on a configuration error. Results then
    ''' keep their earlier values until an input changes, so callers check ConfigurationError.
    ''' </summary>
    Sub GetCapacity()

        'General Purpose fcn used to pick Rating subrtn to run based on coil type
        GetBuzzMammothCapacity()

        bolChangedFlag = False
    End Sub


    ''' <summary>
    ''' First guess at capacity treating the whole coil as condensing at one temperature.
    ''' Effectiveness is 1 - exp(-NTU).
    ''' </summary>
    Private Function GetBuzzRatingCapFirstGuess() As Single
        '#################################################################################
        ' OBJECTIVE:                                                                     #
        ' Calculate expected abs.capacity for comparisen with total external area of coil#
        '#################################################################################

        'Variables

        Dim sngQT As Single             'Calculated Cap
        Dim sngQsat As Single            'Max heat from saturation condition
        Dim sngFstUAR As Double     'Heat flux 
        Dim dblSATVaporUOverA As Single     'Volume flow
        Dim dblCondSurfaceRatio As Single
        Dim dblReffect As Double

        'FIND SURFACE RATIO
        Const dblKcoeff As Double = 250#        'Thermal conductivity of copper tube (btu/h*f^2)
        dblCondSurfaceRatio = clsPhysConfig.SurfaceRatio
        dblReffect = (dblCondSurfaceRatio / dblKcoeff)
        dblSATVaporUOverA = dblRaD + dblRmD + dblReffect


        'CALCULATE HEAT FLUX REQUIRED TO ATTEMPT TO HANDLE THE LOAD AS SATURATED VAPOR GOES IN
        Dim dblA0AfNr As Double
        dblA0AfNr = (clsPhysConfig.A0OverAfNr) / dblSATVaporUOverA
        ' NTU = (A0OverAfNr / total resistance) * rows * face area / (air mass flow * cp).
        sngFstUAR = dblA0AfNr * intRows * sngFaceArea / (sngAirMassFlow * cstCp)

        '"their square chart is on p. 16-15.
        Dim dblCrossFlow As Double
        ' Example: NTU 1 gives 0.632, so 44,932 lb/hr at a 25 °F difference gives 0.632 * 44932 *
        ' 0.241 * 25 = 171,100 Btu/hr.
        dblCrossFlow = 1.0# - Exp(-sngFstUAR)

        'CALCULATE SATURATION CAPACITY
        sngQsat = sngAirMassFlow * cstCp * dblCrossFlow * (sngCondTemp - sngEDB)

        'The first guess capacity equals the saturated vapor capacity
        sngQT = sngQsat
        GetBuzzRatingCapFirstGuess = sngQT
        If bolEnableDebug Then WriteLine(intDebugFileNum, "GetBuzzRatingCapFirstGuess", String.Format("{0:0}", sngQT))
    End Function

    Private Function CalcBuzzRefRate(ByRef sngQt As Single) As Double
        'Calculates hich refrigeration rate to pass to Fluid PD calculation
        'refration rate is determined by typical heat flux calcs.

        Dim dblRefrigRate As Double

        ' Per-circuit refrigerant flow is capacity over the enthalpy drop from superheated vapor
        ' to bubble point, divided by circuits. Example: 240,000 Btu/hr over a drop of 80 and 10
        ' circuits gives 300 per circuit. Zero circuits gives an infinite rate.
        dblRefrigRate = sngQt / (dblSuperheatEnthalpy - dblBubbleEnthalpy) / intNumberOfCircuits  'per circuit

        If bolEnableDebug Then WriteLine(intDebugFileNum, "CalcBuzzRefRate - sngQt, RefRate, intNumCircuits", String.Format("{0:0}", sngQt), String.Format("{0:0.000}", dblRefrigRate), intNumberOfCircuits)

        CalcBuzzRefRate = dblRefrigRate

    End Function

    ''' <summary>
    ''' Tubeside resistance = SurfaceRatio / condensing film coefficient. The film coefficient comes
    ''' from a quadratic in refrigerant rate / 100 for each refrigerant and tube size, scaled by the
    ''' desuperheat factor. An unlisted refrigerant or tube size leaves the coefficient 0, and the
    ''' resistance then becomes infinite.
    ''' </summary>
    Private Function GetTubesideThermalRes() As Double

        'VARIABLES
        Dim dblDesuperheat As Double

        Dim dblHeatTransCoeff_f As Double
        Dim dblRr As Double

        'GET CONDENSER COIL DEPENDENT DESUPERHEAT FACTOR
        Select Case strRefrigType

            Case "R-12"
                'Calculate De-superheat Factor (c)
                Const dblp_LowerTcoeffR12 As Double = 0.64
                'This can be used to account for superheated flash gas entering condenser
                dblDesuperheat = 1 + (dblp_LowerTcoeffR12 * ((120 - sngCondTemp) / 120))

                'Extract heat transfer coefficient from look up table
                Select Case strTubeDia

                    Case "5/8"
                        'This equation is fit to data from R-12 5/8 in. tube specific table...
                        dblHeatTransCoeff_f = ((70 * (dblRefrate / 100) - 3.5 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        ' Each low-rate clamp equals the quadratic at the bound, so the curve
                        ' stays continuous. Example: rate 80 gives 70 * 0.8 - 3.5 * 0.64 = 53.76.
                        ' Each high clamp is the curve's unscaled value at its upper bound (336 at
                        ' 800) and is not multiplied by the desuperheat factor.
                        If (dblRefrate <= 80) Then dblHeatTransCoeff_f = (53.76 * dblDesuperheat)
                        If (dblRefrate >= 800) Then dblHeatTransCoeff_f = (336)

                    Case "1/2"
                        dblHeatTransCoeff_f = ((104 * (dblRefrate / 100) - 5.2 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 50) Then dblHeatTransCoeff_f = (50.7 * dblDesuperheat)
                        If (dblRefrate >= 500) Then dblHeatTransCoeff_f = (390)

                    Case "3/8"
                        dblHeatTransCoeff_f = ((180 * (dblRefrate / 100) - 9 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 30) Then dblHeatTransCoeff_f = (53.19 * dblDesuperheat)
                        If (dblRefrate >= 300) Then dblHeatTransCoeff_f = (459)

                End Select


            Case "R-22"
                'Calculate De-superheat Factor (c)
                Const dblp_LowerTcoeffR22 As Double = 0.56
                'This can be used to account for superheated flash gas entering condenser
                dblDesuperheat = 1 + (dblp_LowerTcoeffR22 * ((120 - sngCondTemp) / 120))

                'Extract heat transfer coefficient from look up table
                Select Case strTubeDia

                    Case "5/8"
                        'This equation is fit to data from R-22 5/8 in. tube specific table...
                        dblHeatTransCoeff_f = ((88 * (dblRefrate / 100) - 4.4 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 100) Then dblHeatTransCoeff_f = (83.6 * dblDesuperheat)
                        If (dblRefrate >= 1000) Then dblHeatTransCoeff_f = (440)
                    Case "1/2"
                        dblHeatTransCoeff_f = ((130 * (dblRefrate / 100) - 6.5 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 80) Then dblHeatTransCoeff_f = (99.84 * dblDesuperheat)
                        If (dblRefrate >= 800) Then dblHeatTransCoeff_f = (624)
                    Case "3/8"
                        dblHeatTransCoeff_f = ((226 * (dblRefrate / 100) - 11.3 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 50) Then dblHeatTransCoeff_f = (110.175 * dblDesuperheat)
                        If (dblRefrate >= 500) Then dblHeatTransCoeff_f = (847.5)

                End Select


            Case "R-134A"
                'Calculate De-superheat Factor (c)
                Const dblp_LowerTcoeffr134a As Double = (0.67)
                'This can be used to account for superheated flash gas entering condenser
                dblDesuperheat = 1 + dblp_LowerTcoeffr134a * ((120 - sngCondTemp) / 120)

                'Extract heat transfer coefficient from look up table
                Select Case strTubeDia

                    Case "5/8"
                        'This equation is fit to data from R-134A 5/8 in. tube specific table
                        dblHeatTransCoeff_f = ((88 * (dblRefrate / 100) - 4.4 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 100) Then dblHeatTransCoeff_f = (83.6 * dblDesuperheat)
                        If (dblRefrate >= 1000) Then dblHeatTransCoeff_f = (440)
                    Case "1/2"
                        dblHeatTransCoeff_f = ((130 * (dblRefrate / 100) - 6.5 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 80) Then dblHeatTransCoeff_f = (99.84 * dblDesuperheat)
                        If (dblRefrate >= 800) Then dblHeatTransCoeff_f = (624)
                    Case "3/8"
                        dblHeatTransCoeff_f = ((226 * (dblRefrate / 100) - 11.3 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 50) Then dblHeatTransCoeff_f = (110.175 * dblDesuperheat)
                        If (dblRefrate >= 500) Then dblHeatTransCoeff_f = (847.5)
                End Select


            Case "R-407C"
                'Calculate De-superheat Factor (c)
                Const dblp_LowerTcoeffr407c As Double = (0.52)
                'This can be used to account for superheated flash gas entering condenser
                dblDesuperheat = 1 + dblp_LowerTcoeffr407c * ((120 - sngCondTemp) / 120)

                'Extract heat transfer coefficient from look up table
                Select Case strTubeDia


                    Case "5/8"
                        'This equation is fit to data from R-407C 5/8 in. tube specific table
                        dblHeatTransCoeff_f = ((96 * (dblRefrate / 100) - 4.8 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 100) Then dblHeatTransCoeff_f = (91.2 * dblDesuperheat)
                        If (dblRefrate >= 1000) Then dblHeatTransCoeff_f = (480)
                    Case "1/2"
                        dblHeatTransCoeff_f = ((140 * (dblRefrate / 100) - 7 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 80) Then dblHeatTransCoeff_f = (107.52 * dblDesuperheat)
                        If (dblRefrate >= 800) Then dblHeatTransCoeff_f = (672)
                    Case "3/8"
                        dblHeatTransCoeff_f = ((244 * (dblRefrate / 100) - 12.2 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 50) Then dblHeatTransCoeff_f = (118.95 * dblDesuperheat)
                        If (dblRefrate >= 500) Then dblHeatTransCoeff_f = (915)
                End Select


            Case "R-410A"
                'New coefficient for R-410A, based on 407C
                'Calculate De-superheat Factor (c)
                Const dblp_LowerTcoeffr410a As Double = (0.32)
                'This can be used to account for superheated flash gas entering condenser
                dblDesuperheat = 1 + dblp_LowerTcoeffr410a * ((120 - sngCondTemp) / 120)

                'Extract heat transfer coefficient from look up table
                Select Case strTubeDia


                    Case "5/8"
                        'This equation is fit to data from R-407C 5/8 in. tube specific table
                        dblHeatTransCoeff_f = ((104 * (dblRefrate / 100) - 5.2 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 100) Then dblHeatTransCoeff_f = (98.8 * dblDesuperheat)
                        If (dblRefrate >= 1000) Then dblHeatTransCoeff_f = (520)
                    Case "1/2"
                        dblHeatTransCoeff_f = ((156 * (dblRefrate / 100) - 7.6 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 80) Then dblHeatTransCoeff_f = (119.936 * dblDesuperheat)
                        If (dblRefrate >= 800) Then dblHeatTransCoeff_f = (761.6)
                    Case "3/8"
                        dblHeatTransCoeff_f = ((270 * (dblRefrate / 100) - 13.5 * ((dblRefrate / 100) ^ 2)) * dblDesuperheat)
                        If (dblRefrate <= 50) Then dblHeatTransCoeff_f = (131.625 * dblDesuperheat)
                        If (dblRefrate >= 500) Then dblHeatTransCoeff_f = (1012.5)
                End Select
        End Select

        'GET THE TUBESIDE THERMAL RESISTANCE R_r...
        'TUBE CONSTRUCTION FACTOR FOR RIFLED TUBES
        Const ManualRifledTubeFac As Double = (1.55)
        'IF TUBES ARE RIFLED...USE THIS FACTOR
        If strTubeEnhancement = "RIFLED" Then dblHeatTransCoeff_f *= ManualRifledTubeFac
        ' The rifled-tube factor of 1.55 is applied after the clamps, so a clamped coefficient is
        ' scaled as well.
        dblRr = clsPhysConfig.SurfaceRatio / dblHeatTransCoeff_f
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetTubesideThermalRes - clsPhysConfig.SurfaceRatio", String.Format("{0:0.000}", clsPhysConfig.SurfaceRatio))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetTubesideThermalRes - dblHeatTransCoeff_f", String.Format("{0:0.000}", dblHeatTransCoeff_f))


        'Return the value of this function
        GetTubesideThermalRes = dblRr

    End Function

    ''' <summary>
    ''' Per-bank rating. It computes the constants, sets a first capacity guess assuming saturated
    ''' vapor, then iterates capacity until the area it needs equals the coil's external area. Last
    ''' it works out leaving temperature, air and refrigerant pressure drops and the bubble
    ''' temperature for that capacity.
    ''' </summary>
    Private Sub GetBuzzMammothCapacity()
        ' #######################################################################################################
        '  OBJECTIVE:                                                                                         #
        ' Capacity vs total ext area comparison to calculate capacity and other coil parameters
        '########################################################################################################

        'VARIABLES
        Dim sngFirstCap As Single
        Dim sngSecondCap As Single
        Dim dblPreviousCap As Double
        Dim sngSpecVolStdAir As Single      'ft3/lbm
        Dim sngSpecVolActualAir As Single   '(ft3/lbm)
        Dim strRefrigCode As String = ""

        'Declare Objects
        AirPDrop = New AirPD
        FluidPDrop = New FluidPD
        clsNistRefProp = New Nist7

        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzMammothCapacity - sngCircuitRatio", String.Format("{0:0.0000}", sngCircuitRatio))


        'Calculate some of the funky factors used as a part of the calculation
        '(e.g. UAppurtenusA, RwtOverRweA, A0AfNr...)
        CalculateConstantStuff()
        'QUICK TEST FOR ERROR...
        If bolConfigurationError Then Exit Sub

        'GET FIRST GUESS AT CAPACITY USING MAX Q ALGORITHM FOR SATURATION VAPOR IN
        sngFirstCap = GetBuzzRatingCapFirstGuess()
        ' External area of this coil, on the same per-A0OverAfNr basis as the area returned by
        ' GetBuzzTotalExternalArea.
        sngTotalExternalArea = (clsPhysConfig.A0OverAfNr * sngFaceArea * intRows)
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzMammothCapacity - sngTotalExternalArea", String.Format("{0:0.0000}", sngTotalExternalArea))
        Dim sngAreaLastLoop As Double
        sngAreaLastLoop = GetBuzzTotalExternalArea(sngFirstCap)
        ' 999999 is exact in Single, so this equality reliably detects the flag
        ' GetBuzzTotalExternalArea returns.
        If sngAreaLastLoop = 999999 Then
            'High Area generated, lower capacity and try again
            sngFirstCap = ReduceCapTillTotalExternalAreaOk(sngFirstCap)
            ' When no capacity down to 2,000 Btu/hr fits, the result is zero capacity. Leaving
            ' temperature and pressure drops keep their earlier values.
            If bolProblemInReduceCap Then
                sngCalcTotalQt = 0
                Exit Sub
            End If
            'Reget last loop area before going forward
            bolTooMuchRPD = False
            sngAreaLastLoop = GetBuzzTotalExternalArea(sngFirstCap)
            ' The lowered capacity still gives more than 65 psi tubeside drop, so the rating is
            ' abandoned with zero capacity.
            If bolTooMuchRPD Then
                sngCalcTotalQt = 0
                Exit Sub
            End If
        End If

        'Calculate Corrected lowered coil capacity to obtain correct ext area
        Dim sngAreaDiff As Double
        ' The second guess moves capacity one third of the relative area gap. Example: geometry
        ' area 1200 and area needed 1000 give first guess * (1 + 200 / 3000), about 6.7 % more
        ' capacity.
        sngAreaDiff = sngTotalExternalArea - sngAreaLastLoop
        'FIND SECOND GUESS FOR CAPACITY
        sngSecondCap = CType(sngFirstCap + (sngTotalExternalArea - sngAreaLastLoop) / (3 * sngAreaLastLoop) * sngFirstCap, Single)

        'FIND SECOND GUESS FOR EXT AREA
        Dim sngAreaThisLoop As Double
        sngAreaThisLoop = GetBuzzTotalExternalArea(sngSecondCap)
        Dim sngAreaMaterial As Double = sngTotalExternalArea - sngAreaThisLoop

        'LOOP UNTIL WE CONVERGE ON PROPER AREA
        Const sngCoilModel As Double = 0.0005     'Loop convergence value - to this amount
        Dim intLoopCount As Short = 0
        Dim sngCapChange As Single
        Dim sngMaxCoilQ As Single

        ' Secant iteration on capacity until the required area is within 0.05 % of the coil's
        ' area. After 200 passes the loop stops silently, and the last estimate is taken as the
        ' result.
        While ((Abs(sngAreaMaterial / sngTotalExternalArea) > sngCoilModel) And (intLoopCount < 200))
            intLoopCount = intLoopCount + 1

            'SET PREVIOUS CAPACITY AND AREA
            sngCapChange = sngSecondCap
            dblPreviousCap = sngAreaMaterial

            'FIND NEXT ESTIMATE FOR CAPACITY
            sngSecondCap = CType(sngSecondCap + sngAreaMaterial * ((sngSecondCap - sngFirstCap) / (sngAreaThisLoop - sngAreaLastLoop)), Single)
            'Put limit on Qt
            sngMaxCoilQ = CType(sngAirMassFlow * cstCp * (sngCondTemp - sngEDB), Single)

            ' Capacity is capped at 99 % of air mass flow * cp * (condensing - entering), the rise
            ' that would bring leaving air up to condensing temperature.
            If sngSecondCap > sngMaxCoilQ Then
                sngSecondCap = CType(sngMaxCoilQ * 0.99, Single)
                sngAreaThisLoop = GetBuzzTotalExternalArea(sngSecondCap)
            End If

            'Fixed the below 9/12/06, hard limiting given SV
            sngAreaLastLoop = sngAreaThisLoop   'Reset last area so we dont go negative when testign greater then
            If (sngTotalExternalArea < sngAreaThisLoop And sngSecondCap > sngCapChange) Then
                sngSecondCap = sngCapChange - 100
            ElseIf (sngTotalExternalArea > sngAreaThisLoop And sngSecondCap < sngCapChange) Then
                sngSecondCap = sngCapChange + 100
            ElseIf (sngSecondCap < 0) Then
                sngSecondCap = sngCapChange / 2
            End If

            'FIND NEXT ESTIMATE FOR EXT AREA
            sngAreaThisLoop = GetBuzzTotalExternalArea(sngSecondCap)
            sngAreaMaterial = sngTotalExternalArea - sngAreaThisLoop


            'MAKE CHANGEOVER FOR NEXT LOOP
            sngAreaDiff = dblPreviousCap
            sngFirstCap = sngCapChange
        End While

        'OK NOW WE PICKED THE CAPACITY THAT WORKS NICELY...
        'RUN THROUGH TO GET EVERTHING ELSE OUT....
        sngCalcQt = sngSecondCap
        ' Per-bank result times bank count. Leaving dry bulb uses the per-bank capacity, e.g.
        ' 200,000 Btu/hr at 44,932 lb/hr of air gives 200000 / (44932 * 0.241) = 18.5 °F rise, so
        ' 95 °F enters and 113.5 °F leaves.
        sngCalcTotalQt = sngCalcQt * intNumberOfBanks

        'CALCULATE LEAVING DRY BULB
        sngCalcLDB = CType(sngEDB + sngCalcQt / (sngAirMassFlow * cstCp), Single)

        'DETERMINE AIR SIDE PRESSURE DROP

        'Set AirPDrop to to be a function of our global varaibles
        AirPDrop.FPI = intFPI
        AirPDrop.Rows = intRows
        AirPDrop.TubeDia = strTubeDia
        AirPDrop.FaceVelocity = sngStdFaceVelocity
        sngAirsidePD = CType(AirPDrop.GetAirPD(), Single)
        sngSpecVolActualAir = CType(Volume(sngBP, sngEDB), Single)
        sngSpecVolStdAir = 13.353531
        ' The air pressure drop is scaled by actual over standard specific volume, e.g. 13.98 /
        ' 13.3535 = 1.047 at 95 °F and 14.696 psia.
        If bolCalcSCFM = True Then
            sngAirsidePD = sngAirsidePD * (sngSpecVolActualAir / sngSpecVolStdAir)
        Else
            sngAirsidePD = sngAirsidePD
        End If

        'Calculate Fluid Massflow 
        dblRefrate = CalcBuzzRefRate(sngCalcQt)
        ' The pressure drop and bubble temperature are worked out again for the final capacity.
        ' The values left by the loop belong to the last trial capacity, which can differ from the
        ' accepted one.
        FluidPDrop.Refrate = dblRefrate

        FluidPDrop.SpecificVolume = sngSpecificVolume
        FluidPDrop.TubeDia = strTubeDia
        FluidPDrop.InsideDia = clsPhysConfig.TubeID
        FluidPDrop.CondTemp = sngCondTemp
        FluidPDrop.TubeEnhancement = strTubeEnhancement
        FluidPDrop.FinnedLength = sngFinLength
        FluidPDrop.Kb = clsPhysConfig.Kb
        FluidPDrop.NumTubesInFace = clsPhysConfig.NumberOfTubesInFace
        FluidPDrop.Rows = intRows

        'To check PD one circuit at a time
        FluidPDrop.NumberOfCircuits = intNumberOfCircuits


        sngTubesidePD = CType(FluidPDrop.CondRefrigPD(strRefrigType), Single)
        'GET REFRIGERANT PRESSURE...
        Select Case strRefrigType
            Case "R-12"
                strRefrigCode = "R12"
            Case "R-22"
                strRefrigCode = "R22"
            Case "R-134A"
                strRefrigCode = "R134A"
            Case "R-407C"
                strRefrigCode = "R407C.MIX"
            Case "R-410A"
                strRefrigCode = "R410A.MIX"
        End Select

        dblSatVaporCondP = clsNistRefProp.Pressure(strRefrigCode, "T", "E", CType(sngCondTemp, Double), 0)
        ' The tubeside pressure drop is subtracted straight from the bubble pressure, so both must
        ' be in the same pressure units. The result is the bubble temperature lowered by the drop.
        sngBubbleTemp = CType(clsNistRefProp.Temperature(strRefrigCode, "PQ", "E", CType(dblSatVaporCondP - sngTubesidePD, Double), 0), Single)

        'Set recalc flag
        bolChangedFlag = False

    End Sub


    Private Sub CalculateConstantStuff()
        'Does some basic calculations regarding circuit ratio 1, face Area, RwtOverRweA etc
        'Extended these to be properties of physical config class so other classes could get
        '   them directly.


        Dim sngTempValue As Single
        Dim strRefrigCode As String = ""

        'DECLARE OBJECTS...
        clsRadRaw = New RaDRaW
        clsPhysConfig = New PhysicalConfig
        clsNistRefProp = New Nist7


        'COIL PROPERTIES..UNIQUE TO EACH TRAY
        Select Case strRefrigType
            Case "R-12"
                strRefrigCode = "R12"
            Case "R-22"
                strRefrigCode = "R22"
            Case "R-134A"
                strRefrigCode = "R134A"
            Case "R-407C"
                strRefrigCode = "R407C.MIX"
            Case "R-410A"
                strRefrigCode = "R410A.MIX"
        End Select

        'Set face area
        sngFaceArea = sngFinLength * sngFinHeight / 144.0#

        'Now set all required properties of the PhysicalConfig class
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
        ' This fresh PhysicalConfig gets neither CoilType nor Hand, unlike AssignToPhyClass.
        ' Everything read from it during a capacity run comes from the properties set just above.
        clsPhysConfig.SetPhysicalProperties()       'Figure our the rest of the ster now that we told it to

        'CALCULATE STD AND ACTUAL FACE VELOCITY...
        sngStdFaceVelocity = sngSCFM / sngFaceArea
        ' Face area is in square feet from inch dimensions, e.g. 48 x 120 in = 40 ft². 10,000 SCFM
        ' then gives 250 fpm. SetSCFM must have run first because both velocities read sngSCFM and
        ' sngCFM.
        sngActFaceVelocity = sngCFM / sngFaceArea

        sngSpecVolActualAir = CType(Volume(sngBP, sngEDB), Single)
        sngSpecVolStdAir = 13.353531
        If bolCalcSCFM = True Then
            ' CFM * 60 / specific volume gives air mass per hour, so capacities using cstCp come
            ' out in Btu/hr. Example: 10,000 CFM at 13.3535 ft3/lb gives 44,932 lb/hr.
            sngAirMassFlow = sngCFM * 60.0# / sngSpecVolActualAir
        Else
            sngAirMassFlow = sngCFM * 60 / sngSpecVolStdAir
        End If
        'END OF CHECK FOR SCFM CALC
        'GET SATURATION VAPOR
        dblSatVaporCondP = clsNistRefProp.Pressure(strRefrigCode, "T", "E", CType(sngCondTemp, Double), 1)
        ' Sequence of property calls. Dew pressure is taken at quality 1 for the specific volume,
        ' and the superheat enthalpy is at vapor temperature and dew pressure. Bubble values come
        ' from the quality 0 pressure. The last call leaves dblSatVaporCondP at the dew pressure.
        ' For the .MIX blends the bubble and dew pressures differ at the same temperature.
        sngSpecificVolume = CType(1 / clsNistRefProp.Density(strRefrigCode, "PQ", "E", dblSatVaporCondP, 1), Single)
        dblSatVaporCondP = clsNistRefProp.Pressure(strRefrigCode, "T", "E", CType(sngCondTemp, Double), 1)
        'SET SUPERHEATED VALUES
        dblSuperheatEnthalpy = clsNistRefProp.Enthalpy(strRefrigCode, "TP", "E", CType(sngVaporTemp, Double), dblSatVaporCondP)
        'GET CONDENSER ENTHALPY
        dblCondEnthalpy = clsNistRefProp.Enthalpy(strRefrigCode, "T", "E", CType(sngCondTemp, Double), 1)
        'SET BUBBLE VALUES
        dblSatVaporCondP = clsNistRefProp.Pressure(strRefrigCode, "T", "E", CType(sngCondTemp, Double), 0)
        sngBubbleTemp = CType(clsNistRefProp.Temperature(strRefrigCode, "PQ", "E", dblSatVaporCondP, 0), Single)
        dblBubbleEnthalpy = clsNistRefProp.Enthalpy(strRefrigCode, "TQ", "E", CType(sngBubbleTemp, Double), 0)
        dblSatVaporCondP = clsNistRefProp.Pressure(strRefrigCode, "T", "E", CType(sngCondTemp, Double), 1)

        'Debug code
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "SatVaporCondP", String.Format("{0:0.0}", dblSatVaporCondP))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "SuperHeatTemp", String.Format("{0:0.00}", sngVaporTemp))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "SuperheatEnthalpy", String.Format("{0:0.0000}", dblSuperheatEnthalpy))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "CondTemp", String.Format("{0:0.00}", sngCondTemp))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "CondEnthalpy", String.Format("{0:0.0000}", dblCondEnthalpy))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "BubbleTemp", String.Format("{0:0.00}", sngBubbleTemp))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "BubbleEnthalpy", String.Format("{0:0.0000}", dblBubbleEnthalpy))
        'CALCULATE SOME OF THE RADIAN RELATED AIR SIDE STUFF...


        With clsRadRaw
            .CoilType = strCoilType
            .FinType = strFinType
            .TubeDia = strTubeDia
            .FPI = intFPI
            .Rows = intRows
            .FaceVelocity = sngStdFaceVelocity
        End With

        'CHECK FOR VALID COIL CONFIGURATION
        dblRaD = clsRadRaw.RaD()
        bolConfigurationError = False

        'CHECK FOR AN ERROR - is fatal for now
        If clsRadRaw.ConfigurationError Then
            ' bolConfigurationError is cleared above on each pass and set here. While raised, the
            ' rating and selection exit early. dblRmD also keeps
            ' its previous value because the exit comes before it.
            strConfigurationErrorDescription = clsRadRaw.ConfigurationErrorDescription  'Get error message
            bolConfigurationError = clsRadRaw.ConfigurationError
            Exit Sub
        End If

        'CONTINUE GETTING RAD STUFF
        sngTempValue = 1 / dblRaD
        ' Metal resistance is taken from the reciprocal of the air-side resistance.
        dblRmD = clsPhysConfig.GetRm(sngTempValue)

    End Sub


    Private Function GetBuzzTotalExternalArea(ByRef qtValue As Single) As Single
        'Rwo/RweA - tried coverting to boolean parms to 0.66 and 1.0 but got 0.00 for both
        ' - so using a select case to get this value. should redo.

        'VARIABLES
        Dim strRefrigCode As String = ""

        'DECLARE OBJECTS...
        FluidPDrop = New FluidPD
        clsNistRefProp = New Nist7
        bolCapTooHigh = False

        'Do some start up stuff
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea")

        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - qtValue", String.Format("{0:0}", qtValue))

        ' CALCULATE DELTA TA AND REFRIGERATION RATE
        Dim sngDBDiff As Single = CType(qtValue / (sngAirMassFlow * cstCp), Single)    'Reduced - was sngAirMassFlow
        'SET REFRIG RATE (lb/hr)

        'Get Massflow specifics of tube - single tube volume of coil
        dblRefrate = CalcBuzzRefRate(qtValue)
        ' The rate just computed divides by dblBubbleEnthalpy, which this function overwrites
        ' further down once the pressure drop is known. Each call therefore sizes the refrigerant
        ' flow with the bubble enthalpy left by the previous call. On the first call of a rating,
        ' that is the value set in CalculateConstantStuff.
        FluidPDrop.Refrate = dblRefrate
        FluidPDrop.SpecificVolume = sngSpecificVolume
        FluidPDrop.TubeDia = strTubeDia
        FluidPDrop.InsideDia = clsPhysConfig.TubeID
        FluidPDrop.CondTemp = sngCondTemp
        FluidPDrop.TubeEnhancement = strTubeEnhancement
        FluidPDrop.FinnedLength = sngFinLength
        FluidPDrop.Kb = clsPhysConfig.Kb
        FluidPDrop.NumTubesInFace = clsPhysConfig.NumberOfTubesInFace
        FluidPDrop.Rows = intRows

        'See if we can do this one circuit at a time
        FluidPDrop.NumberOfCircuits = intNumberOfCircuits

        sngTubesidePD = CType(FluidPDrop.CondRefrigPD(strRefrigType), Single)
        'If more than 65 psig PD, get outa here
        If sngTubesidePD > 65 Then
            ' This exit returns the 999999 area flag but sets bolTooMuchRPD rather than
            ' bolCapTooHigh. ReduceCapTillTotalExternalAreaOk then accepts the capacity, and the
            ' caller has to test bolTooMuchRPD itself. This function never clears bolTooMuchRPD,
            ' so callers reset it before each rating.
            GetBuzzTotalExternalArea = 999999
            bolTooMuchRPD = True
            Exit Function
        End If

        'GET REFRIGERANT PRESSURE...
        Select Case strRefrigType
            Case "R-12"
                strRefrigCode = "R12"
            Case "R-22"
                strRefrigCode = "R22"
            Case "R-134A"
                strRefrigCode = "R134A"
            Case "R-407C"
                strRefrigCode = "R407C.MIX"
            Case "R-410A"
                strRefrigCode = "R410A.MIX"
        End Select

        ' Same pressure-drop-lowered bubble temperature as in the final pass of
        ' GetBuzzMammothCapacity. Its enthalpy feeds the refrigerant rate of the next call.
        dblSatVaporCondP = clsNistRefProp.Pressure(strRefrigCode, "T", "E", CType(sngCondTemp, Double), 0)
        sngBubbleTemp = CType(clsNistRefProp.Temperature(strRefrigCode, "PQ", "E", CType(dblSatVaporCondP - sngTubesidePD, Double), 0), Single)
        'BUBBLE ENTH - DETERMINE IF BIG ENOUGH TO TAKE LARGE ENERGY FLUX
        dblBubbleEnthalpy = clsNistRefProp.Enthalpy(strRefrigCode, "TQ", "E", CType(sngBubbleTemp, Double), 0)
        'GET TUBESIDE THERMAL RESISTANCE RR
        Dim sngBubble As Double
        sngBubble = GetTubesideThermalRes()

        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - dblSatVaporCondP", String.Format("{0:0.0}", dblSatVaporCondP))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - sngTubesidePD", String.Format("{0:0.00}", sngTubesidePD))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - sngBubbleTemp", String.Format("{0:0.0000}", sngBubbleTemp))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - dblRaD", String.Format("{0:0.0000}", dblRaD))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - dblRmD", String.Format("{0:0.0000}", dblRmD))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - dblRr", String.Format("{0:0.0000}", sngBubble))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - SuperheatEnthalpy", String.Format("{0:0.0000}", dblSuperheatEnthalpy))
        ' CALCULATE OVERALL HEAT TRANSFER COEFFICIENT
        Dim dblU As Double                                                      '(btu/hr.sf.f)
        ' dblU is only written to the debug file. The area is computed from the resistances
        ' directly.
        dblU = (clsPhysConfig.A0OverAfNr _
         / (dblRaD + dblRmD + sngBubble))
        ' CALCULATE CIRCULATION RATIO RELATIED (CRR)
        Dim dblCRR As Double
        ' Ratio of the refrigerant temperature drop (condensing minus pressure-lowered bubble
        ' temperature) to the air temperature rise. With no tubeside pressure drop on a pure
        ' refrigerant it is near 0, which selects the small-ratio formula below.
        dblCRR = (sngCondTemp - sngBubbleTemp) / sngDBDiff

        ' CALCULATE EFFECTIVENESS
        Dim dblE As Double
        ' Effectiveness is the air temperature rise over the largest possible rise. If E * CRR is
        ' above 0.9, or either logarithm argument below is not positive, the requested capacity
        ' cannot be reached. The function then returns 999999 and sets bolCapTooHigh so the caller
        ' lowers capacity. Example: E = 0.8 and CRR = 1.2 give 0.96, which is rejected.
        dblE = sngDBDiff / (sngCondTemp - sngEDB)


        ' FIND NTU FOR ERROR CHECK

        'Test for condensing temps near edb - if so then set QT to zero.
        If (dblE * dblCRR) > 0.9 Then
            GetBuzzTotalExternalArea = 999999             'Flag as impossible area
        ElseIf (1 - dblE * dblCRR) <= 0 Then
            GetBuzzTotalExternalArea = 999999             'Flag as impossible area
        ElseIf (dblCRR / (dblCRR + Log(1 - dblE * dblCRR))) <= 0 Then
            GetBuzzTotalExternalArea = 999999             'Flag as impossible area
        End If
        ' All three rejections share one debug message, whichever test failed.
        If (GetBuzzTotalExternalArea = 999999) Then
            If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - Error", String.Format("(dblE * dblCRR) > 0.9"))
            If (bolEnableDebug) Then WriteLine(intDebugFileNum, "")

            bolCapTooHigh = True   'Flag for gettotextarea to reduce cap and retry
            Exit Function
        End If

        ' CALCULATE TOTAL EXTERNAL AREA


        Dim dblNTU As Double
        'NTU availabe for energy transfert (p. 10-36 in Coil Book)
        If dblCRR < 0.02 Then
            'Per coil book, recommended approx. for small circulation ratio
            dblNTU = Log(1 / (1 - dblE))
        Else
            ' With CRR = 0 this reduces to ln(1 / (1 - E)). Example: E = 0.5 gives 0.693 by the
            ' short formula. With CRR = 0.2 the full formula gives ln(0.2 / (0.2 + ln 0.9)) =
            ' ln(2.113) = 0.748.
            dblNTU = Log(dblCRR / (dblCRR + Log(1 - dblE * dblCRR)))
        End If

        ' Required area = total resistance * NTU * air mass flow * cp. This is the same
        ' per-A0OverAfNr basis as sngTotalExternalArea, so the two can be compared directly in the
        ' capacity loop.
        GetBuzzTotalExternalArea = CType((dblRaD + dblRmD + sngBubble) _
         * dblNTU * (cstCp * sngAirMassFlow), Single)
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - dblU", String.Format("{0:0.000}", dblU))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - dblNTU", String.Format("{0:0.000}", dblNTU))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - sngDeltaTa", String.Format("{0:0.000}", sngDBDiff))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - CRR", String.Format("{0:0.000}", dblCRR))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea - dblE", String.Format("{0:0.000}", dblE))
        If (bolEnableDebug) Then WriteLine(intDebugFileNum, "GetBuzzTotalExternalArea", String.Format("{0:0.00}", GetBuzzTotalExternalArea))
    End Function


#End Region

#Region " Rating & Selection Properites & Functions"

#Region " Rating"
    Sub Rating()
        ' rating is the same for all coil types

        'Goal - Pick a circuit ratio for coil to get valid circuits.
        'First Set Phyicalconfig class properties and verif inputs
        AssignToPhyClass()      'sets the properties of class
        clsPhysConfig.SetPhysicalProperties()       'sets other necessary prop info
        clsPhysConfig.CalcPhysicalCircuits()        'calcs the phy config class circuts

        intGoodPhysicalCircuits = CType(clsPhysConfig.GoodPhysicalCircuits, Short)

        'Now get Good circuits based on rating unit...
        'Starts at 1 for 5/8 and 3/8 and 2 for 1/2 Each Circuit can split into F circuits
        CalcGoodCircuits()

        If bolConfigurationError Then Exit Sub

        'NOTIFICATION SECTION

        'Inform user on what/why not to use an extreme circuit ratio if no circuits 
        '       were found which have PD within range specified
        strValidCircuitNotice = ""
        If intGoodCircuits <= 0 Then
            strValidCircuitNotice = "No valid circuits were found for this coil, probably due to too low or high refrigerant pressure drop." 'Set by CalcGoodCircuits Fcn
        Else
            If (intGoodCircuits > 0) And (sngDesiredCircuitRatio = 0) Then
                'If a good circuit was found, but no circuit ratio specified then get first good one
                'assume this is a rating with N good circs - assume first
                sngCircuitRatio = sngSerp(intGoodCircuits, 1)
                sngDesiredCircuitRatio = sngCircuitRatio
                intNumberOfCircuits = CType(sngSerp(intGoodCircuits, 3), Short)
            ElseIf (intGoodCircuits > 0) And (sngDesiredCircuitRatio > 0) Then
                'Good circuit found and conspecified circuit ratio
                '   ensure user defined good circuit ratio found
                Dim bolCirRatioFound As Boolean = False
                Dim n As Short
                For n = 1 To intGoodCircuits
                    ' Exact Single comparison. A requested ratio matches only if it carries the
                    ' same value as column 1 of CircuitingInfo.
                    If sngSerp(n, 1) = sngDesiredCircuitRatio Then
                        bolCirRatioFound = True
                        sngCircuitRatio = sngSerp(n, 1)
                        intNumberOfCircuits = CType(sngSerp(n, 3), Short)  'Set number of circuits bsaed on circ ratio
                        Exit For
                    End If
                Next n

                'If User Defined circuit ratio not found, default to first circ ratio
                If bolCirRatioFound = False Then
                    sngCircuitRatio = sngSerp(intGoodCircuits, 1)
                    sngDesiredCircuitRatio = sngCircuitRatio
                    intNumberOfCircuits = CType(sngSerp(intGoodCircuits, 3), Short)
                End If
            End If

            'GET CALC CAPACITY - GOES THROUGH LAND OF HEAT TRANS FCNS - WE ONLY NEED THIS STUFF USED
            'Get the capacity results for the chosen circuit ratio

            bolChangedFlag = True

            'Do not misuse global variable later on
            bolTooMuchRPD = False

            'Calculate and pass on to pressure drop calcs (GetQT, GetFluidPD..)
            Dim o As Short = intNumberOfCircuits        'Holds correct number of circuits to reset later
            ' The circuit count is saved before GetQT and put back after, so the count picked
            ' above is the one left in place.
            GetQT()
            intNumberOfCircuits = o
        End If

    End Sub


#End Region

#Region " Selection "

    Sub Selection()

        'Vars
        Dim sngMaxQT As Single

        'Set FPI min
        Select Case strTubeDia
            Case "5/8"
                ' Lowest fin density the FPI search in SelectionTest may go down to: 6 for 5/8
                ' tube, 8 otherwise.
                intFPImin = 6
            Case Else
                intFPImin = 8
        End Select


        'Must set to zero always as global variable for rating
        sngDesiredCircuitRatio = 0
        bolSelectionError = False
        'Reset selection note
        strSelectionNotice = ""
        'SYS ROW LOOKUP AND PARAMETER CALCULATION
        'SET STD CUBIC FEET PER MINUTE
        SetSCFM()

        'Make sure circuits are good to go - thermodynamically.
        'Test all the input foulups for consistency
        If sngDesiredQt <= 0 And sngDesiredLDB <= 0 Then
            ' Either THR or LDB must be positive. Otherwise THR is checked against 95 % of the
            ' sensible limit, e.g. (120 - 95) * 1.085 * 10,000 SCFM * 0.95 = 257,688 Btu/hr for
            ' one bank. Here 1.085 is the per-CFM form of 60 / 13.3535 * 0.241.
            strSelectionNotice =
                "You must enter Total Heat Rejected (THR) or Leaving Dry Bulb (LDB) to Select a Condenser Coil."
        Else 'Have to test for things which may doom the selection upfront
            'Calculate Max QT
            sngMaxQT = CType((sngCondTemp - sngEDB) * 1.085 * (sngSCFM * intNumberOfBanks) * 0.95,
                             Single)

            'Inform user that the requested heat rejection cannot be reached
            If sngDesiredQt > sngMaxQT Then _
                strSelectionNotice = "The Total Heat Rejected (THR) you entered is too high and thermodynamically impossible."

        End If

        'If we hit an error get outa here
        If Len(strSelectionNotice) > 0 Then
            bolSelectionError = True
            Exit Sub
        End If

        'SELECTION ALGORITHM
        intMaxFPI = intFPI
        ' Each pass rebuilds the physical configuration for the current rows and resets FPI to the
        ' value the caller supplied, then looks for a passing circuit at that row count.
        Do
            'SET PHYCONFIG CLASS - for each interation
            AssignToPhyClass()      'sets the properties of class
            clsPhysConfig.SetPhysicalProperties()       'sets other necessary prop info
            clsPhysConfig.CalcPhysicalCircuits()        'calcs the phy config class circuts

            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

            'First get the circuits based on pressure drop for the geometry
            CalcGoodCircuits()

            'If we hit an error get outa here
            If bolConfigurationError Then Exit Sub

            'Now chose the best circuit
            If intGoodCircuits > 0 Then
                'Good Circuits exist - now do circuit iteration starting with best circuit 
                '   Note loop increments until a circuit size is found that cuts it or 
                '   ends up at 1 - worst curret serp # starts at 1 for 5/8 nd 2 for 1/2
                'FIND CIRCUIT RATIO...
                SelectionTest()
                If (bolCoilDoesDuty = True) And (bolTooMuchRPD = False) Then
                    ' GOT IT
                    Exit Do
                Else
                    'COIL DOES NOT MEET CONDITIONS - SELECT LOWER CIRCUIT RATIO
                    'INCREMENT IF POSSIBLE
                    intRows = intRows + 1
                    intFPI = intMaxFPI
                    ' 12 rows is the upper limit. The selection ends with a notice and
                    ' bolSelectionError set.
                    If (intRows > 12) Then
                        'NO MORE ROWS
                        strSelectionNotice =
                            "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                        bolSelectionError = True
                        Exit Sub
                    Else
                        'CHECK IF COIL ROW IS 4, 6, 8, OR 10...
                        'IF ROW = 5, 7, 9, OR 11...
                        'THEN INCREMENT FOR A SECOND FOR 4, 6, 8, & 10 ROW COILS
                        Select Case intRows
                            ' Odd row counts from 5 up are skipped, so above 4 only 6, 8, 10 and
                            ' 12 rows are tried. Counts 1 to 4 step by one.
                            Case 5, 7, 9, 11
                                intRows = intRows + 1
                        End Select
                    End If
                End If
            Else
                'if there are no good circuits then go to next row
                'Set PhyClass ready for next row by reseting variable
                intRows = intRows + 1  'increment row - I do not like this
                intFPI = intMaxFPI
                If (intRows > 12) Then
                    'NO MORE ROWS
                    strSelectionNotice =
                        "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                    bolSelectionError = True
                    Exit Sub
                Else
                    'CHECK IF COIL ROW IS 4, 6, 8, OR 10...
                    'IF ROW = 5, 7, 9, OR 11...
                    'THEN INCREMENT FOR A SECOND FOR 4, 6, 8, & 10 ROW COILS
                    Select Case intRows
                        Case 5, 7, 9, 11
                            intRows = intRows + 1
                    End Select
                End If
            End If
        Loop

        ' The chosen ratio becomes the requested ratio so a later Rating reproduces this
        ' selection.
        strFluidVelocityNotice = "-"
        'ICF TOO SMALL OR TOO LARGE OR Q TOO LOW, GO TO NEXT ROW CONFIGURATION
        sngDesiredCircuitRatio = sngCircuitRatio
    End Sub

    ''' <summary>
    ''' Starts at the highest good row of sngSerp for the current rows and FPI. A capacity failure
    ''' there sends Selection on to the next row count. A pass starts a downward FPI search that
    ''' keeps the lowest FPI still passing and leaves that rating in the fields.
    ''' </summary>
    Private Sub SelectionTest()
        Dim intCirCntr As Short
        'TESTING THAT A GIVEN PASS ARRANGEMENT WORKS.  IF THE COIL DOES
        '   NOT MEET CRITERIA FOR CAPACITY OR FLUID PD, IT IS ASSUMED THAT
        '   NOT OF THE COIL CIRCUITS WILL WORK ALSO.  OTHERWISE, IT IS ASSUMED THAT
        '   THE HIGHEST POSSIBLE CIRCUIT RATIO HAS BEEN ACHIEVED THAT WILL MEET THE 
        '   COIL REQUIREMENTS AS SPECIFIED

        'TAKES THE BEST RATING FOR THIS CONFIGURATION AFTER BOTH CIR INCREMENT AND 
        '   SLAB ARE COMPLETED
        '***************************************************************************


        'MEMBER NOTIFICATION IS ASSUMED TO BE OCCURING IN SUBS Selection & GetQT so not set here
        'First pass to find which circuit for this fpi/row config works....
        intCirCntr = intGoodCircuits
        Do
            'Check cir ratio for outa here
            If intCirCntr = 0 Then
                bolCoilDoesDuty = False
                Exit Do
            End If

            'GET THE NUMBER OF CIRCUITS and the coil parameters called for CircuitRatio
            sngCircuitRatio = CType(sngSerp(intCirCntr, 1), Single)
            intNumberOfCircuits = CType(sngSerp(intCirCntr, 3), Short)  'Set number of circuits based on circ ratio

            'SET THE COIL PARAMETERS CALLED FOR CirRatio
            bolChangedFlag = True
            GetQT()
            CoilAcceptanceTest()
            If bolCoilDoesDuty = False Then
                'Go to next row config
                Exit Sub
            ElseIf bolTooMuchRPD = False Then      'did not go below 40 and did not exceed max rpd
                'FIND MAX FPI...
                Do While intFPI > intFPImin
                    ' Fin density is lowered one step at a time down to intFPImin. The good
                    ' circuits are recounted for each density because they depend on the geometry.
                    intFPI = intFPI - 1

                    'SET PHYSICAL CONFIGURATION
                    AssignToPhyClass()
                    clsPhysConfig.SetPhysicalProperties()
                    clsPhysConfig.CalcPhysicalCircuits()

                    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

                    'GET THE NUMBER OF GOOD PHYSICAL CIRCUITS FOR NEXT FPI
                    CalcGoodCircuits()
                    intCirCntr = intGoodCircuits

                    'OBTAIN THE COIL PARAMETERS FOR NEXT FPI
                    If intCirCntr = 0 Then
                        bolCoilDoesDuty = False
                    Else
                        sngCircuitRatio = CType(sngSerp(intCirCntr, 1), Single)
                        intNumberOfCircuits = CType(sngSerp(intCirCntr, 3), Short)  'Set number of circuits based on circ ratio
                        bolChangedFlag = True
                        GetQT()
                        CoilAcceptanceTest()
                    End If
                    If bolCoilDoesDuty = False Then
                        '   If coil didn't work at next FPI, increase FPI & set parameters
                        intFPI = intFPI + 1
                        ' The first density that fails is undone. The coil is rebuilt and rated
                        ' again at the previous density so the stored results match the last
                        ' passing FPI. It is marked as doing the duty without a second acceptance
                        ' test.
                        AssignToPhyClass()
                        clsPhysConfig.SetPhysicalProperties()
                        clsPhysConfig.CalcPhysicalCircuits()

                        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

                        CalcGoodCircuits()                    '   GET # OF GOOD CIRCUITS FOR NEXT FPI
                        intCirCntr = intGoodCircuits
                        sngCircuitRatio = CType(sngSerp(intCirCntr, 1), Single)
                        intNumberOfCircuits = CType(sngSerp(intCirCntr, 3), Short)  'Set number of circuits based on circ ratio
                        bolChangedFlag = True
                        GetQT()
                        bolCoilDoesDuty = True                '   GET THE COIL PARAMETERS CALLED FOR BY THIS CIR RATIO

                        Exit Do
                    End If
                Loop
                ' If the search reaches intFPImin while still passing, bolCoilDoesDuty is still
                ' true from the last test and the selection stands at that density.
                If bolCoilDoesDuty Then Exit Sub
            Else
                'SECOND FIND MAX CIR RATIO FOR THIS FPI THAT DOESNT TRIP OVER 40 PSID
                '   OR THE TOTAL EXT AREA LIMIT.... BUT THAT DOES TRIP MIN FPI...
                Do While intFPI > intFPImin
                    intFPI = intFPI - 1

                    'SET PHYSICAL CONFIGURATION
                    AssignToPhyClass()
                    clsPhysConfig.SetPhysicalProperties()
                    clsPhysConfig.CalcPhysicalCircuits()

                    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

                    'GET THE NUMBER OF CIRCUITS FOR NEXT FPI
                    CalcGoodCircuits()
                    'GET COIL PARAMS CALLED FOR CIRCUIT RATIO
                    sngCircuitRatio = CType(sngSerp(intCirCntr, 1), Single)
                    intNumberOfCircuits = CType(sngSerp(intCirCntr, 3), Short)  'Set number of circuits based on circ ratio
                    bolChangedFlag = True
                    GetQT()
                    CoilAcceptanceTest()
                    If bolCoilDoesDuty = False Then
                        '    IF COIL DOESNT WORK IN NEXT FPI, THEN RECORD BEST RATING AT THIS
                        '    ROW CONFIG...
                        Exit Do
                    ElseIf bolTooMuchRPD = False Then
                        ' GOT ANOTHER GOOD ONE WITHOUT GOING TO NEXT ROW...THIS CIR RATIO
                        '   ALSO WORKS WITH MIN FPI...
                        '   FIND MAX FPI...
                        Do While intFPI > intFPImin
                            intFPI = intFPI - 1

                            'SET PHYSICAL CONFIGURATION
                            AssignToPhyClass()
                            clsPhysConfig.SetPhysicalProperties()
                            clsPhysConfig.CalcPhysicalCircuits()

                            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

                            'GET # OF GOOD CIRCUITS FOR NEXT FPI
                            CalcGoodCircuits()
                            'OBTAIN THE COIL PARAMETERS FOR NEXT FPI
                            sngCircuitRatio = CType(sngSerp(intCirCntr, 1), Single)
                            intNumberOfCircuits = CType(sngSerp(intCirCntr, 3), Short)  'Set number of circuits based on circ ratio
                            bolChangedFlag = True
                            GetQT()
                            CoilAcceptanceTest()
                            If bolCoilDoesDuty = False Then
                                '    IF COIL DOESN'T WORK AT NEXT HIGHER FPI,
                                '   THEN INCREMENT FPI AND SET THE PARAMETERS AGAIN
                                intFPI = intFPI + 1
                                AssignToPhyClass()
                                clsPhysConfig.SetPhysicalProperties()
                                clsPhysConfig.CalcPhysicalCircuits()

                                intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

                                'GET # OF GOOD CIRCUITS FOR NEXT FPI
                                CalcGoodCircuits()

                                'GET THE COIL PARAMETERS CALLED FOR BY THIS CIR RATIO
                                sngCircuitRatio = CType(sngSerp(intCirCntr, 1), Single)
                                intNumberOfCircuits = CType(sngSerp(intCirCntr, 3), Short)  'Set number of circuits based on circ ratio
                                bolChangedFlag = True
                                GetQT()
                                bolCoilDoesDuty = True
                                Exit Do
                            End If
                        Loop
                        If bolCoilDoesDuty Then Exit Do
                    End If
                Loop
            End If

            'MOVE ON TO THE NEXT LOWER CIRCUIT RATIO
            intCirCntr = intCirCntr - 1

            'Check cir ratio for outa here
            If intCirCntr = 0 Then
                bolCoilDoesDuty = False
                Exit Do
            End If
            sngCircuitRatio = CType(sngSerp(intCirCntr, 1), Single)
            intNumberOfCircuits = CType(sngSerp(intCirCntr, 3), Short)  'Set number of circuits based on circ ratio
            bolChangedFlag = True

            intFPI = intMaxFPI
            'SET PHYSICAL CONFIGURATION
            AssignToPhyClass()
            clsPhysConfig.SetPhysicalProperties()
            clsPhysConfig.CalcPhysicalCircuits()

            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

            CalcGoodCircuits()
        Loop
    End Sub

    ''' <summary>
    ''' Resets the three flags, then fails the coil on capacity or LDB shortfall. With program
    ''' limits on it also fails above 15 psi or below 1 psi refrigerant drop, or below the minimum
    ''' circuit load. sngCIRLoad is not worked out here; it holds the value last set by
    ''' CalcGoodCircuits or CXCircuitSplits.
    ''' </summary>
    Private Sub CoilAcceptanceTest()
        'HOW DOES THIS ROW, CIR RATIO COMBO SIZE UP
        'ASSUME ACCEPTANCE UNLESS FLAGGED AS PROBLEM
        bolTooMuchRPD = False
        bolTooLowRPD = False
        bolCoilDoesDuty = True

        'Checks if calc both LDB and QT are less than required
        If sngCalcLDB < sngDesiredLDB And sngDesiredLDB > 0 Then bolCoilDoesDuty = False
        ' A desired value of 0 or less switches its check off, so a selection by THR alone ignores
        ' LDB and the reverse.
        If (sngDesiredQt > 0) Then
            If (sngCalcTotalQt < sngDesiredQt) Then bolCoilDoesDuty = False
        End If

        'Test if PD is too high (greater than 15 psig)
        If sngTubesidePD > 15 And bolProgramLimits = True Then
            bolTooMuchRPD = True
            bolCoilDoesDuty = False
        ElseIf sngTubesidePD < 1 And bolProgramLimits = True Then
            bolTooLowRPD = True
            bolCoilDoesDuty = False
        ElseIf strTubeDia = "1/2" And sngCIRLoad < 0.5 And bolProgramLimits = True Then
            ' Minimum load per circuit is 0.5 ton for 1/2 in tube and 0.75 ton for 5/8 in tube.
            ' The ElseIf order means a pressure-drop failure is recorded first.
            bolCoilDoesDuty = False
        ElseIf strTubeDia = "5/8" And sngCIRLoad < 0.75 And bolProgramLimits = True Then
            bolCoilDoesDuty = False
        End If

        'END OF SUB...
    End Sub

    ''' <summary>
    ''' Lowers capacity by 2.5 % per step until the area check stops flagging it. qtValue is ByRef,
    ''' so the caller's variable is lowered too. Below 2,000 Btu/hr it gives up, sets
    ''' bolProblemInReduceCap and returns 0.
    ''' </summary>
    Private Function ReduceCapTillTotalExternalAreaOk(ByRef qtValue As Single) As Double
        bolProblemInReduceCap = False
        Do
            While qtValue >= 2000
                Dim dblAreaLastLoop As Double
                dblAreaLastLoop = GetBuzzTotalExternalArea(qtValue)
                If bolCapTooHigh Then

                    ' Example: 100,000 becomes 97,500, then 95,062.5. From 100,000 it takes 155
                    ' steps to fall below 2,000.
                    qtValue = CType(qtValue - (qtValue * 0.025), Single)
                Else
                    ReduceCapTillTotalExternalAreaOk = qtValue
                    Exit Function
                End If

            End While
            'out of range
            bolProblemInReduceCap = True
            Exit Do
        Loop
    End Function

    Private Sub CalcGoodCircuits()
        'THIS FUNCTION GETS THE GOOD CIRCUITS CONCERNING THE SUCTION vel,
        '   tot RPD AND LOOPING ON ATTRITION RATE FOR GIVEN CIRCUIT CONFIGURATION
        Dim intLoopCntr As Short    'Runs each serp potentially
        Dim intGoodCirCntr As Short     'Tracks good serps
        Dim sngQT As Single         'Captures the cir ths loop
        Dim sngLastQT As Single

        'DEFINE ARRAYS AND STUFF
        Const intRowSerp As Short = 20      'Rows of serps.dat represent circuits of tube
        Const intColumnsSerp As Short = 6   'Columns of serps.dat stand for possible laters
        ' The raw table is copied into a local array before the loop. Each GetQT in the loop runs
        ' CalculateConstantStuff, which replaces clsPhysConfig with a fresh instance on which
        ' CalcPhysicalCircuits has not been run. intGoodPhysicalCircuits must not exceed 20, the
        ' row bound of this table.
        Dim sngRawSerp(intRowSerp, intColumnsSerp) As Single

        'LOAD RAW SERP ARRAY WITH VALUES / DESIGNATE BY COLUMN ROWS ORDER OF MAGNITUDE IN GOOD SERPS
        'Change to get values form PcfgPhy class
        For intLoopCntr = 1 To intRowSerp
            For intGoodCirCntr = 1 To intColumnsSerp
                sngRawSerp(intLoopCntr, intGoodCirCntr) = clsPhysConfig.GetMySerp(intLoopCntr, intGoodCirCntr)
            Next intGoodCirCntr
        Next intLoopCntr

        'CALCULATE OPTIMAL SERP LOADS (FROM FIRST SERP (LOWEST CIR RATIO) - HIGHEST
        'CIRRAT(TWO CIRCUITS INCREASING BY TWO AS BY SERP TRAY
        Dim intGoodCirCtr2 As Short 'Counter

        ' Columns written: 1 circuit ratio, 2 the raw column 2, 3 number of circuits, 5 load per
        ' circuit in tons, 6 tubeside pressure drop. Row 0, column 0 and column 4 stay 0.
        ReDim sngSerp(intRowSerp, intColumnsSerp)
        intGoodCirCtr2 = 0  'Documents the array if dumping useless info based on our logic

        'For given SERP and given CIR RATIO Get lowest lift and highest Cir Load
        '  Then return the highest CIRRATIO possible ASSUMING THAT SERP IS THE 
        '  MOST EFFICIENT WITH LESS LOAD AND HIGHER CIR RATIO
        For intLoopCntr = 1 To intGoodPhysicalCircuits
            'GO THROUGH EACH CIRCUIT RATIO IN TURN and get QT
            sngCircuitRatio = sngRawSerp(intLoopCntr, 1)    'load a physcial serp with a cirratio, get C for capacity
            ' This loop leaves sngCircuitRatio and intNumberOfCircuits at the last row tried.
            ' Every caller sets them again from sngSerp afterwards.
            intNumberOfCircuits = CType(sngRawSerp(intLoopCntr, 3), Short)  'get the physical seps # of circuits, set as prop so we can use
            bolChangedFlag = True
            sngQT = GetQT()


            If bolConfigurationError Then Exit Sub

            sngCircuitRatio = sngRawSerp(intLoopCntr, 1)
            intNumberOfCircuits = CType(sngRawSerp(intLoopCntr, 3), Short) 'Set number of circuits based on circ ratio
            ' Load per circuit in tons (12,000 Btu/hr per ton) from the capacity of one bank.
            ' Example: 360,000 Btu/hr per bank over 12 circuits is 2.5 tons.
            sngCIRLoad = sngQT / intNumberOfBanks / 12000 / intNumberOfCircuits

            ' With program limits on, the scan stops at the first row above 15 psi. Rows under 1
            ' psi or under the minimum circuit load for the tube size are skipped without ending
            ' the scan.
            If sngTubesidePD > 15 And bolProgramLimits = True Then
                Exit For
            ElseIf sngTubesidePD < 1 And bolProgramLimits = True Then
                'Do nothing, short circuit to next loop iteration
            ElseIf strTubeDia = "1/2" And sngCIRLoad < 0.5 And bolProgramLimits = True Then
                'Do nothing
            ElseIf strTubeDia = "5/8" And sngCIRLoad < 0.75 And bolProgramLimits = True Then
                'Do nothing
            ElseIf sngCIRLoad > 0 Then
                If bolProgramLimits = False Then
                    'Manual selection or do not use program control features
                    intGoodCirCtr2 = intGoodCirCtr2 + 1
                    sngSerp(intGoodCirCtr2, 1) = sngRawSerp(intLoopCntr, 1)
                    sngSerp(intGoodCirCtr2, 2) = sngRawSerp(intLoopCntr, 2)
                    sngSerp(intGoodCirCtr2, 3) = sngRawSerp(intLoopCntr, 3)
                    sngSerp(intGoodCirCtr2, 5) = sngCIRLoad
                    sngSerp(intGoodCirCtr2, 6) = sngTubesidePD
                Else

                    If bolReturnAllGoodCircuits = True Then
                        'USED TO RETURN ALL GOOD SERPS (HIGETS LOAD & HIGHEST CIR RATIO)
                        intGoodCirCtr2 = intGoodCirCtr2 + 1
                        sngSerp(intGoodCirCtr2, 1) = sngRawSerp(intLoopCntr, 1)
                        sngSerp(intGoodCirCtr2, 2) = sngRawSerp(intLoopCntr, 2)
                        sngSerp(intGoodCirCtr2, 3) = sngRawSerp(intLoopCntr, 3)
                        sngSerp(intGoodCirCtr2, 5) = sngCIRLoad
                        sngSerp(intGoodCirCtr2, 6) = sngTubesidePD
                    Else
                        ' In keep-best mode only row 1 of sngSerp is ever filled, so
                        ' intGoodCircuits ends up 0 or 1. The scan stops at the first row whose
                        ' capacity does not rise above the last accepted row. sngLastQT starts at
                        ' 0 on each call.
                        If sngQT > sngLastQT Then
                            Dim strCity As String       'Assigned Strings
                            strCity = UCase(strManufacturer)        'Assigned Strings

                            Select Case strCity         'Assigned Strings
                                Case "DORTATRO"
                                    ' circuits * load per circuit is the total tons, so this
                                    ' manufacturer needs at least 8.6 tons, i.e. 103,200 Btu/hr,
                                    ' before a row is kept.
                                    If ((intNumberOfCircuits * sngCIRLoad) < 8.6) Then
                                        'Do nothing
                                    Else
                                        'HAS TO BE AN OPTIMUM CIR LOAD
                                        intGoodCirCtr2 = 1
                                        sngSerp(intGoodCirCtr2, 1) = sngRawSerp(intLoopCntr, 1)
                                        sngSerp(intGoodCirCtr2, 2) = sngRawSerp(intLoopCntr, 2)
                                        sngSerp(intGoodCirCtr2, 3) = sngRawSerp(intLoopCntr, 3)
                                        sngSerp(intGoodCirCtr2, 5) = sngCIRLoad
                                        sngSerp(intGoodCirCtr2, 6) = sngTubesidePD
                                    End If
                                Case Else
                                    'HAS TO BE AN OPTIMUM CIR LOAD
                                    intGoodCirCtr2 = 1
                                    sngSerp(intGoodCirCtr2, 1) = sngRawSerp(intLoopCntr, 1)
                                    sngSerp(intGoodCirCtr2, 2) = sngRawSerp(intLoopCntr, 2)
                                    sngSerp(intGoodCirCtr2, 3) = sngRawSerp(intLoopCntr, 3)
                                    sngSerp(intGoodCirCtr2, 5) = sngCIRLoad
                                    sngSerp(intGoodCirCtr2, 6) = sngTubesidePD

                            End Select


                        Else
                            Exit For
                        End If
                    End If
                End If
                'This allows us to track what serp gives qt and which ones do not...
                'Then we take the highest QT serp as the base serp...
                sngLastQT = sngQT
            End If

        Next intLoopCntr
        'SET THE NUMBER OF GOOD CIRCUITS AS THE FIRST INSTANCE WHERE CIRCUITS
        'DO NOT WORK DUE TO LOADING OR BELOW MIN CIR LOAD DROP

        For intLoopCntr = 1 To intRowSerp
            ' sngSerp was just ReDim'd to zeros, so the good count is the number of leading rows
            ' with a positive ratio. If all 20 are filled the loop ends at 21 and the count is 20.
            If sngSerp(intLoopCntr, 1) <= 0 Then Exit For
        Next intLoopCntr
        intGoodCircuits = CType(intLoopCntr - 1, Short)

    End Sub

    ''' <summary>
    ''' Connection size by the load in tons on that connection. Example: 30 tons falls in the 26.5
    ''' to 40.9 band and gives 1.625.
    ''' </summary>
    Private Function CXSuctionSize(ByRef TCirLoad As Single) As Single
        If (TCirLoad <= 15.1) Then
            CXSuctionSize = 1.125
        ElseIf (TCirLoad <= 26.5) Then
            CXSuctionSize = 1.375
        ElseIf (TCirLoad <= 40.9) Then
            CXSuctionSize = 1.625
        ElseIf (TCirLoad <= 86) Then
            CXSuctionSize = 2.125
        Else
            CXSuctionSize = 2.625
        End If
    End Function

    ''' <summary>
    ''' sngConnectSize selects the layout. 1 puts all circuits on one connection. 4 spreads them by
    ''' sngCXCircuitPercent, and the percentages are rewritten to match the whole circuits actually
    ''' assigned. Other values leave the table zeroed.
    ''' </summary>
    Public Sub CXCircuitSplits()
        'Splits the circuits over the suction connections and sizes each connection
        Dim intCntr As Short
        For intCntr = 1 To 4
            sngCircuitTable(intCntr, 1) = 0
            sngCircuitTable(intCntr, 2) = 0
            sngCircuitTable(intCntr, 3) = 0
        Next intCntr

        Dim intTableRow As Short
        Dim intCircuits As Short
        Dim intCircuitsLeft As Short
        Dim sngLoad As Single

        'Circuit load in tons per circuit
        If sngCalcTotalQt > 0 Then
            ' Load per circuit in tons per bank. Example: 720,000 Btu/hr over 2 banks and 12
            ' circuits gives 2.5 tons.
            sngCIRLoad = sngCalcTotalQt / intNumberOfBanks / intNumberOfCircuits / 12000
        Else
            sngCIRLoad = sngCalcTotalQs / intNumberOfBanks / intNumberOfCircuits / 12000
        End If

        'A single circuit cannot be split
        If intNumberOfCircuits <= 1 Then
            ' A coil with one circuit or fewer is forced to a single connection, overriding
            ' ConnectSize.
            sngConnectSize = 1
            strCircuitingType = "No Circuit Splits"
        End If

        If sngConnectSize = 1 Then
            For intCntr = 1 To 4
                sngCXCircuitPercent(intCntr) = 0
            Next intCntr
            intCircuits = intNumberOfCircuits
            sngLoad = intNumberOfCircuits * sngCIRLoad
            sngSuctionConn = CXSuctionSize(sngLoad)
        End If

        If sngConnectSize = 1 Then
            intTableRow = 1
            sngCircuitTable(intTableRow, 1) = intCircuits
            sngCircuitTable(intTableRow, 2) = sngSuctionConn
            sngCircuitTable(intTableRow, 3) = sngLoad
            sngCXCircuitPercent(1) = 100
        Else
            Dim sngSplitCircuits(4) As Single
            If sngConnectSize = 4 Then
                intCircuitsLeft = intNumberOfCircuits
                For intCntr = 1 To 4
                    If sngCXCircuitPercent(intCntr) > 0 And intCircuitsLeft > 0 Then
                        ' CShort rounds halves to even, so 2.5 circuits becomes 2. Each connection
                        ' with a positive percentage gets at least one circuit and never more than
                        ' remain.
                        sngSplitCircuits(intCntr) = CShort(intNumberOfCircuits * (sngCXCircuitPercent(intCntr) / 100))
                        If sngSplitCircuits(intCntr) < 1 Then sngSplitCircuits(intCntr) = 1
                        If sngSplitCircuits(intCntr) > intCircuitsLeft Then sngSplitCircuits(intCntr) = intCircuitsLeft
                        sngCXCircuitPercent(intCntr) = sngSplitCircuits(intCntr) / intNumberOfCircuits * 100
                        intCircuitsLeft = CShort(intCircuitsLeft - sngSplitCircuits(intCntr))
                    ElseIf sngCXCircuitPercent(intCntr) <= 0 And intCircuitsLeft > 0 And intCntr > 1 Then
                        'Put the remaining circuits on the previous connection
                        sngSplitCircuits(intCntr - 1) = sngSplitCircuits(intCntr - 1) + intCircuitsLeft
                        ' The first zero-percent slot hands the leftover circuits to the slot
                        ' before it. Example: 10 circuits at 33.3/33.3/33.4/0 give 3, 3, 3, then
                        ' the remaining 1 joins slot 3, so the percentages become 30/30/40/0.
                        sngCXCircuitPercent(intCntr - 1) = sngSplitCircuits(intCntr - 1) / intNumberOfCircuits * 100
                        intCircuitsLeft = 0
                    ElseIf intCircuitsLeft <= 0 Then
                        sngCXCircuitPercent(intCntr) = 0
                    End If
                Next intCntr
                If intCircuitsLeft > 0 Then
                    'Put the circuits left by rounding on the last connection
                    sngSplitCircuits(4) = sngSplitCircuits(4) + intCircuitsLeft
                    sngCXCircuitPercent(4) = sngSplitCircuits(4) / intNumberOfCircuits * 100
                    intCircuitsLeft = 0
                End If

                For intCntr = 1 To 4
                    ' Table rows stop at the first connection with no circuits. Rows after it keep
                    ' the zeros written at the start.
                    If sngSplitCircuits(intCntr) <= 0 Then Exit For
                    intCircuits = CShort(sngSplitCircuits(intCntr))
                    sngLoad = intCircuits * sngCIRLoad
                    sngSuctionConn = CXSuctionSize(sngLoad)
                    intTableRow = intCntr
                    sngCircuitTable(intTableRow, 1) = intCircuits
                    sngCircuitTable(intTableRow, 2) = sngSuctionConn
                    sngCircuitTable(intTableRow, 3) = sngLoad
                Next intCntr
                Array.Clear(sngSplitCircuits, 0, sngSplitCircuits.Length)
            End If
        End If
    End Sub
#End Region

#End Region


#Region " ARI Certification"
    'This private function, ValidARIRange, checks the ARI range and returns the certification level used by the GetARICert fcn.
    'The intErrorNum variable was created to determine if the coil was within the ARI range or not.   If intErrorNum is
    'greater than 0, then the coil is NOT within the certified range. 
    Private Function ValidARIRange() As AhriCertificationLevel


        'Initialize error flag
        intErrorNum = 0

        'Begin an error message
        strARIError = "("

        'Call the private subroutines for each ARI parameter to check if the coil is certified
        CheckFHFL()
        ' Only FHFL, FaceVelocity, EDB, RefrigType and the surface checks add to intErrorNum. The
        ' condensing, vapor and pressure-drop checks only fill their notice strings.
        CheckFaceVelocity()
        CheckEDB()
        CheckCondensingTemperature()
        CheckVaporTemperature()
        CheckRefrigType()
        CheckForDortatroSurfaces()
        CheckTubePD()                        'This one is rating condition dependent
        'Clean-up End for error message
        If strARIError <> "(" Then strARIError = Left(strARIError, Len(strARIError) - 2) & ")"

        ' Each failed check has appended "label, ". The trailing ", " is cut and a ")" added, e.g.
        ' "(FV, EDB)". It stays "(" when nothing failed.
        If intErrorNum > 0 Then
            'If the intErrorNum is greater than 0 then the coil is NOT within the ARI range
            ValidARIRange = AhriCertificationLevel.Compliance
            If strRefrigType = "R-22" Then strARICertMessage = ARICompliance Else strARICertMessage = "-"
        Else
            ValidARIRange = AhriCertificationLevel.NotCertified
            strARICertMessage = ARINotCertified
        End If

    End Function


    ''' <summary>
    ''' Surface limits apply only when the manufacturer is not DORTATRO. A 3/8 tube counts as one
    ''' error, and the remaining limits are then not checked.
    ''' </summary>
    Private Sub CheckForDortatroSurfaces()
        If strManufacturer <> "DORTATRO" Then
            If strTubeDia = "3/8" Then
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

                If strTubeDia = "1/2" And intFPI < 8 Then
                    intErrorNum = intErrorNum + 1
                    strARIError = strARIError & "FPI<8, "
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

    ''' <summary>
    ''' R-22 counts against the range here. Its message is chosen separately in ValidARIRange.
    ''' </summary>
    Private Sub CheckRefrigType()
        'Check If Refrigerant Type is correct for ARI
        If strRefrigType = "R-22" Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Refrig Type, "
        End If
    End Sub

    Private Sub CheckEDB()
        'Check if EDB is correct for ARI
        If sngEDB < 55 Or sngEDB > 125 Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "EDB, "
        End If
    End Sub

    ''' <summary>
    ''' Uses the actual face velocity, which is current only after the recalculation in GetARICert.
    ''' </summary>
    Private Sub CheckFaceVelocity()
        'Check if Actual Face Velocity is correct for ARI
        If sngActFaceVelocity < 300 Or sngActFaceVelocity > 1000 Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "FV, "
        End If
    End Sub

    Private Sub CheckFHFL()
        'Check if Fin Height is less than Fin Length
        If sngFinHeight > sngFinLength Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "FH > FL, "
        End If
    End Sub

    Private Sub CheckCondensingTemperature()
        strCondTempNotice = ""
        'Check if Condensing Temp is correct for ARI
        If sngCondTemp < cstCXminCONDT Or sngCondTemp > cstCXmaxCONDT Then strCondTempNotice = "Cond Temp of " & cstCXminCONDT & Chr(176) & " F is less than the minimum recommended of " & cstCXmaxCONDT & " " & Chr(176) & "F"
    End Sub

    Private Sub CheckVaporTemperature()
        strVaporTempNotice = ""
        'Check if user-input Vapor Temperature is below Condensing Temperature and above ARI max
        If sngVaporTemp < sngCondTemp Or sngVaporTemp > cstCXmaxVAPT Then strVaporTempNotice = "Vapor Temp of " & String.Format("{0:0.0}", sngVaporTemp) & Chr(176) & " F is less than the minimum recommended of " & String.Format("{0:0.0}", sngCondTemp) & " " & Chr(176) & "F"
    End Sub
    Private Sub CheckTubePD()
        strRefrigPDNotice = ""
        'Check if Tubeside PD is higher than max ARI
        If sngTubesidePD > cstCXmaxRPD Then strRefrigPDNotice = "Refrigerant PD of " & String.Format("{0:0.00}", sngTubesidePD) & " psig is higher than the maximum recommended of " & cstCXmaxRPD & " psig"

    End Sub

    'This function calls the function ValidARIRange and checks to see if the coil
    'is certified by ARI.  With the increased focus on Global Warming, it is important
    'to note, and to state within the ARI Range requirements as to LAL coils are not
    'subject to ARI.  If R-22 however is selected as the refrigerant, then this is the
    'statement made to the user.  All other refrigerants pass to the validARIRange 
    'function for a check of the ARI requirements.
    Public Function GetARICert() As AhriCertificationLevel
        'GET ARI CERT INFO
        If bolEnableDebug Then intDebugFileNum = CType(FreeFile(), Short) _
   : FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\CondDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        'GET TOTAL HEAT BALANCE OF SYSTEM AND CALL RATING SECTION
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()

        ' The coil is rated again first when inputs changed, so face velocity and pressure drop
        ' reflect the current inputs.
        GetARICert = ValidARIRange

        If bolEnableDebug Then FileClose(intDebugFileNum)

    End Function

    Function GetARIErrorMessage() As String
        GetARIErrorMessage = strARIError
    End Function
    Function GetARICertMessage() As String
        GetARICertMessage = strARICertMessage
    End Function
#End Region

#Region " Getters "
    ''' <summary>
    ''' Getters recompute only when a setter has raised bolChangedFlag. With debug on, each getter
    ''' opens CondDebug_CIR&lt;circuits&gt;.txt in Output mode, which truncates it. The file holds
    ''' only the trace of the last call for that circuit count, and is empty when nothing was
    ''' recomputed.
    ''' </summary>
    Function GetQT() As Single
        'GET QT BTU/HR AND CALL OTHER LOWER LEVEL PROGRAMS
        If bolEnableDebug Then intDebugFileNum = CType(FreeFile(), Short) _
: FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\CondDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        'GET QT BTU/HR AND CALL OTHER LOWER LEVEL PROGRAMS
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()

        GetQT = sngCalcTotalQt

        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Function GetQs() As Single
        'SENSILVE CAPACITY ONLY
        If bolEnableDebug Then intDebugFileNum = CType(FreeFile(), Short) _
   : FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\CondDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        'GET QT BTU/HR AND CALL OTHER LOWER LEVEL PROGRAMS
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()

        ' A condenser only heats the air, so all of its capacity is sensible.
        GetQs = sngCalcTotalQt

        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Function GetLDB() As Single
        'GET QT BTU/HR AND CALL OTHER LOWER LEVEL PROGRAMS
        If bolEnableDebug Then intDebugFileNum = CType(FreeFile(), Short) _
   : FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\CondDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        'GET QT BTU/HR AND CALL OTHER LOWER LEVEL PROGRAMS
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()

        GetLDB = sngCalcLDB

        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Function GetSCFM() As Single
        'GET SCFM
        If bolEnableDebug Then intDebugFileNum = CType(FreeFile(), Short) _
   : FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\CondDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        'GET QT BTU/HR AND CALL OTHER LOWER LEVEL PROGRAMS
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()

        ' sngSCFM is per bank, so the bank count restores the total.
        GetSCFM = sngSCFM * intNumberOfBanks

        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Function GetFV() As Single
        'GET QT BTU/HR AND CALL OTHER LOWER LEVEL PROGRAMS
        If bolEnableDebug Then intDebugFileNum = CType(FreeFile(), Short) _
   : FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\CondDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        'GET QT BTU/HR AND CALL OTHER LOWER LEVEL PROGRAMS
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()

        GetFV = sngActFaceVelocity

        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Function GetAirPD() As Single
        'Airside PD
        If bolEnableDebug Then intDebugFileNum = CType(FreeFile(), Short) _
   : FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\CondDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        'GET QT BTU/HR AND CALL OTHER LOWER LEVEL PROGRAMS
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()

        GetAirPD = sngAirsidePD

        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Function GetFluidPD() As Single
        'Tubeside PD
        If bolEnableDebug Then intDebugFileNum = CType(FreeFile(), Short) _
   : FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\CondDebug_CIR" & Trim(CType(intNumberOfCircuits, String)) & ".txt", OpenMode.Output)
        'GET QT BTU/HR AND CALL OTHER LOWER LEVEL PROGRAMS
        If bolChangedFlag = True Then SetSCFM() : GetCapacity()

        GetFluidPD = sngTubesidePD

        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function
    Function GetNumCircuits() As Short
        GetNumCircuits = intNumberOfCircuits
    End Function
#End Region

#Region "Property Setters & Getters (in VB6 these are property lets and property gets"

    ''' <summary>
    ''' With program limits off, CalcGoodCircuits keeps every circuit with positive load, and
    ''' CoilAcceptanceTest checks only capacity and LDB.
    ''' </summary>
    Public WriteOnly Property ProgramLimits() As Boolean
        Set(ByVal Value As Boolean)
            bolProgramLimits = Value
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
        Set(ByVal value As String)
            strCoilType = UCase(value)
            bolChangedFlag = True
        End Set
    End Property


    Public WriteOnly Property RefrigType() As String
        Set(ByVal value As String)
            strRefrigType = UCase(value)
            bolChangedFlag = True
        End Set
    End Property


    Public Property NumRows() As Short
        Get
            NumRows = intRows
        End Get
        Set(ByVal value As Short)
            intRows = value
            bolChangedFlag = True
        End Set
    End Property


    ''' <summary>
    ''' Number of banks. Every flow and capacity is divided by it, so it must be at least 1.
    ''' </summary>
    Public WriteOnly Property CoilQty() As Short
        Set(ByVal value As Short)
            intNumberOfBanks = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinH() As Double
        Set(ByVal value As Double)
            sngFinHeight = CType(value, Single)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property FinL() As Double
        Set(ByVal value As Double)
            sngFinLength = CType(value, Single)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property CFM() As Single
        Set(ByVal value As Single)
            sngCFMProvided = value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property CalcSCFM() As Boolean
        'Used to flag that we are ourning scfm v. cfm
        Set(ByVal value As Boolean)
            bolCalcSCFM = value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property BP() As Single
        Set(ByVal value As Single)
            sngBPHG = value             '(in hg)
            ' Inches of mercury to psia at 29.921 in Hg = 14.696 psia. Example: 29.0 in Hg gives
            ' 14.24 psia.
            sngBP = CType(sngBPHG / 29.921 * 14.696, Single)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property EDB() As Single
        Set(ByVal value As Single)
            sngEDB = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property CondTemp() As Single
        Set(ByVal value As Single)
            sngCondTemp = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property VaporTemp() As Single
        Set(ByVal value As Single)
            sngVaporTemp = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property DesiredLDB() As Single
        Set(ByVal value As Single)
            sngDesiredLDB = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property DesiredQt() As Single
        Set(ByVal value As Single)
            sngDesiredQt = value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property DesiredMaxPD() As Single
        Set(ByVal value As Single)
            sngDesiredMaxPD = value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property FinMaterial() As String
        Set(ByVal value As String)
            strFinMaterial = value
            bolChangedFlag = True
        End Set
    End Property

    Public Property FPI() As Short
        Get
            FPI = intFPI
        End Get
        Set(ByVal value As Short)
            intFPI = value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property FinThickness() As Double
        Set(ByVal value As Double)
            sngFinThickness = CType(value, Single)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property FinType() As String
        Set(ByVal value As String)
            strFinType = UCase(value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property TubeDiam() As String
        Set(ByVal value As String)
            strTubeDia = value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property TubeEnhancement() As String
        Set(ByVal value As String)
            strTubeEnhancement = UCase(value)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property TubeWallThick() As Single
        Set(ByVal value As Single)
            sngTubeWallThickness = value
            bolChangedFlag = True
        End Set
    End Property
    Public Property CircuitRatio() As Single
        Get
            CircuitRatio = sngCircuitRatio
        End Get
        Set(ByVal value As Single)
            sngCircuitRatio = value      'Set to try a different
            bolChangedFlag = True
        End Set
    End Property

    'Replaces what used to be sngCirRatio
    Public Property DesiredCircuitRatio() As Single
        Get
            DesiredCircuitRatio = sngDesiredCircuitRatio
        End Get

        Set(ByVal value As Single)
            sngDesiredCircuitRatio = value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' 1 selects a single connection and 4 a split by CXCircuitPercent in CXCircuitSplits.
    ''' </summary>
    Public Property ConnectSize() As Single
        Get
            ConnectSize = sngConnectSize
        End Get
        Set(ByVal value As Single)
            sngConnectSize = value
            bolChangedFlag = True
        End Set
    End Property

    Public Property ConnectNum() As Short
        Get
            ConnectNum = intNumConnections
        End Get
        Set(ByVal value As Short)
            intNumConnections = value
            bolChangedFlag = True
        End Set
    End Property

    Public Property CircuitingType() As String
        Get
            CircuitingType = strCircuitingType
        End Get
        Set(ByVal value As String)
            strCircuitingType = value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' Index 1 to 4. The Object value is converted implicitly to Single.
    ''' </summary>
    Public Property CXCircuitPercent(ByVal i As Short) As Object
        Get
            CXCircuitPercent = sngCXCircuitPercent(i)
        End Get
        Set(ByVal value As Object)
            sngCXCircuitPercent(i) = value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property Manufacturer() As String
        Set(ByVal value As String)
            strManufacturer = UCase(value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property Hand() As String
        Set(ByVal value As String)
            strHand = UCase(value)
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
    ''' A copy of sngSerp, valid only after Rating or Selection has run CalcGoodCircuits. Before
    ''' that sngSerp is Nothing and the Clone call throws.
    ''' </summary>
    Public ReadOnly Property CircuitingInfo() As Single(,)
        Get
            CircuitingInfo = CType(sngSerp.Clone(), Single(,))
        End Get
    End Property

    Public ReadOnly Property BubbleTemp() As Single
        Get
            BubbleTemp = sngBubbleTemp
        End Get
    End Property

    Public ReadOnly Property CircuitTable() As Single(,)
        Get
            CircuitTable = CType(sngCircuitTable.Clone(), Single(,))
        End Get
    End Property
    Public ReadOnly Property SelectionError() As Boolean
        'Indicates errors in selection
        Get
            SelectionError = bolSelectionError
        End Get
    End Property

    Public ReadOnly Property CoilDoesDuty() As Boolean
        'Notes that the coil selected does the duty required
        Get
            CoilDoesDuty = bolCoilDoesDuty
        End Get
    End Property

    Public ReadOnly Property ConfigurationError() As Boolean
        'Notes that the coil configuration is not valid
        Get
            ConfigurationError = bolConfigurationError
        End Get
    End Property

    Public ReadOnly Property ConfigurationErrorDescription() As String
        'Describes the coil configuration error
        Get
            ConfigurationErrorDescription = strConfigurationErrorDescription
        End Get
    End Property

    Public ReadOnly Property ValidCircuitNotice() As String
        'Notes cir ratio changes, etc.
        Get
            ValidCircuitNotice = strValidCircuitNotice
        End Get
    End Property


    Public ReadOnly Property FluidVelocityNotice() As String
        'Notes cir ratio changes, etc.
        Get
            FluidVelocityNotice = strFluidVelocityNotice
        End Get
    End Property

    Public ReadOnly Property RefrigPDNotice() As String
        Get
            RefrigPDNotice = strRefrigPDNotice
        End Get
    End Property
    Public ReadOnly Property CondTempNotice() As String
        Get
            CondTempNotice = strCondTempNotice
        End Get
    End Property
    Public ReadOnly Property VaporTempNotice() As String
        Get
            VaporTempNotice = strVaporTempNotice
        End Get
    End Property
    Public ReadOnly Property SelectionNotice() As String
        'Notes cir ratio problems
        Get
            SelectionNotice = strSelectionNotice
        End Get
    End Property

#End Region

    Private Function GetMammothCorrugatedAirPD() As Double
        'Consts
        Dim coeffincreaserows As Double

        Dim taudcoeff As Double

        ' Pressure drop grows as velocity ^ 1.647, because Exp(Log(v) * 1.647) equals that power.
        ' The FPI factor is 0.26 + 0.0625 * FPI, e.g. 0.885 at 10 FPI.
        taudcoeff = 0.26 + 0.0625 * FPI
        coeffincreaserows = taudcoeff
        GetMammothCorrugatedAirPD = coeffincreaserows * intRows * 0.000002886 * Exp(Log(sngStdFaceVelocity) * 1.647)

    End Function

    Private Function GetMammothEnhancedAirPD() As Double

        If (FPI < 9) Then
            GetMammothEnhancedAirPD = 0.00001283 * Exp(Log(sngStdFaceVelocity) * 1.615)
        ElseIf (FPI < 11) Then
            GetMammothEnhancedAirPD = 0.000015563 * Exp(Log(sngStdFaceVelocity) * 1.6079)
        ElseIf (FPI < 13) Then
            GetMammothEnhancedAirPD = 0.000017691 * Exp(Log(sngStdFaceVelocity) * 1.6227)
        Else

            GetMammothEnhancedAirPD = 0.000032576 * Exp(Log(sngStdFaceVelocity) * 1.5504)
        End If

        ' The curves are divided by 4 and multiplied by rows, so they are treated as four-row
        ' values scaled linearly per row.
        GetMammothEnhancedAirPD = GetMammothEnhancedAirPD / 4 * intRows
    End Function

    Private Function CXGetAirPD() As Double
        Dim coiltype As String = ""
        Select Case coiltype
            Case "Corrugated"
                CXGetAirPD = GetMammothCorrugatedAirPD()
            Case "Enhanced"
                CXGetAirPD = GetMammothEnhancedAirPD()
        End Select
    End Function

    Public ReadOnly Property FinConfiguration() As String
        Get
            Select Case strTubeDia
                Case "1/2"
                    FinConfiguration = "Sine Wave with Rippled Edge"
                Case "5/8"
                    FinConfiguration = "Corrugated, Waffle with Straight Edge"
                Case "1-1/8"
                    FinConfiguration = "Corrugated, Waffle with Straight Edge"
                Case Else
                    FinConfiguration = "NA"
            End Select
        End Get
    End Property
    Public ReadOnly Property TubeConstruction() As String
        Get
            If strTubeDia = "1/2" Or strTubeDia = "5/8" Then TubeConstruction = "Smooth" Else TubeConstruction = "NA"
        End Get
    End Property

    Public ReadOnly Property TubeSpacing() As String
        Get
            If strTubeDia = "1/2" Then
                ' An XML literal holds the inch marks without escaping. The returned string is the
                ' element's text, e.g. 1.25" x 1.083".
                Dim Temstr = <String>1.25" x 1.083"</String>
                Return Temstr
            ElseIf strTubeDia = "5/8" Then
                Dim Temstr = <string>1.5" x 1.299"</string>
                Return Temstr
            ElseIf strTubeDia = "1-1/8" Then
                Dim Temstr = <String>3.0" x 1 row</String>
                Return Temstr
            Else
                Return "NA"
            End If
        End Get
    End Property
End Class
