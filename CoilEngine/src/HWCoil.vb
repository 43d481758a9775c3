' Rates and sizes hot-water or water–glycol heating coils. Inputs arrive through write-only
' properties that raise bolChangedFlag, and every public Get method reruns SetSCFM and GetCapacity
' when that flag is set, then returns cached fields. Rating and Selection share one chain:
' AssignToPhyClass, PhysicalConfig setup, CheckGlycolPercent, then CalcGoodCircuits, which solves
' a flow for each physical circuiting option and keeps the acceptable ones in sngSerp. Rating
' picks a row from that table. Selection uses SelectionTest and CoilAcceptanceTest to trim fin
' density and add rows until a coil does the duty. GetARICert grades the last result against the
' AHRI ranges.
Option Compare Text
Option Explicit On

Imports System.Math
Imports System.Xml.Linq

''' <summary>
''' Keeps inputs, intermediates and results in private fields that its methods read and write
''' directly instead of passing values. One instance therefore describes one coil at a time, and the
''' order of calls decides which field values a method sees.
''' </summary>
Public Class HWCoil

    'Engine Inputs
    Private sngDesiredGPM As Single
    Private sngDesiredLWT As Single
    Private sngDesiredPD As Single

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
    Private strOutSupplyConn As String
    Private strOutReturnConn As String

    ''' <summary>
    ''' Shared fluid-property object; each glycol wrapper sets its percentage and temperature just
    ''' before reading a property, so earlier readings do not affect later ones.
    ''' </summary>
    Private GlyP As New GlycolProp
    ''' <summary>
    ''' GetCapacity replaces AirPDrop, FluidPDrop and clsRadRaw with new instances when it starts
    ''' and sets them to Nothing when it finishes normally, so they carry values only during one
    ''' capacity run.
    ''' </summary>
    Private AirPDrop As New AirPD
    Private FluidPDrop As New FluidPD
    Private clsRadRaw As New RaDRaW
    ''' <summary>
    ''' Filled by AssignToPhyClass for Rating and Selection, but CalculateConstantStuff swaps in a
    ''' new PhysicalConfig on every capacity run, so after any Get call it holds only the geometry
    ''' that method sets.
    ''' </summary>
    Private clsPhysConfig As New PhysicalConfig

    'Engine Flags
    Private bolChangedFlag As Boolean
    Private bolRatingMode As Boolean
    Private bolProgramLimits As Boolean
    Private bolSelectionError As Boolean
    ''' <summary>
    ''' When True, SetSCFM converts per-coil CFM to standard air through Volume, and GetCapacity
    ''' scales the airside pressure drop by the same volume ratio; when False, the CFM is used as
    ''' given.
    ''' </summary>
    Private bolCalcSCFM As Boolean
    ''' <summary>
    ''' When True, CalcGoodCircuits solves the flow for each circuiting option; otherwise the set
    ''' GPM is rated as is.
    ''' </summary>
    Private bolCalcGPM As Boolean
    Private bolConnectSizingMethodChanged As Boolean
    Private bolConfigurationError As Boolean
    Private bolEnableDebug As Boolean
    ''' <summary>
    ''' Set by CoilAcceptanceTest and read by SelectionTest and Selection to decide whether to lower
    ''' the fin count, try another circuit or add rows.
    ''' </summary>
    Private bolCoilDoesDuty As Boolean
    Private bolTooMuchWPD As Boolean
    Private bolTooMuchWV As Boolean

    'Engine Variables
    Private intGoodCircuits As Short
    ''' <summary>
    ''' Leftover tube count of the chosen circuiting, copied from column 7 of the circuit table;
    ''' CheckSmallFHOddTubes treats any nonzero value on a fin height of 30 or less as odd tubes.
    ''' </summary>
    Private intTubesLeft As Short
    ''' <summary>
    ''' Circuit count of the option being rated; it sets the tube flow area in
    ''' CalculateConstantStuff and also forms part of the debug file name.
    ''' </summary>
    Private intNumberOfCircuits As Short
    Private intGoodPhysicalCircuits As Short
    Private intRows As Short
    ''' <summary>
    ''' Number of identical coils sharing the airflow and flow: SetSCFM and the flow math divide by
    ''' it, and the totals multiply back, e.g. 4000 CFM over 2 coils rates 2000 per coil. It must be
    ''' set to at least 1 before any calculation.
    ''' </summary>
    Private intNumberOfBanks As Short
    Private intFPI As Short
    Private intNumConnections As Short
    Private intGlycolPercentage As Short
    Private intGivenNumConnections As Short
    ''' <summary>
    ''' Selection sets intFPImin from the tube size and intMaxFPI from the starting FPI;
    ''' SelectionTest lowers intFPI no further than intFPImin and resets it to intMaxFPI when it
    ''' moves to another circuit or adds rows.
    ''' </summary>
    Private intFPImin As Short
    Private intMaxFPI As Short
    Private intErrorNum As Short
    Private intElevation As Short
    Private intDebugFileNum As Short

    'Intermediate values and debug
    Private dblMeanGT As Double
    Private dblTotalCrossSectionalArea As Double
    Private dblRmD As Double
    Private dblRaD As Double
    Private dblRaW As Double
    Private dblRmW As Double
    ''' <summary>
    ''' After GetCapacity this holds the unclamped tube Reynolds number from the last pass, which
    ''' FluidPD and CheckReynoldsNumber read.
    ''' </summary>
    Private dblReynoldsNum As Double

    Private sngBPHG As Single
    ''' <summary>
    ''' Barometric pressure derived by the BP setter and passed to Volume.
    ''' </summary>
    Private sngBP As Single
    ''' <summary>
    ''' sngCFMProvided is the total airflow as set; sngCFM and sngSCFM are per-coil values that only
    ''' SetSCFM writes.
    ''' </summary>
    Private sngCFMProvided As Single
    Private sngCFM As Single
    Private sngSCFM As Single
    Private sngAirMassFlow As Single
    Private sngEDB As Single
    Private sngEWT As Single
    Private sngLWT As Single
    Private sngGPM As Single
    ''' <summary>
    ''' Fluid temperature drop that CalcGoodCircuits aims for: the solved flow makes the leaving
    ''' temperature equal EWT minus this value.
    ''' </summary>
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
    ''' <summary>
    ''' Accepted circuit table, rows 1 to intGoodCircuits: column 1 circuit ratio, columns 2 and 3
    ''' copied from the physical table with 3 as the circuit count, 4 flow per coil, 5 fluid
    ''' velocity, 6 tubeside pressure drop, 7 leftover tubes.
    ''' </summary>
    Private sngSerp(,) As Single
    ''' <summary>
    ''' GetCapacity sets this to 1 before use, so Qt is not scaled and the LDB recomputation guarded
    ''' by it does not run.
    ''' </summary>
    Private sngCapacityAdjustment As Single
    Private sngCalcQs As Single
    Private sngCalcTotalQs As Single
    Private sngDesiredQs As Single
    Private sngCalcQt As Single
    Private sngCalcTotalQt As Single
    Private sngDesiredQt As Single
    ''' <summary>
    ''' Heat target used to seed the flow guess in CalcGoodCircuits; CoilAcceptanceTest falls back
    ''' to it when no desired Qs is given.
    ''' </summary>
    Private sngCalcInitialTotalHeatGuess As Single
    Private sngDesiredLDB As Single
    Private sngCalcLDB As Single
    Private sngGlycolVelocity As Single
    Private sngTotalGlycolFlowRate As Single
    ''' <summary>
    ''' SetSCFM always sets this to 0, and GetCapacity passes it to the airside pressure-drop
    ''' calculation.
    ''' </summary>
    Private sngWetPortion As Single
    Private sngTotalExternalArea As Single
    Private sngTubesidePD As Single
    Private sngAirsidePD As Single
    Private sngDesiredMaxPD As Single
    ''' <summary>
    ''' Result of the latest Volume call, exposed by SpecificVolume.
    ''' </summary>
    Private sngVolume As Single

    'Engine String Variables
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

    'ARI certification stuff
    Private ffi As Single
    ''' <summary>
    ''' Tube surface temperature from the second GetCapacity loop, checked against
    ''' AriMinTubeWallSurfaceTemp by ValidARIRange.
    ''' </summary>
    Private tubeWallSurfaceTemp As Single

    'ARI Constants
    Private Const cstMinFldVel As Double = 2.5
    ''' <summary>
    ''' The cstHeatARI range constants are read only by the ValidARIRange checks; the variants
    ''' ending in G apply when intGlycolPercentage is above 0.
    ''' </summary>
    Private Const cstHeatARIminFV As Short = 200
    Private Const cstHeatARImaxFV As Short = 1500
    Private Const cstHeatARIminEDB As Short = 0
    Private Const cstHeatARImaxEDB As Short = 100
    Private Const cstHeatARIminEDBG As Short = -20
    Private Const cstHeatARIminWV As Double = 0.5
    Private Const cstHeatARImaxWV As Short = 8
    Private Const cstHeatARImaxGV As Short = 6
    Private Const cstHeatARIminEWT As Short = 120
    Private Const cstHeatARImaxEWT As Short = 250
    Private Const cstHeatARIminEGT As Short = 0
    Private Const cstHeatARImaxEGT As Short = 200
    Private Const cstHeatARIminReynoldsG As Short = 700
    Private Const cstHeatARIminReynolds As Short = 3100
    Private Const AriMinTubeWallSurfaceTemp As Single = 32.0!

    'General Constants
    Private Const cstHeatminWV As Double = 0.5
    Private Const cstHeatmaxWV As Short = 6
    Private Const cstHeatmaxGV As Short = 6
    Private Const cstMin38FPI As Short = 8
    Private Const cstMin12FPI As Short = 8
    Private Const cstMin58FPI As Short = 6

    'ARI Constants
    Private Const ARICertified As String = "Certified in accordance with the AHRI Forced-Circulation Air-Cooling and Air-Heating Coils " &
            "Certification Program which is based on AHRI Standard 410 within the Range of Standard Rating Conditions " &
            "listed in Table 1 of the Standard.  Certified units may be found in the AHRI Directory at www.ahridirectory.org."

    ''' <summary>
    ''' ValidARIRange copies ARICertified, ARICompliance or ARINotCertified into strARICertMessage,
    ''' and replaces strARIError with NASNotCertified whenever glycol is present.
    ''' </summary>
    Private Const ARICompliance As String = "Coil is outside the scope of AHRI Standard 410."

    Private Const ARINotCertified As String = "Coil is NOT certified by AHRI"

    Private Const NASNotCertified As String = "Coil is outside the scope of AHRI Standard 410. The calculations used to predict coil performance " &
            "are the same as those used for coils within the scope of AHRI Standard 410."

    ''' <summary>
    ''' Copies the coil inputs into clsPhysConfig. Rating, Selection and SelectionTest always call
    ''' it before SetPhysicalProperties and CalcPhysicalCircuits, so the physical circuit table
    ''' matches the current rows and fin count.
    ''' </summary>
    Private Sub AssignToPhyClass()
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
        End With
    End Sub

#Region "Glycol Stuff"

    ''' <summary>
    ''' The four glycol wrappers use the propylene correlations only for PROPYLENE and the ethylene
    ''' ones for any other type string, WATER included; the temperature is passed ByRef but not
    ''' changed.
    ''' </summary>
    Private Function GlycolSpecificHeat(ByRef GlycolTemperature As Double) As Double
        GlyP.PercentGlycol = intGlycolPercentage
        GlyP.GlycolTemperature = GlycolTemperature

        Select Case strGlycolType
            Case "PROPYLENE"
                Return GlyP.GetPropSpecificHeat
            Case Else
                Return GlyP.GetEthSpecificHeat
        End Select
    End Function

    Private Function GlycolSpecificGravity(ByRef GlycolTemperature As Double) As Double
        GlyP.PercentGlycol = intGlycolPercentage
        GlyP.GlycolTemperature = GlycolTemperature

        Select Case strGlycolType
            Case "PROPYLENE"
                Return GlyP.GetPropSpecificGravity
            Case Else
                Return GlyP.GetEthSpecificGravity
        End Select
    End Function

    Private Function GlycolThermalConductivity(ByRef GlycolTemperature As Double) As Double
        GlyP.PercentGlycol = intGlycolPercentage
        GlyP.GlycolTemperature = GlycolTemperature

        Select Case strGlycolType
            Case "PROPYLENE"
                Return GlyP.GetPropThermalConductivity
            Case Else
                Return GlyP.GetEthThermalConductivity
        End Select
    End Function

    Private Function GlycolViscosity(ByRef GlycolTemperature As Double) As Double
        GlyP.PercentGlycol = intGlycolPercentage
        GlyP.GlycolTemperature = GlycolTemperature

        Select Case strGlycolType
            Case "PROPYLENE"
                Return GlyP.GetPropViscosity
            Case Else
                Return GlyP.GetEthViscosity
        End Select
    End Function

    ''' <summary>
    ''' Returns "-" when no freeze warning applies, otherwise a message with the glycol percentage
    ''' needed. Option Compare Text makes the coil type and fluid type tests case-insensitive, and
    ''' Trim removes padding around the fluid type.
    ''' </summary>
    Private Function CheckGlycolPercent() As String
        'This function checks for correct percentage of glycol. It returns a variable
        'indicating the error condition

        Dim strReturnString As String
        Dim sngGlycolTemperature As Single

        strReturnString = "-"

        ' Chilled-water coils are checked against the entering fluid temperature, and heating
        ' coils against the entering air temperature; either check runs only when that temperature
        ' is under 32.
        If strCoilType = "CW" And sngEWT < AriMinTubeWallSurfaceTemp Then
            'Determine glycol temperature to compare with percent.  Use Temperature
            'that will result in the highest predicted glycol percentage for safety

            Select Case Trim(strGlycolType)
                Case "PROPYLENE"
                    ' Cubic fits give the required percentage. An unknown type gives 0, so no
                    ' message is produced for a nonnegative percentage.
                    sngGlycolTemperature = CSng(35.882 - 0.74411 * sngEWT - 0.0083052 * sngEWT ^ 2 - 0.000035542 * sngEWT ^ 3)
                Case "ETHYLENE"
                    sngGlycolTemperature = CSng(31.124 - 0.75084 * sngEWT - 0.0059516 * sngEWT ^ 2 - 0.000013168 * sngEWT ^ 3)
                Case Else
                    sngGlycolTemperature = 0
            End Select

            'Test for minimum glycol level
            If intGlycolPercentage < sngGlycolTemperature Then
                ' The "%" follows the format item as a literal, so the value prints as is: 31.124
                ' prints as "31.1%".
                strReturnString = "Current entering fluid temperature requires a " & String.Format("{0:##.#}%", sngGlycolTemperature) & " glycol mixture to prevent freezing."
            End If

        ElseIf strCoilType = "HW" And sngEDB < AriMinTubeWallSurfaceTemp Then
            'Determine glycol temperature to compare with percent.  Use Temperature
            'that will result in the highest predicted glycol percentage for safety

            Select Case Trim(strGlycolType)
                Case "PROPYLENE"
                    ' Example: propylene at EDB 20 needs 35.882 − 14.882 − 3.322 − 0.284 ≈ 17.39
                    ' percent, so a 10 percent mix gets the message with 17.4%.
                    sngGlycolTemperature = CSng(35.882 - 0.74411 * sngEDB - 0.0083052 * sngEDB ^ 2 - 0.000035542 * sngEDB ^ 3)
                Case "ETHYLENE"
                    sngGlycolTemperature = CSng(31.124 - 0.75084 * sngEDB - 0.0059516 * sngEDB ^ 2 - 0.000013168 * sngEDB ^ 3)
                Case Else
                    sngGlycolTemperature = 0
            End Select

            ' Plain water with entering air under 32 always gets a warning, whatever percentage is
            ' set.
            If Trim(strGlycolType) = "WATER" Then
                strReturnString = "A water - glycol mixture is required to protect coil if fluid flow is interrupted at the specified EDB."
            Else
                'Test for minimum glycol level
                If intGlycolPercentage < sngGlycolTemperature Then
                    strReturnString = "A " & String.Format("{0:##.#}%", sngGlycolTemperature) & " glycol mixture is required to protect coil if fluid flow is interrupted at the specified EDB."
                End If
            End If
        End If

        Return strReturnString
    End Function
#End Region

    ''' <summary>
    ''' In both branches a velocity under 0.5 returns 2 and one over 6 returns 4; anything else,
    ''' e.g. 3.0, reaches the end and returns 0, the default for Short. CalcGoodCircuits keeps a
    ''' circuit when the status is under 2, and CoilAcceptanceTest flags velocity at 2 or more.
    ''' </summary>
    Private Function FluidVelocityStatus() As Short
        'This function checks the fluid velocity and returns a status condition

        If intGlycolPercentage > 0 Then
            If sngGlycolVelocity < cstHeatminWV Then
                Return 2
                'Low Velocity
            ElseIf sngGlycolVelocity > 6 Then
                Return 4
                'Very High Velocity
            ElseIf sngGlycolVelocity < cstHeatminWV Or sngGlycolVelocity > cstHeatmaxGV Then
                Return 1
                'High Velocity
            End If
        Else
            If sngGlycolVelocity < cstHeatminWV Then
                Return 2
                'Low Velocity
            ElseIf sngGlycolVelocity > 6 Then
                Return 4
                'Very High Velocity
            ElseIf sngGlycolVelocity < cstHeatminWV Or sngGlycolVelocity > 8 Then
                Return 1
                'High Velocity
            End If
        End If
    End Function

    ''' <summary>
    ''' Local hyperbolic functions with ByRef arguments; calls inside the class bind to these
    ''' members before the imported System.Math ones.
    ''' </summary>
    Private Function Cosh(ByRef x As Double) As Double
        'This function returns the hyperbolic cosine.
        Cosh = (Exp(x) + Exp(-x)) / 2
    End Function

    Private Function Sinh(ByRef x As Double) As Double
        'This function returns the hyperbolic sine.
        Sinh = (Exp(x) - Exp(-x)) / 2
    End Function

    ''' <summary>
    ''' Returns the air-side effectiveness for the current intRows, choosing the one-row, two-row or
    ''' multi-row form. The one- and two-row forms fall back to 1 − e^(−c0) when M is 0, and a row
    ''' count below 1 matches no branch and returns 0.
    ''' </summary>
    Private Function GetAirSideEffectiveness(ByRef c0 As Double, ByRef M As Double) As Double
        Dim a As Double

        'Setting this up as per Ashrae Handbook 1996 HVAC Systems and Equipment Chapter 22 Pg 12.22

        If intRows = 1 Then
            'Single row
            If M = 0 Then
                'This is extrodonary and is here so there will not be a division by zero error
                GetAirSideEffectiveness = 1 - Exp(-c0)
            Else
                ' Example: c0 = 1 and M = 0.5 give (1 − e^(−0.316)) / 0.5 ≈ 0.542.
                GetAirSideEffectiveness = (1 - Exp(-M * (1 - Exp(-c0)))) / M
            End If
        ElseIf intRows = 2 Then
            'Two rows
            If M = 0 Then
                'This is extrodonary and is here so there will not be a division by zero error
                GetAirSideEffectiveness = 1 - Exp(-c0)
            Else
                a = 1 - Exp(-c0 / 2)
                ' The two-row form splits c0 between the rows through a = 1 − e^(−c0/2) and uses
                ' the local Cosh and Sinh.
                GetAirSideEffectiveness = 1 / M * (1 - Exp(-M * a) / (Cosh(M * a) + Exp(-c0 / 2) * Sinh(M * a)))
            End If
        ElseIf intRows >= 3 Then
            '3 or more rows
            If M = 1 Then
                ' M = 1 would make the general form 0/0, so the limit c0/(c0+1) is used, e.g. c0 =
                ' 1 gives 0.5. Otherwise c0 = 1 and M = 0.5 give 0.3935/0.6967 ≈ 0.565.
                GetAirSideEffectiveness = c0 / (c0 + 1)
            ElseIf M <> 1 Then
                GetAirSideEffectiveness = (1 - Exp(-c0 * (1 - M))) / (1 - M * Exp(-c0 * (1 - M)))
            End If
        End If
    End Function

    ''' <summary>
    ''' Inverts the effectiveness forms to get c0 from an effectiveness e: the Temp1 result inverts
    ''' the one-row form, and the fallback inverts the three-rows-and-up form. Because M is ByRef,
    ''' the nudge from 1 to 0.99909 also changes the caller's variable.
    ''' </summary>
    Private Function Getc0(ByRef e As Double, ByRef M As Double) As Double
        'This function returns the variable c0 used in determination of effectiveness.

        'Insure M (c*) is not one
        If M = 1 Then M = 0.99909

        'Insure effectivenss does not cause c0 To go to infinity.
        If M < 0.01 Then
            ' Example: e = 0.5 with M below 0.01 gives −ln 0.5 ≈ 0.693.
            Getc0 = -Math.Log(1 - e)
        Else
            Dim Temp1 As Double
            ' Example: e = 0.5 and M = 0.5 give Temp1 = 1 + ln(0.75)/0.5 ≈ 0.425 and c0 ≈ 0.856.
            ' When Temp1 is not positive its log is undefined, so the other closed form is used.
            Temp1 = 1 + Log(1 - e * M) / M
            If Temp1 > 0 Then
                Getc0 = -Log(Temp1)
            Else
                Temp1 = (1 - e) / (1 - e * M)
                Getc0 = -Log(Temp1) / (1 - M)
            End If
        End If
    End Function

    ''' <summary>
    ''' Projects the next guess along the line through (old guess, old residual) and (new guess, new
    ''' residual), so that the residual reaches the target. Example: 10→150 and 12→160 with target
    ''' 170 give a slope of 0.2 and a next guess of 14.
    ''' </summary>
    Private Function NewtonRaphsonInterate(ByRef sngOldGuess As Single, ByRef sngOldResidual As Single, ByRef sngNewGuess As Single, ByRef sngNewResidual As Single, ByRef sngTargetValue As Single) As Single
        Dim sngNewResidualError As Single
        Dim sngIntermediateGuess As Single

        sngNewResidualError = sngTargetValue - sngNewResidual

        'Main calculation for the iteration
        sngIntermediateGuess = sngNewGuess + sngNewResidualError * ((sngNewGuess - sngOldGuess) / (sngNewResidual - sngOldResidual))

        'If the guess < twice, recalculate with different technique
        If Abs(sngIntermediateGuess) > 2 * sngNewGuess Then
            'Try recalculating.  sngNewGuess and sngNewResidual are no good
            'so get a 3rd point using old data 
            sngIntermediateGuess = sngOldGuess + (sngTargetValue - sngOldResidual) / (3 * sngOldResidual) * sngOldGuess

            'Forget the last old point
            sngOldResidual = sngNewResidual
        End If

        ' A step beyond twice the new guess is replaced by a correction from the old point, and
        ' sngOldResidual, being ByRef, is overwritten in the caller. Example: 10→150 and 12→151
        ' with target 170 give 50, which becomes 10 + 20/450·10 ≈ 10.44. The result is never below
        ' half the new guess, e.g. 5 for a new guess of 10.
        If sngIntermediateGuess < sngNewGuess / 2 Then
            sngIntermediateGuess = CSng(sngNewGuess / 2)
        End If

        Return sngIntermediateGuess
    End Function

#Region "LS Finned Inside Stuff"

    ''' <summary>
    ''' Computes one coil's heating performance for the current circuit count and flow. Geometry
    ''' comes first; then one loop re-evaluates fluid properties at the mean fluid temperature until
    ''' it moves by 1 degree or less, and a second loop settles the tube surface temperature.
    ''' Results land in sngLWT, sngCalcQt, sngCalcTotalQt, sngCalcLDB, sngAirsidePD, sngTubesidePD
    ''' and the connection fields. Debug lines go to intDebugFileNum, which only the public Get
    ''' methods open, and those are its only callers.
    ''' </summary>
    Private Sub GetCapacity()
        Dim sngRo1 As Single
        Dim Ro11 As Single
        Dim Ro21 As Single
        Dim dblReynoldsFilm1 As Double

        ' Temporary variables for sngAirsidePD calculation
        Dim sngTempVol As Single
        Dim sngARIVolume As Single

        ' Fresh helper instances, so nothing from an earlier circuit or flow remains in them.
        AirPDrop = New AirPD
        FluidPDrop = New FluidPD
        clsRadRaw = New RaDRaW

        If bolEnableDebug Then
            WriteLine(intDebugFileNum, "GetCapacity - sngCircuitRatio", String.Format("{0:0.0000}", sngCircuitRatio))
        End If

        'Step 1
        CalculateConstantStuff()

        'Determine the total water temperature drop
        Dim x_dblG1 As Double = sngEWT - sngEDB
        ' Provisional value only; the loop recomputes it with the density factor on every pass.
        sngTotalGlycolFlowRate = sngGPM / intNumberOfBanks * 500

        'Start of secant method procedure - get 2 guesses for the input and their resultant outputs
        'Save most recent guesses in the "x_dblGlycolTemp" variables

        Dim x_dblCapacity As Double
        Dim x_dblc0_2 As Double
        ' Starting guess for the mean fluid temperature, 7.5 degrees below the entering
        ' temperature.
        Dim x_dblmgt1 As Double = sngEWT - 7.5
        Dim x_dblGlycolTemp_TUF As Double
        Dim x_dblDTa1 As Double
        Dim x_dblTempDiff As Double
        Dim x_dblOurHTFactor As Double
        Dim x_dblU As Double
        Dim x_M As Double
        Dim x_dblEff As Double
        Dim x_dblMuTUF As Double
        Dim dblGlycolTemp_TUF As Double
        Dim x_dblURofi As Double
        Dim x_dblRo As Double
        Dim x_dblcp As Double
        Dim x_dblrhof As Double
        Dim x_dblkf As Double
        Dim x_dblmuf As Double
        Dim x_dblVe As Double
        Dim x_dblRof As Double
        Dim x_dblFi As Double
        Dim x_sngRmu As Single
        Dim x_sngCv1 As Single

        ' Example: EWT 180 and EDB 60 give a difference of 120. With effectiveness 0.5 the air
        ' rises 60, and with M = 0.4 the fluid drops 24, so LWT is 156 and the mean is 168. That
        ' differs from the 172.5 guess by 4.5 and forces another pass at 168.
        Do
            x_dblcp = GlycolSpecificHeat(x_dblmgt1)
            x_dblrhof = GlycolSpecificGravity(x_dblmgt1) / 62.4
            x_dblkf = GlycolThermalConductivity(x_dblmgt1)
            x_dblmuf = GlycolViscosity(x_dblmgt1)
            x_dblRof = x_dblmuf / (224500 * x_dblrhof)

            sngTotalGlycolFlowRate = CSng(500 * x_dblrhof * (sngGPM / intNumberOfBanks))
            x_dblVe = sngTotalGlycolFlowRate / dblTotalCrossSectionalArea
            sngGlycolVelocity = CSng(x_dblVe / (224500 * x_dblrhof))

            dblReynoldsNum = sngGlycolVelocity * clsPhysConfig.TubeID / (12 * x_dblRof)

            x_sngCv1 = 0.95!

            x_sngRmu = sngFinLength / clsPhysConfig.TubeID

            ' Laminar and transitional flow get a correction factor sngRo1, interpolated between
            ' curve fits by the ratio of finned length to tube inside diameter; above 10000 no
            ' correction applies.
            If dblReynoldsNum <= 10000 Then
                dblReynoldsFilm1 = dblReynoldsNum
                If dblReynoldsNum <= 2100 Then
                    ' The curves are evaluated at no less than 2100; the true value saved in
                    ' dblReynoldsFilm1 is restored after the lookup.
                    dblReynoldsNum = 2100
                End If
                If x_sngRmu < 25 Then
                    sngRo1 = CSng(1.712401 - 0.0003312894 * dblReynoldsNum + 6.281569E-08 * dblReynoldsNum ^ 2 - 5.414633E-12 * dblReynoldsNum ^ 3 + 1.733872E-16 * dblReynoldsNum ^ 4)
                ElseIf x_sngRmu >= 25 And x_sngRmu < 50 Then
                    Ro11 = CSng(1.712401 - 0.0003312894 * dblReynoldsNum + 6.281569E-08 * dblReynoldsNum ^ 2 - 5.414633E-12 * dblReynoldsNum ^ 3 + 1.733872E-16 * dblReynoldsNum ^ 4)
                    Ro21 = 1

                    ' Linear blend across the band: at a ratio of 37.5 the weight (50 − 37.5)/25
                    ' is 0.5, so sngRo1 lies halfway between the fitted value and 1. It equals
                    ' Ro11 at 25 and 1 at 50.
                    sngRo1 = Ro21 - (Ro21 - Ro11) * ((50 - x_sngRmu) / (50 - 25))
                ElseIf x_sngRmu >= 50 And x_sngRmu < 75 Then
                    Ro11 = 1
                    Ro21 = CSng(0.5748875 + 0.0002241561 * dblReynoldsNum - 4.794713E-08 * dblReynoldsNum ^ 2 + 4.641851E-12 * dblReynoldsNum ^ 3 - 1.664469E-16 * dblReynoldsNum ^ 4)

                    sngRo1 = Ro21 - (Ro21 - Ro11) * ((75 - x_sngRmu) / (75 - 50))
                ElseIf x_sngRmu >= 75 And x_sngRmu < 100 Then
                    Ro11 = CSng(0.5748875 + 0.0002241561 * dblReynoldsNum - 4.794713E-08 * dblReynoldsNum ^ 2 + 4.641851E-12 * dblReynoldsNum ^ 3 - 1.664469E-16 * dblReynoldsNum ^ 4)
                    Ro21 = CSng(0.492085 + 0.000197677 * dblReynoldsNum - 2.947252E-08 * dblReynoldsNum ^ 2 + 1.931469E-12 * dblReynoldsNum ^ 3 - 4.52728E-17 * dblReynoldsNum ^ 4)

                    sngRo1 = Ro21 - (Ro21 - Ro11) * ((100 - x_sngRmu) / (100 - 75))
                ElseIf x_sngRmu >= 100 And x_sngRmu < 150 Then
                    Ro11 = CSng(0.492085 + 0.000197677 * dblReynoldsNum - 2.947252E-08 * dblReynoldsNum ^ 2 + 1.931469E-12 * dblReynoldsNum ^ 3 - 4.52728E-17 * dblReynoldsNum ^ 4)
                    Ro21 = CSng(0.05583115 + 0.0004399479 * dblReynoldsNum - 8.15469E-08 * dblReynoldsNum ^ 2 + 6.889958E-12 * dblReynoldsNum ^ 3 - 2.191246E-16 * dblReynoldsNum ^ 4)

                    sngRo1 = Ro21 - (Ro21 - Ro11) * ((150 - x_sngRmu) / (150 - 100))
                ElseIf x_sngRmu >= 150 And x_sngRmu < 250 Then
                    Ro11 = CSng(0.05583115 + 0.0004399479 * dblReynoldsNum - 8.15469E-08 * dblReynoldsNum ^ 2 + 6.889958E-12 * dblReynoldsNum ^ 3 - 2.191246E-16 * dblReynoldsNum ^ 4)
                    Ro21 = CSng(-0.08048907 + 0.0004853104 * dblReynoldsNum - 8.979356E-08 * dblReynoldsNum ^ 2 + 7.715178E-12 * dblReynoldsNum ^ 3 - 2.509077E-16 * dblReynoldsNum ^ 4)

                    sngRo1 = Ro21 - (Ro21 - Ro11) * ((250 - x_sngRmu) / (250 - 150))
                ElseIf x_sngRmu >= 250 And x_sngRmu < 500 Then
                    Ro11 = CSng(-0.08048907 + 0.0004853104 * dblReynoldsNum - 8.979356E-08 * dblReynoldsNum ^ 2 + 7.715178E-12 * dblReynoldsNum ^ 3 - 2.509077E-16 * dblReynoldsNum ^ 4)
                    Ro21 = CSng(-0.1054744 + 0.0004096119 * dblReynoldsNum - 6.064335E-08 * dblReynoldsNum ^ 2 + 4.094915E-12 * dblReynoldsNum ^ 3 - 1.020834E-16 * dblReynoldsNum ^ 4)

                    sngRo1 = Ro21 - (Ro21 - Ro11) * ((500 - x_sngRmu) / (500 - 250))
                Else
                    sngRo1 = CSng(-0.1054744 + 0.0004096119 * dblReynoldsNum - 6.064335E-08 * dblReynoldsNum ^ 2 + 4.094915E-12 * dblReynoldsNum ^ 3 - 1.020834E-16 * dblReynoldsNum ^ 4)
                End If
                ' Restores the unclamped number, so the heat-transfer factor, FluidPD and
                ' CheckReynoldsNumber all see the real value.
                dblReynoldsNum = dblReynoldsFilm1
            ElseIf dblReynoldsNum > 10000 Then
                sngRo1 = 1
            End If

            ' Calculate our HT Factor
            x_dblOurHTFactor = HTFactorG(dblReynoldsNum)

            ' The air-side resistance comes from RaDRaW for the current coil type, fin type, tube
            ' size, fin density, rows and standard face velocity.
            With clsRadRaw
                .CoilType = strCoilType
                .FinType = strFinType
                .TubeDia = strTubeDia
                .FPI = intFPI
                .Rows = intRows
                .FaceVelocity = sngStdFaceVelocity
            End With
            dblRaD = clsRadRaw.RaD

            bolConfigurationError = False
            ' A configuration error ends the run before bolChangedFlag is cleared, so the next Get
            ' call tries again; CalcGoodCircuits, Rating and Selection stop on
            ' bolConfigurationError.
            If clsRadRaw.ConfigurationError Then
                strConfigurationErrorDescription = clsRadRaw.ConfigurationErrorDescription
                bolConfigurationError = clsRadRaw.ConfigurationError
                Exit Sub
            End If

            dblRmD = CDbl(clsPhysConfig.GetRmd(dblRaD))

            ' Outside resistance sum; the inside part is added once the inside coefficient is
            ' known.
            x_dblU = dblRaD + dblRmD

            ' M sets an air-side term against the fluid flow term times specific heat. It shapes
            ' the effectiveness and converts the air temperature rise into the fluid temperature
            ' drop.
            x_M = 4.5 * sngSCFM * 0.241 / (sngTotalGlycolFlowRate * x_dblcp)

            ' The "12.5" in the line below is arbitrary, and only used to determine the 
            ' Glycol Viscosity because only at that point is its value required!!!
            x_dblGlycolTemp_TUF = sngEWT - 12.5
            x_dblMuTUF = GlycolViscosity(x_dblGlycolTemp_TUF)

            ' Inside coefficient from the heat-transfer factor, sngRo1, conductivity over tube
            ' inside diameter and the cube root of cp·mu/2.42/k. The cube root is computed as
            ' Exp(Log(x)/3), which needs a positive argument.
            x_dblFi = 16.1 * x_dblOurHTFactor * x_sngCv1 * sngRo1 * (x_dblkf / clsPhysConfig.TubeID) * Exp(Log(x_dblcp * x_dblmuf / 2.42 / x_dblkf) * (1 / 3))

            ' Inside resistance scaled by the surface ratio, with the fouling value ffi added.
            x_dblURofi = clsPhysConfig.SurfaceRatio * (1 / x_dblFi + ffi)
            x_dblRo = x_dblU + x_dblURofi

            ' c0 = external area / (1.0845 · SCFM · total resistance), so a larger area or a lower
            ' airflow raises c0 and the effectiveness with it.
            x_dblc0_2 = sngTotalExternalArea / (1.0845 * sngSCFM * x_dblRo)

            x_dblEff = GetAirSideEffectiveness(x_dblc0_2, x_M)
            x_dblDTa1 = x_dblEff * x_dblG1
            x_dblCapacity = x_dblDTa1 * x_M

            'Temp air leaving dry bulb temp - Consider using Dry bulb LDB
            sngLWT = CSng(sngEWT - x_dblCapacity)

            x_dblTempDiff = x_dblDTa1 / x_dblEff

            'Mean glycol temperature & guess assumption.  TU recalculates a new temp. assumption at existing mgt value
            dblMeanGT = sngEWT - x_dblCapacity / 2

            'Continue Secant method procedure - if solution converged then end the loop
            ' Return if solution is good, if not assign values to do another iteration
            If Abs(x_dblmgt1 - dblMeanGT) > 1 Then
                ' Repeats until the mean fluid temperature changes by 1 degree or less.
                x_dblmgt1 = dblMeanGT
            Else
                Exit Do
            End If
        Loop

        ' Reuses the fluid properties, sngRo1 and heat-transfer factor left by the first loop, and
        ' iterates the surface temperature estimate until it changes by 1 degree or less.
        Do
            x_dblMuTUF = GlycolViscosity(x_dblGlycolTemp_TUF)

            x_dblFi = 16.1 * x_dblOurHTFactor * x_sngCv1 * sngRo1 * (x_dblkf / clsPhysConfig.TubeID) * Exp(Log(x_dblcp * x_dblmuf / 2.42 / x_dblkf) * (1 / 3))

            x_dblURofi = clsPhysConfig.SurfaceRatio * (1 / x_dblFi + ffi)
            x_dblRo = x_dblU + x_dblURofi

            x_dblc0_2 = sngTotalExternalArea / (1.0845 * sngSCFM * x_dblRo)

            x_dblEff = GetAirSideEffectiveness(x_dblc0_2, x_M)

            x_dblDTa1 = x_dblEff * x_dblG1
            x_dblCapacity = x_dblDTa1 * x_M

            'Temp air leaving dry bulb temp - Consider using Dry bulb LDB
            sngLWT = CSng(sngEWT - x_dblCapacity)

            x_dblTempDiff = x_dblDTa1 / x_dblEff

            'Mean glycol temperature & guess assumption.  TU recalculates a new temp. assumption at existing mgt value
            dblMeanGT = sngEWT - x_dblCapacity / 2

            ' LS only
            '*** There was not a specific constant for "Tufind" so I used the constant "MeanGT" in its place.  
            ' In more recent versions of DOE-2, I saw no reference to "Tufind", but we have to keep it for comparison purposes ***
            dblGlycolTemp_TUF = dblMeanGT - x_dblURofi / x_dblRo * x_dblTempDiff

            ' The estimate is the mean fluid temperature minus the inside share of the total
            ' resistance times the temperature difference.
            If Abs(x_dblGlycolTemp_TUF - dblGlycolTemp_TUF) > 1 Then
                x_dblGlycolTemp_TUF = dblGlycolTemp_TUF
            Else
                Exit Do
            End If
        Loop

        ' Kept for CheckMinimumTubeSurfaceTemp, which requires it to be at least 32.
        tubeWallSurfaceTemp = CSng(dblGlycolTemp_TUF)

        If bolEnableDebug Then
            WriteLine(intDebugFileNum, "GetCapacity - sngTotalGlycolFlowRate", String.Format("{0:0.0}", sngTotalGlycolFlowRate))
            WriteLine(intDebugFileNum, "GetCapacity - Assumedmgt", String.Format("{0:0.00}", x_dblmgt1))
            WriteLine(intDebugFileNum, "GetCapacity - sngCv", String.Format("{0:0.00}", x_sngCv1))
            WriteLine(intDebugFileNum, "GetCapacity - cpg", String.Format("{0:0.000}", x_dblcp))
            WriteLine(intDebugFileNum, "GetCapacity - dg", String.Format("{0:0.000}", x_dblrhof))
            WriteLine(intDebugFileNum, "GetCapacity - kg", String.Format("{0:0.000}", x_dblkf))
            WriteLine(intDebugFileNum, "GetCapacity - mug", String.Format("{0:0.000}", x_dblmuf))
            WriteLine(intDebugFileNum, "GetCapacity - dblMeanGT", String.Format("{0:0.0}", dblMeanGT))
            WriteLine(intDebugFileNum, "GetCapacity - fg", String.Format("{0:0.0}", x_dblFi))
            WriteLine(intDebugFileNum, "GetCapacity - OurHTFactor", String.Format("{0:0.000}", x_dblOurHTFactor))
            WriteLine(intDebugFileNum, "GetCapacity - dblReynoldsNum", String.Format("{0:0.0}", dblReynoldsNum))
        End If

        sngCapacityAdjustment = 1
        ' Example: 2000 SCFM with a 60 degree air rise gives 1.0845·2000·60 = 130,140 per coil, or
        ' 260,280 for two coils; Qs is reported equal to Qt.
        sngCalcQt = CSng(1.0845 * sngSCFM * x_dblDTa1 * sngCapacityAdjustment)
        sngCalcTotalQt = sngCalcQt * intNumberOfBanks

        sngCalcQs = sngCalcQt
        sngCalcTotalQs = sngCalcTotalQt

        If sngCapacityAdjustment <> 1 Then
            x_dblDTa1 = sngCalcTotalQt / intNumberOfBanks / (1.0845 * sngSCFM)
        End If

        ' Leaving air temperature is the entering one plus the air rise.
        sngCalcLDB = CSng(sngEDB + x_dblDTa1)

        'Step 13. Calculate Airside Pressure Drop
        AirPDrop.FPI = intFPI
        ' The airside pressure drop uses the standard face velocity, so it reflects standard
        ' airflow before the correction below.
        AirPDrop.Rows = intRows
        AirPDrop.TubeDia = strTubeDia

        AirPDrop.FaceVelocity = sngStdFaceVelocity

        AirPDrop.WetPortion = sngWetPortion

        sngAirsidePD = CSng(AirPDrop.GetAirPD)

        ' Correct the airside pressure drop if we are using true CFM

        ' ARI - Calculate the volume at OCC conditions so that we can back out a SCFM value
        sngTempVol = CSng(Volume(sngBP, sngEDB))

        ' Equation for ARI at 80.6 degF and 14.696 psi
        sngARIVolume = 13.353531!

        ' With SCFM calculation on, the drop is scaled by actual over reference volume; a volume
        ' of 14.11, for example, multiplies it by about 1.057.
        Select Case bolCalcSCFM
            Case True
                ' Modify air side pressure drop by ratio of true to standard air volume
                sngAirsidePD = sngAirsidePD * (sngTempVol / sngARIVolume)
            Case Else
                sngAirsidePD = sngAirsidePD
        End Select

        ' Step 14. Calculate Waterside Pressure Drop
        FluidPDrop.CoilType = strCoilType
        FluidPDrop.TubeDia = strTubeDia

        ' The fluid pressure drop is evaluated at the converged mean fluid temperature and the
        ' per-coil flow.
        FluidPDrop.MeanGlycolTemp = dblMeanGT

        FluidPDrop.CircuitRatio = sngCircuitRatio
        FluidPDrop.FinnedLength = sngFinLength
        FluidPDrop.Kb = clsPhysConfig.Kb

        ' Initialize required variables for program
        FluidPDrop.GPM = sngGPM / intNumberOfBanks

        FluidPDrop.GlycolVelocity = sngGlycolVelocity
        FluidPDrop.GlycolPercentage = intGlycolPercentage

        ' Connection size and count must be refreshed for this flow before they are handed to
        ' FluidPD.
        DetermineConnections(sngGPM / intNumberOfBanks)

        FluidPDrop.ConnectSize = sngConnectSize

        FluidPDrop.NumTubesInFace = clsPhysConfig.NumberOfTubesInFace

        FluidPDrop.Rows = intRows
        FluidPDrop.NumConnections = intNumConnections
        FluidPDrop.NumberOfCircuits = intNumberOfCircuits

        FluidPDrop.TubeWallThickness = sngTubeWallThickness
        FluidPDrop.ReynoldsNumber = dblReynoldsNum

        sngTubesidePD = CSng(FluidPDrop.GetTubesidePD)

        ' Clearing the flag lets the next Get calls return these results without rerunning the
        ' calculation.
        bolChangedFlag = False

        clsRadRaw = Nothing
        AirPDrop = Nothing
        FluidPDrop = Nothing

    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds clsPhysConfig with the geometry inputs only, so properties such as ProgramLimits,
    ''' CoilType and Hand that AssignToPhyClass had set are not on the new object. It then derives
    ''' face area, external area, tube flow area and both face velocities.
    ''' </summary>
    Private Sub CalculateConstantStuff()
        'Mostly geometry stuff
        clsPhysConfig = New PhysicalConfig

        ' Fin length times fin height is divided by 144, e.g. 48 by 24 gives 8.
        sngFaceArea = sngFinLength * sngFinHeight / 144.0!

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

        ' External area scales with face area and row count through the per-face, per-row value
        ' from PhysicalConfig.
        sngTotalExternalArea = clsPhysConfig.A0OverAfNr * sngFaceArea * intRows

        ' Total inside flow area grows with the circuit count, so more circuits give a lower fluid
        ' velocity for the same flow.
        dblTotalCrossSectionalArea = 0.00545 * (clsPhysConfig.TubeID * clsPhysConfig.TubeID * intNumberOfCircuits)

        ' The standard face velocity drives RaDRaW and the airside pressure drop, while the actual
        ' one, from CFM, is what CheckFaceVelocity tests; e.g. 2000 over 8 gives 250.
        sngStdFaceVelocity = sngSCFM / sngFaceArea

        ' Setting up ARI face velocity
        sngActFaceVelocity = sngCFM / sngFaceArea

    End Sub

    ''' <summary>
    ''' Heat-transfer factor over three Reynolds ranges: a power law below 2100, a quartic fit up to
    ''' 30000 and another power law above that. Example: 1000 gives 0.514·1000^0.329 ≈ 4.99.
    ''' </summary>
    Private Function HTFactorG(ByRef Re As Double) As Double
        If Re < 2100 Then
            Return 0.514 * Exp(Log(Re) * 0.329)
        ElseIf Re < 30000 Then
            Return -4.347 + 0.00538 * Re - 1.484E-07 * Re ^ 2 + 4.436E-12 * Re ^ 3 - 5.362E-17 * Re ^ 4
        Else
            Return 0.02917 * Exp(Log(Re) * 0.7896)
        End If
    End Function

    ''' <summary>
    ''' Must run before GetCapacity, because CalculateConstantStuff divides sngSCFM and sngCFM by
    ''' the face area; every Get method calls it right before GetCapacity.
    ''' </summary>
    Private Sub SetSCFM()
        'This program takes inputed CFM (sngCFMProvided, called from the RUI), 
        'converts from inputed CFM to per-coil CFM (sngCFM) per coil, and 
        'converts per-coil CFM to per-coil SCFM (sngSCFM). This is the only 
        'place where this conversion takes place, so it's only done once at the 
        'start of the program.
        Dim sngTempCFM As Single
        Dim sngTempSCFM As Single

        sngCFM = sngCFMProvided / intNumberOfBanks

        ' Converts from standard air CFM to standard air SCFM 
        '       CFM = ACFM / [Ps = (13.353531)^2] * [Volume1 / Vol_ARI = (13.353531)]
        '   Or, SCFM = CFM * [Ps = (13.353531)^2]/[Volume1 / Vol_ARI = (13.353531)]

        sngTempSCFM = CSng(Volume(sngBP, sngEDB))
        sngTempCFM = 13.353531!

        If bolCalcSCFM Then
            ' Example: at 100°F and 14.696 psia, Volume gives about 14.11, so 1000 CFM per coil
            ' becomes 1000·13.353531/14.11 ≈ 946 SCFM.
            sngSCFM = sngCFM * (sngTempCFM / sngTempSCFM)
        Else
            sngSCFM = sngCFM
        End If

        sngWetPortion = 0.0!
    End Sub

    ''' <summary>
    ''' Returns specific volume from the ideal gas relation with the humidity ratio fixed at 0, and
    ''' stores it in sngVolume as a side effect. Example: 100°F at 14.696 gives
    ''' 1545.32·559.67/(28.9645·14.696·144) ≈ 14.11. PSia and DB are ByRef but not changed.
    ''' </summary>
    Private Function Volume(ByRef PSia As Single, ByRef DB As Single) As Double

        Dim dblHumidityRatio As Double = 0

        ' Vol is cubic feet per pound dry air

        Volume = CDbl(1545.32 * (DB + 459.67) * (1 + 1.6078 * dblHumidityRatio) / (28.9645 * PSia * 144))
        sngVolume = CSng(Volume)

    End Function

    ''' <summary>
    ''' Builds sngSerp. For each physical circuiting option it either solves the flow that brings
    ''' the leaving fluid temperature to EWT − WaterDT or rates the set flow, then keeps the option
    ''' if FluidVelocityStatus is under 2. Returns True with intGoodCircuits set. It returns False
    ''' if a flow goes negative, and also through Exit Function on a configuration error; Rating and
    ''' Selection report both as no selection.
    ''' </summary>
    Private Function CalcGoodCircuits() As Boolean
        Dim dblTestGT As Double
        Dim sngGuessGPM As Single
        Dim intSerpIndex As Short
        Dim dblInitialEAT As Double
        Dim sngTempQt As Single
        Dim sngHighGPM As Single
        Dim sngLowGPM As Single
        Dim intCircuitCounter As Short
        Dim intIterationCounter As Short
        Dim intGPMDelta As Short
        Dim sngLowLWT As Single
        Dim sngHighLWT As Single
        Dim bolFound As Boolean

        'Declarations for obtaining "simarea" array from Rerate Routine
        Dim sarea(,) As Single

        bolFound = False
        Dim sngCalcSCFM As Single

        ' Per-coil airflow must be current before the heat guess uses it.
        SetSCFM()

        If bolCalcSCFM Then
            sngCalcSCFM = sngSCFM
        Else
            sngCalcSCFM = sngCFM
        End If

        intSerpIndex = 1

        ' Fill sarea with selection data
        ReDim sarea(20, 7)

        ' The physical table is copied before the loop because every capacity run replaces
        ' clsPhysConfig, so later reads from it would come from a different object.
        For intCircuitCounter = 1 To 20
            For intIterationCounter = 1 To 7
                sarea(intCircuitCounter, intIterationCounter) = clsPhysConfig.GetMySerp(intCircuitCounter, intIterationCounter)
            Next intIterationCounter
        Next intCircuitCounter

        ' ReDim clears the accepted table, so rows left from an earlier call cannot be counted.
        ReDim sngSerp(20, 7)

        intGPMDelta = 20
        ' Fluid properties for the flow guess are taken 10 degrees below the entering temperature,
        ' half of the assumed 20 degree drop.
        dblTestGT = sngEWT - intGPMDelta / 2

        Dim intGC As Short
        intCircuitCounter = 0

        ' Go through list of available circuiting and pick out ratios that meet
        ' Minimum velocity and maximum pressure drop restrictions.
        For intSerpIndex = 1 To intGoodPhysicalCircuits
            sngCircuitRatio = sarea(intSerpIndex, 1)
            intNumberOfCircuits = CShort(sarea(intSerpIndex, 3))

            intTubesLeft = CShort(sarea(intSerpIndex, 7))

            If bolCalcGPM Then
                If bolRatingMode Then
                    ' In rating mode an unset desired LDB is overwritten with EWT, and that value
                    ' stays in the field for later calls and for CoilAcceptanceTest.
                    If sngDesiredLDB <= 0 Then
                        sngDesiredLDB = sngEDB + (sngEWT - sngEDB)
                    End If
                    ' Rating-mode heat guess: 1.085 · SCFM · (desired LDB − EDB).
                    sngCalcInitialTotalHeatGuess = CSng(1.085 * sngCalcSCFM * (sngDesiredLDB - sngEDB))
                Else
                    If sngDesiredQs <= 0.0! Then
                        ' Without a desired Qs, the guess comes from the desired leaving air
                        ' temperature.
                        sngCalcInitialTotalHeatGuess = CSng(Abs(sngEDB - sngDesiredLDB) * sngCalcSCFM * 1.085)
                    Else
                        sngCalcInitialTotalHeatGuess = sngDesiredQs
                    End If
                End If

                Dim dblCpg As Double = GlycolSpecificHeat(dblTestGT)
                Dim dblSG As Double = GlycolSpecificGravity(dblTestGT) / 62.4
                Dim dblMuG As Double = GlycolViscosity(dblTestGT)

                Dim whtCf As Double = 62.361111111111114 * dblSG 'Water weight

                ' Flow guess for the assumed 20 degree drop. With dblSG and specific heat both 1,
                ' the divisor is 62.36·0.1337·60·20 ≈ 10,005, so 100,000 gives about 10.0 GPM.
                sngGuessGPM = CSng(sngCalcInitialTotalHeatGuess / (whtCf * 0.1337 * 60.0 * dblCpg * intGPMDelta))

                DetermineConnections(sngGuessGPM / intNumberOfBanks)

                Dim sngTestSngGPM As Single = sngGuessGPM

                ' The second starting point is 1 above the guess for small flows and 5 above it
                ' otherwise.
                If sngTestSngGPM < 10.0! Then
                    intGC = 1
                Else
                    intGC = 5
                End If

                intIterationCounter = 0

                ' At most 2001 passes: the first evaluates two starting flows, and later ones take
                ' secant steps.
                While intIterationCounter <= 2000

                    If intIterationCounter = 0 Then ' Go down
                        sngLowGPM = sngGuessGPM

                        DetermineConnections(sngLowGPM / intNumberOfBanks)

                        Me.sngGPM = sngLowGPM

                        ' A negative flow ends the search with bolFound still False.
                        If Me.sngGPM < 0! Then
                            bolFound = False
                            GoTo setout
                        End If

                        ' Set the calculation flag 
                        bolChangedFlag = True

                        ' Setting bolChangedFlag first makes GetLeavingLiquidTemp rerun the
                        ' capacity at the new flow.
                        sngLowLWT = GetLeavingLiquidTemp()

                        If bolConfigurationError Then
                            Exit Function
                        End If

                        sngHighGPM = sngLowGPM + intGC

                        DetermineConnections(sngHighGPM / intNumberOfBanks)

                        Me.sngGPM = sngHighGPM

                        If Me.sngGPM < 0! Then
                            bolFound = False
                            GoTo setout
                        End If

                        ' Set the calculation flag 
                        bolChangedFlag = True

                        sngHighLWT = GetLeavingLiquidTemp()

                    Else

                        dblInitialEAT = sngEWT - sngWaterDT
                        ' Next flow from the secant step between the last two flows and their
                        ' leaving temperatures, aimed at EWT − WaterDT.
                        sngGuessGPM = NewtonRaphsonInterate(sngLowGPM, sngLowLWT, sngHighGPM, sngHighLWT, CSng(dblInitialEAT))
                        ' The newest point becomes the old one before the new flow is rated.
                        sngLowGPM = sngHighGPM
                        sngLowLWT = sngHighLWT
                        sngHighGPM = sngGuessGPM

                        DetermineConnections(sngHighGPM / intNumberOfBanks)

                        Me.sngGPM = sngHighGPM
                        If Me.sngGPM < 0! Then
                            bolFound = False
                            GoTo setout
                        End If

                        ' Set the calculation flag 
                        bolChangedFlag = True

                        sngHighLWT = GetLeavingLiquidTemp()

                        sngTempQt = sngEWT - sngWaterDT

                        ' Stops when the relative miss is under 0.0005, e.g. within about 0.08
                        ' degrees of a 160 degree target.
                        If Abs(sngHighLWT - sngTempQt) / sngHighLWT < 0.0005 Then
                            Exit While
                        End If

                    End If

                    intIterationCounter += 1
                End While

            Else
                ' Given-flow branch: rates the set flow with connections sized for it.
                bolChangedFlag = True

                DetermineConnections(Me.sngGPM / intNumberOfBanks)

                sngLWT = GetLeavingLiquidTemp()

                If bolConfigurationError Then
                    Exit Function
                End If

            End If

            ' A status of 2 or more (velocity under 0.5 or over 6) drops the option. Kept options
            ' are stored in table order with the results of their last rating.
            If FluidVelocityStatus() < 2 Then
                intCircuitCounter += 1
                sngSerp(intCircuitCounter, 1) = sarea(intSerpIndex, 1)
                sngSerp(intCircuitCounter, 2) = sarea(intSerpIndex, 2)
                sngSerp(intCircuitCounter, 3) = sarea(intSerpIndex, 3)
                ' Stored per coil; readers multiply by intNumberOfBanks to get the total flow
                ' back.
                sngSerp(intCircuitCounter, 4) = Me.sngGPM / intNumberOfBanks
                sngSerp(intCircuitCounter, 5) = sngGlycolVelocity

                sngSerp(intCircuitCounter, 6) = sngTubesidePD
                sngSerp(intCircuitCounter, 7) = sarea(intSerpIndex, 7)
            End If

        Next intSerpIndex

        ' Fill array sngSerp with 0 index for remaining 
        For intSerpIndex = 1 To 20
            ' Counts rows up to the first with no circuit ratio; if all 20 are filled the loop
            ' ends at 21 and the count is 20.
            If sngSerp(intSerpIndex, 1) <= 0 Then
                Exit For
            End If
        Next

        intGoodCircuits = CShort(intSerpIndex - 1)
        bolFound = True

' Reached by falling through with True, or by GoTo after a negative flow with False; on the GoTo
' path intGoodCircuits keeps its earlier value.
setout:

        Return bolFound

    End Function

    ''' <summary>
    ''' Sets sngConnectSize, intNumConnections and strConnMaterialType for a per-coil flow.
    ''' Automatic sizing asks PhysicalConfig, while any other method uses the given values, and a
    ''' single circuit forces one 0.5 connection either way. The Automatic test is case-insensitive
    ''' under Option Compare Text.
    ''' </summary>
    Private Sub DetermineConnections(ByRef sngMyGPMperCoil As Single)
        ' Moved code from GetCapacity
        If strConnectSizingMethod = "Automatic" Then
            If intNumberOfCircuits = 1 Then 'Added here 5.2 fix
                sngConnectSize = 0.5
                intNumConnections = 1 'Added here 5.2 fix
            Else
                ' PhysicalConfig picks the size and count from the flow and the tube diameter.
                clsPhysConfig.GPM = sngMyGPMperCoil

                clsPhysConfig.TubeDiam = Me.strTubeDia

                clsPhysConfig.GetConnectionBasedOnGPM()

                sngConnectSize = clsPhysConfig.ConnSize
                intNumConnections = clsPhysConfig.ConnQty

                'Logic for arbitrary connection sizing
                If strTubeDia = "5/8" And sngCircuitRatio > 1 And sngConnectSize < cstMinFldVel Then
                    ' 5/8 tubes with a circuit ratio above 1 get at least 2.5 (the value of
                    ' cstMinFldVel), and 1/2 tubes at least 2; either raise sets
                    ' bolConnectSizingMethodChanged.
                    sngConnectSize = 2.5
                    bolConnectSizingMethodChanged = True
                End If
                If strTubeDia = "1/2" And sngCircuitRatio > 1 And sngConnectSize < 2 Then
                    sngConnectSize = 2
                    bolConnectSizingMethodChanged = True
                End If
            End If
        Else
            ' Non-automatic sizing: the given values are used as set.
            sngConnectSize = sngGivenConnectSize
            intNumConnections = intGivenNumConnections
            If intNumberOfCircuits = 1 Then 'Added 5.2
                sngConnectSize = 0.5 'Added 5.2 to Send SupplyT and ReturnT
                intNumConnections = 1 'Added 5.2
                bolConnectSizingMethodChanged = True 'Added 5.2
            End If
        End If


        ' The material text depends only on whether the size is 0.5.
        If sngConnectSize = 0.5! Then
            strConnMaterialType = "MPT / Cooper"
        Else
            strConnMaterialType = "MPT / Red Brass"
        End If
    End Sub

    ''' <summary>
    ''' Rates the coil as configured: builds the circuit table, picks one row, sizes connections and
    ''' reruns the capacity through GetQT. Results are read afterwards through the Get methods and
    ''' the notice properties.
    ''' </summary>
    Public Sub Rating(Optional ByVal prinovioDataPath As String = "", Optional ByVal isDataPathRelative As Boolean = False, Optional ByVal isDebug As Boolean = False, Optional ByVal doExcludeRefprop As Boolean = False)
        Dim bolTest As Boolean
        Dim intMIGC As Short
        bolSelectionError = False

        ' The order matters: inputs go to PhysicalConfig, properties are set, the glycol notice is
        ' taken, and the physical circuit table is filled before CalcGoodCircuits copies it.
        AssignToPhyClass()

        ' Set Physical Properties
        clsPhysConfig.SetPhysicalProperties()

        ' Test for glycol and ofset
        strGlycolNotice = CheckGlycolPercent()

        ' Fill Scerp Array with Physical Configurations
        clsPhysConfig.CalcPhysicalCircuits()
        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

        ' Step 25. Calculate acceptable circuits
        bolTest = CalcGoodCircuits()

        ' A failed flow search and a configuration error both return False here, so the
        ' no-selection notice is set in either case.
        If Not bolTest Then
            strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
            bolSelectionError = True
            Exit Sub
        End If

        If bolConfigurationError Then
            Exit Sub
        End If

        strValidCircuitNotice = ""

        ' No option passed the velocity screen, so the notice is set and no rating is done.
        If intGoodCircuits <= 0 Then
            strValidCircuitNotice = "No valid circuits were found for this coil, probably due to too low or high water velocity, or too much pressure drop. Adjust your GPM or LFT accordingly."
            Exit Sub

        ElseIf intGoodCircuits > 0 And sngDesiredCircuitRatio = 0 Then

            ' Without a desired ratio, the first row whose velocity is at least 2.5 is used;
            ' velocities 1.2, 2.8 and 3.5, for example, pick the second row. The chosen ratio is
            ' stored as desired, so a second Rating call takes the exact-match branch.
            For intMIGC = 1 To intGoodCircuits
                bolTest = False
                If sngSerp(intMIGC, 5) >= cstMinFldVel Then
                    bolTest = True
                    'Transfer variables and leave
                    sngCircuitRatio = sngSerp(intMIGC, 1)
                    intNumberOfCircuits = CShort(sngSerp(intMIGC, 3))
                    intTubesLeft = CShort(sngSerp(intMIGC, 7))
                    sngGPM = sngSerp(intMIGC, 4) * intNumberOfBanks
                    sngTubesidePD = sngSerp(intMIGC, 6)
                    sngDesiredCircuitRatio = sngCircuitRatio

                    sngGlycolVelocity = sngSerp(intMIGC, 5)

                    strFluidVelocityNotice = "-"

                    Exit For
                End If
            Next intMIGC

            ' No row reached 2.5, so the last row is used and a low-velocity notice is set for CW
            ' or HW coils.
            If bolTest = False Then
                sngCircuitRatio = sngSerp(intGoodCircuits, 1)
                intNumberOfCircuits = CShort(sngSerp(intGoodCircuits, 3))
                intTubesLeft = CShort(sngSerp(intGoodCircuits, 7))
                sngGPM = sngSerp(intGoodCircuits, 4) * intNumberOfBanks
                sngTubesidePD = sngSerp(intGoodCircuits, 6)
                sngDesiredCircuitRatio = sngCircuitRatio
                sngGlycolVelocity = sngSerp(intGoodCircuits, 5)
                Select Case strCoilType
                    Case "CW"
                        strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps"
                    Case "HW"
                        strFluidVelocityNotice = "Hot water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps"
                    Case Else
                        ' No message
                End Select

            End If

        ElseIf intGoodCircuits > 0 And sngDesiredCircuitRatio > 0! Then
            bolTest = False
            For intMIGC = 1 To intGoodCircuits
                ' Exact float match against a ratio from the table; a set value that differs
                ' slightly finds no row and falls through to the first row at or above 2.5.
                If sngSerp(intMIGC, 1) = sngDesiredCircuitRatio Then
                    bolTest = True
                    sngCircuitRatio = sngSerp(intMIGC, 1)
                    intNumberOfCircuits = CShort(sngSerp(intMIGC, 3))
                    intTubesLeft = CShort(sngSerp(intMIGC, 7))
                    sngGPM = sngSerp(intMIGC, 4) * intNumberOfBanks
                    sngTubesidePD = sngSerp(intMIGC, 6)

                    sngGlycolVelocity = sngSerp(intMIGC, 5)

                    ' Velocity is rounded to one decimal first, so 2.46 counts as 2.5.
                    If Math.Round(sngGlycolVelocity, 1) >= cstMinFldVel Then
                        strFluidVelocityNotice = "-"
                    Else
                        Select Case strCoilType
                            Case "CW"
                                strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps"
                            Case "HW"
                                strFluidVelocityNotice = "Hot water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps"
                            Case Else
                                ' No message
                        End Select
                    End If

                    Exit For
                End If
            Next intMIGC

            If bolTest = False Then
                For intMIGC = 1 To intGoodCircuits
                    If sngSerp(intMIGC, 5) >= cstMinFldVel Then
                        bolTest = True
                        sngCircuitRatio = sngSerp(intMIGC, 1)
                        intNumberOfCircuits = CShort(sngSerp(intMIGC, 3))
                        intTubesLeft = CShort(sngSerp(intMIGC, 7))
                        sngGPM = sngSerp(intMIGC, 4) * intNumberOfBanks
                        sngTubesidePD = sngSerp(intMIGC, 6)
                        sngDesiredCircuitRatio = sngCircuitRatio

                        sngGlycolVelocity = sngSerp(intMIGC, 5)

                        strFluidVelocityNotice = "-"

                        Exit For
                    End If
                Next intMIGC
            End If

            ' Same fallback as above: the last row, with a low-velocity notice.
            If bolTest = False Then
                sngCircuitRatio = sngSerp(intGoodCircuits, 1)
                intNumberOfCircuits = CShort(sngSerp(intGoodCircuits, 3))
                intTubesLeft = CShort(sngSerp(intGoodCircuits, 7))
                sngGPM = sngSerp(intGoodCircuits, 4) * intNumberOfBanks
                sngTubesidePD = sngSerp(intGoodCircuits, 6)
                sngDesiredCircuitRatio = sngCircuitRatio
                sngGlycolVelocity = sngSerp(intGoodCircuits, 5)
                Select Case strCoilType
                    Case "CW"
                        strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps"
                    Case "HW"
                        strFluidVelocityNotice = "Hot water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps"
                End Select
            End If
        End If

        ' Manual sizing restores the given size and count and clears the changed-sizing flag
        ' before DetermineConnections runs; for a single circuit, DetermineConnections sets the
        ' flag again.
        If strConnectSizingMethod = "Manual" Then
            bolConnectSizingMethodChanged = False
            sngConnectSize = sngGivenConnectSize
            intNumConnections = intGivenNumConnections
        End If

        ' Connections are sized for the chosen per-coil flow, then the flag forces GetQT to rerun
        ' the capacity for the chosen row.
        DetermineConnections(sngGPM / intNumberOfBanks)

        bolChangedFlag = True
        GetQT()

    End Sub

    ''' <summary>
    ''' Searches for a coil that does the duty. Starting from the set rows and FPI, it rates the
    ''' circuit table, lets SelectionTest trim circuits and fin density, and adds rows when no
    ''' option passes. On success, NumRows, FPI, CircuitRatio and the result fields describe the
    ''' selected coil.
    ''' </summary>
    Public Sub Selection(Optional ByVal prinovioDataPath As String = "", Optional ByVal isDataPathRelative As Boolean = False, Optional ByVal isDebug As Boolean = False, Optional ByVal doExcludeRefprop As Boolean = False)

        ' 5/8 tubes may go down to cstMin58FPI, and all others to cstMin38FPI.
        If strTubeDia = "5/8" Then
            intFPImin = cstMin58FPI
        Else
            intFPImin = cstMin38FPI
        End If
        sngDesiredCircuitRatio = 0!
        strSelectionNotice = ""
        bolSelectionError = False

        ' A target is required: either total sensible heat or leaving dry bulb.
        If sngDesiredQs <= 0 And sngDesiredLDB <= 0! Then
            strSelectionNotice = "You must enter Total Sensible Heat (TSH) or Leaving Dry Bulb (LDB) to Select a Heating Coil."
        End If

        If Len(strSelectionNotice) > 0 Then
            bolSelectionError = True
            Exit Sub
        End If

        'Set the fpi to be used by the selection process.
        intMaxFPI = intFPI


' Restart point after rows are added; everything from the physical setup to the circuit table is
' redone for the new row count.
NextRow:
        AssignToPhyClass()

        'Set physical properties
        clsPhysConfig.SetPhysicalProperties()

        'Test for glycol and elevation
        strGlycolNotice = CheckGlycolPercent()

        ' Fill Serp Array with Physical Configurations
        clsPhysConfig.CalcPhysicalCircuits()
        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

        Dim bolTest As Boolean = CalcGoodCircuits()

        If Not bolTest Then
            strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
            bolSelectionError = True
            Exit Sub
        End If

        If bolConfigurationError Then
            Exit Sub
        End If


        If intGoodCircuits > 0 Then
            SelectionTest()

            ' A coil that misses the duty or exceeds the pressure-drop limit gets more rows, and
            ' the starting FPI is restored.
            If Not bolCoilDoesDuty Or bolTooMuchWPD Then
                intRows = intRows + 1
                intFPI = intMaxFPI
                If intRows > 12 Then
                    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                    bolSelectionError = True
                    Exit Sub
                End If
                ' Odd counts above 4 are skipped, so from 4 the sequence is 6, 8, 10, 12, and a
                ' count over 12 ends the search with an error. The limit test comes before the
                ' skip, so 11 still becomes 12.
                Select Case intRows
                    Case 5, 7, 9, 11
                        intRows = intRows + 1
                End Select
                GoTo NextRow
            End If
        Else
            ' No acceptable circuits at this row count, so rows are added the same way.
            intRows = intRows + 1
            intFPI = intMaxFPI
            If intRows > 12 Then
                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                bolSelectionError = True
                Exit Sub
            End If
            Select Case intRows
                Case 5, 7, 9, 11
                    intRows = intRows + 1
            End Select
            GoTo NextRow
        End If

        ' The selected ratio becomes the desired ratio, so a later Rating keeps it.
        strFluidVelocityNotice = "-"
        sngDesiredCircuitRatio = sngCircuitRatio

    End Sub

    ''' <summary>
    ''' Starts at the last row of the circuit table and works backwards. A row whose first rating
    ''' misses the duty ends the test with bolCoilDoesDuty False, and Selection then adds rows.
    ''' While the duty is met, FPI is lowered one step at a time, with the circuit table rebuilt
    ''' each time, and raised back one step when the duty is lost. If pressure drop or velocity is
    ''' too high, FPI is lowered until both pass; failing that, the previous row is tried with the
    ''' starting FPI.
    ''' </summary>
    Private Sub SelectionTest()
        'Ok what am I trying to do here.  After a passing coil has been selected and rated, I want to go backwards until I find 
        'a coil (circuit) that will not do the duty.  Then I want to add 1 to that number.

        Dim intTestCircuit As Short
        Dim bolTest As Boolean

        intTestCircuit = intGoodCircuits

        Do
            If intTestCircuit = 0 Then
                'Did not find any correct circuits
                bolCoilDoesDuty = False
                Exit Do
            End If

            sngCircuitRatio = sngSerp(intTestCircuit, 1)
            intNumberOfCircuits = CShort(sngSerp(intTestCircuit, 3))
            intTubesLeft = CShort(sngSerp(intTestCircuit, 7))
            sngGPM = sngSerp(intTestCircuit, 4) * intNumberOfBanks
            bolChangedFlag = True
            GetQT()
            CoilAcceptanceTest()

            If Not bolCoilDoesDuty Then
                Exit Sub
            End If

            ' This branch always ends the sub: the loop either runs down to intFPImin with the
            ' duty still met, or steps back one fin and sets bolCoilDoesDuty True.
            If Not bolTooMuchWPD And Not bolTooMuchWV Then
                'Reduce the fin count while the coil still does the duty
                Do While intFPI > intFPImin
                    intFPI = intFPI - 1
                    AssignToPhyClass()
                    clsPhysConfig.SetPhysicalProperties()
                    clsPhysConfig.CalcPhysicalCircuits()
                    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                    bolTest = CalcGoodCircuits()
                    If Not bolTest Then
                        strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                        bolSelectionError = True
                        Exit Sub
                    End If
                    ' A lower fin count can change the table, so the index is pulled back if the
                    ' table now has fewer rows.
                    If intGoodCircuits < intTestCircuit Then intTestCircuit = intGoodCircuits
                    sngCircuitRatio = sngSerp(intTestCircuit, 1)
                    intNumberOfCircuits = CShort(sngSerp(intTestCircuit, 3))
                    intTubesLeft = CShort(sngSerp(intTestCircuit, 7))
                    sngGPM = sngSerp(intTestCircuit, 4) * intNumberOfBanks
                    bolChangedFlag = True
                    GetQT()
                    CoilAcceptanceTest()
                    If Not bolCoilDoesDuty Then
                        'Go back to the last fin count that did the duty
                        intFPI = intFPI + 1
                        ' The table is rebuilt for the restored fin count before the same row is
                        ' rated again.
                        AssignToPhyClass()
                        clsPhysConfig.SetPhysicalProperties()
                        clsPhysConfig.CalcPhysicalCircuits()
                        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                        bolTest = CalcGoodCircuits()
                        If Not bolTest Then
                            strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                            bolSelectionError = True
                            Exit Sub
                        End If
                        sngCircuitRatio = sngSerp(intTestCircuit, 1)
                        intNumberOfCircuits = CShort(sngSerp(intTestCircuit, 3))
                        intTubesLeft = CShort(sngSerp(intTestCircuit, 7))
                        sngGPM = sngSerp(intTestCircuit, 4) * intNumberOfBanks
                        bolChangedFlag = True
                        GetQT()
                        bolCoilDoesDuty = True
                        Exit Do
                    End If
                Loop
                If bolCoilDoesDuty Then
                    Exit Sub
                End If
            Else
                'Reduce the fin count until the pressure drop and velocity are acceptable
                Do While intFPI > intFPImin
                    ' Pressure drop or velocity too high: fewer fins are tried until both pass
                    ' while the duty is still met.
                    intFPI = intFPI - 1
                    AssignToPhyClass()
                    clsPhysConfig.SetPhysicalProperties()
                    clsPhysConfig.CalcPhysicalCircuits()
                    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                    bolTest = CalcGoodCircuits()
                    If Not bolTest Then
                        strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                        bolSelectionError = True
                        Exit Sub
                    End If
                    If intGoodCircuits < intTestCircuit Then intTestCircuit = intGoodCircuits
                    sngCircuitRatio = sngSerp(intTestCircuit, 1)
                    intNumberOfCircuits = CShort(sngSerp(intTestCircuit, 3))
                    intTubesLeft = CShort(sngSerp(intTestCircuit, 7))
                    sngGPM = sngSerp(intTestCircuit, 4) * intNumberOfBanks
                    bolChangedFlag = True
                    GetQT()
                    CoilAcceptanceTest()
                    ' Losing the duty here leaves FPI at the failed value; the steps below move to
                    ' the previous row with intMaxFPI.
                    If Not bolCoilDoesDuty Then
                        Exit Do
                    End If
                    ' Once both pass, the same trim-and-step-back as in the first branch
                    ' continues.
                    If Not bolTooMuchWPD And Not bolTooMuchWV Then
                        Do While intFPI > intFPImin
                            intFPI = intFPI - 1
                            AssignToPhyClass()
                            clsPhysConfig.SetPhysicalProperties()
                            clsPhysConfig.CalcPhysicalCircuits()
                            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                            bolTest = CalcGoodCircuits()
                            If Not bolTest Then
                                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                                bolSelectionError = True
                                Exit Sub
                            End If
                            If intGoodCircuits < intTestCircuit Then intTestCircuit = intGoodCircuits
                            sngCircuitRatio = sngSerp(intTestCircuit, 1)
                            intNumberOfCircuits = CShort(sngSerp(intTestCircuit, 3))
                            intTubesLeft = CShort(sngSerp(intTestCircuit, 7))
                            sngGPM = sngSerp(intTestCircuit, 4) * intNumberOfBanks
                            bolChangedFlag = True
                            GetQT()
                            CoilAcceptanceTest()
                            If Not bolCoilDoesDuty Then
                                intFPI = intFPI + 1
                                AssignToPhyClass()
                                clsPhysConfig.SetPhysicalProperties()
                                clsPhysConfig.CalcPhysicalCircuits()
                                intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                                bolTest = CalcGoodCircuits()
                                If Not bolTest Then
                                    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                                    bolSelectionError = True
                                    Exit Sub
                                End If
                                sngCircuitRatio = sngSerp(intTestCircuit, 1)
                                intNumberOfCircuits = CShort(sngSerp(intTestCircuit, 3))
                                intTubesLeft = CShort(sngSerp(intTestCircuit, 7))
                                sngGPM = sngSerp(intTestCircuit, 4) * intNumberOfBanks
                                bolChangedFlag = True
                                GetQT()
                                bolCoilDoesDuty = True
                                Exit Do
                            End If
                        Loop
                        If bolCoilDoesDuty Then
                            Exit Do
                        End If
                    End If
                Loop
            End If

            If bolCoilDoesDuty And Not bolTooMuchWPD And Not bolTooMuchWV Then
                Exit Sub
            End If

            ' Moves to the previous table row; reaching 0 means no row worked.
            intTestCircuit = intTestCircuit - 1
            If intTestCircuit = 0 Then
                'Did not find any correct circuits
                bolCoilDoesDuty = False
                Exit Do
            End If

            sngCircuitRatio = sngSerp(intTestCircuit, 1)
            intNumberOfCircuits = CShort(sngSerp(intTestCircuit, 3))
            intTubesLeft = CShort(sngSerp(intTestCircuit, 7))
            sngGPM = sngSerp(intTestCircuit, 4) * intNumberOfBanks
            bolChangedFlag = True
            ' Each new row starts from the starting fin count and a rebuilt table.
            intFPI = intMaxFPI
            AssignToPhyClass()
            clsPhysConfig.SetPhysicalProperties()
            clsPhysConfig.CalcPhysicalCircuits()
            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
            bolTest = CalcGoodCircuits()
            If Not bolTest Then
                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                bolSelectionError = True
                Exit Do
            End If
        Loop

    End Sub

    ''' <summary>
    ''' The duty fails when the LDB is below the desired value or the total Qt is under 97% of the
    ''' desired Qs (or of the initial heat guess). The pressure drop limit is the desired maximum /
    ''' 0.95; example: 10 gives 10.53. A desired maximum of 0 or less uses a limit of 23.
    ''' </summary>
    Private Sub CoilAcceptanceTest()

        Dim sngMyMaxPD As Single

        If sngDesiredMaxPD <= 0.0! Then
            sngMyMaxPD = 23.0!
        Else
            sngMyMaxPD = CSng(sngDesiredMaxPD / 0.95)
        End If

        ' Both flags are reset on each call, so results never carry over from an earlier circuit
        ' or fin count.
        bolTooMuchWPD = False
        bolCoilDoesDuty = True

        If sngDesiredLDB > 0.0! And sngCalcLDB < sngDesiredLDB Then
            bolCoilDoesDuty = False
        End If

        If sngDesiredQs > 0.0! Then
            If sngCalcTotalQt < sngDesiredQs * 0.97 Then
                bolCoilDoesDuty = False
            End If
        Else
            If sngCalcTotalQt < sngCalcInitialTotalHeatGuess * 0.97 Then
                bolCoilDoesDuty = False
            End If
        End If

        If sngTubesidePD > sngMyMaxPD Then
            bolTooMuchWPD = True
        End If

        ' A velocity status of 2 or more, meaning under 0.5 or over 6, marks too much velocity,
        ' and SelectionTest then tries fewer fins.
        If FluidVelocityStatus() >= 2 Then
            bolTooMuchWV = True
        Else
            bolTooMuchWV = False
        End If

    End Sub

    ''' <summary>
    ''' Runs each range check, which appends a label and a comma to strARIError and bumps
    ''' intErrorNum, then turns the list into a message and returns the certification level. Glycol
    ''' always yields NotCertified, odd tubes yield NotCertified, any other error yields
    ''' OutsideScope, and no errors yield Certified.
    ''' </summary>
    Private Function ValidARIRange() As AhriCertificationLevel

        ' Counter and list start fresh; the lone opening parenthesis marks an empty list.
        intErrorNum = 0
        strARIError = "("

        CheckFHFL()
        CheckFaceVelocity()

        CheckEDB()
        ' Minimum tube surface temp causes an error if temp falls below manufacturer's recommendation
        CheckTubeVelocity()
        CheckFluidTemp()
        CheckFFI()

        CheckReynoldsNumber()
        CheckSmallFHOddTubes()

        'All the checks should be done before calling this.
        CheckMinimumTubeSurfaceTemp()

        ' Finish up error message if it's needed.
        If strARIError <> "(" Then
            ' Example: "(FV, EDB, " becomes "(FV, EDB)".
            strARIError = Left(strARIError, Len(strARIError) - 2) & ")"
        End If

        ' A fin height above the finned length with at most one error gets the shorter message;
        ' since CheckFHFL itself counts one, FH > FL is then the only error.
        If sngFinHeight > sngFinLength And intErrorNum <= 1 Then
            strARIError = strARIError & " falls outside the range of AHRI Certified Coils"
            'Range
        ElseIf strARIError <> "(" Then
            strARIError = strARIError & " falls outside the range of Standard Rating Conditions specified in Table 1 of 'AHRI Standard 410'."
        Else
            strARIError = "-"
        End If


        ' Glycol overrides the message built above with NASNotCertified.
        If intGlycolPercentage > 0 Then
            strARIError = NASNotCertified
            strARICertMessage = ARINotCertified
            Return AhriCertificationLevel.NotCertified
        Else
            ' IndexOf > 0 works because the list always starts with "(", so a found label sits at
            ' index 1 or later; the message is then cut down to the label alone.
            If strARIError.IndexOf("Odd tubes in Circuiting") > 0 Then
                strARIError = "Odd tubes in Circuiting"
                strARICertMessage = ARINotCertified
                Return AhriCertificationLevel.NotCertified
            Else
                If intErrorNum > 0 Then
                    strARICertMessage = ARICompliance
                    Return AhriCertificationLevel.OutsideScope
                Else
                    strARICertMessage = ARICertified
                    Return AhriCertificationLevel.Certified
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Adds the odd-tubes label when the fin height is 30 or less and the chosen circuiting leaves
    ''' tubes; taller coils are not checked.
    ''' </summary>
    Private Sub CheckSmallFHOddTubes()
        'Checks for FH < 30 and Odd Tubes in Circuiting

        If sngFinHeight <= 30 Then

            If intTubesLeft <> 0 Then
                intErrorNum = intErrorNum + 1
                strARIError = strARIError & "Odd tubes in Circuiting, "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entering air must be between 0 and 100, or between −20 and 100 when glycol is present.
    ''' </summary>
    Private Sub CheckEDB()
        'Enforces edb criteria
        Dim sngMinEDB As Single

        Select Case intGlycolPercentage
            Case Is > 0
                sngMinEDB = cstHeatARIminEDBG
            Case Else
                sngMinEDB = cstHeatARIminEDB
        End Select

        If sngEDB < sngMinEDB Or sngEDB > cstHeatARImaxEDB Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "EDB, "
        End If
    End Sub

    ''' <summary>
    ''' Uses the surface temperature from the last GetCapacity; e.g. 31.5 adds "Tube Temp &lt; 32°F,
    ''' ".
    ''' </summary>
    Private Sub CheckMinimumTubeSurfaceTemp()
        ' Check parameter outside defined range and add to selection_notice or rating_notice, whichever is active.

        If tubeWallSurfaceTemp < AriMinTubeWallSurfaceTemp Then
            intErrorNum += 1
            strARIError = strARIError & "Tube Temp < " & AriMinTubeWallSurfaceTemp & "°F, "
        End If

    End Sub

    ''' <summary>
    ''' Any fouling value farther than 0.00001 from 0 counts as an error.
    ''' </summary>
    Private Sub CheckFFI()
        If Abs(ffi - 0.0!) > 0.00001 Then
            intErrorNum += 1
            strARIError = strARIError & "FFI, "
        End If
    End Sub

    ''' <summary>
    ''' Uses the actual face velocity, from CFM before standard conversion; values from 200 to 1500
    ''' pass.
    ''' </summary>
    Private Sub CheckFaceVelocity()
        If sngActFaceVelocity < cstHeatARIminFV Or sngActFaceVelocity > cstHeatARImaxFV Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "FV, "
        End If
    End Sub

    ''' <summary>
    ''' Velocity must be from 0.5 to 8 for water, or from 0.5 to 6 with glycol.
    ''' </summary>
    Private Sub CheckTubeVelocity()
        Dim sngMaxGlycolVelocity As Single

        Select Case intGlycolPercentage
            Case Is > 0
                sngMaxGlycolVelocity = cstHeatARImaxGV
            Case Else
                sngMaxGlycolVelocity = cstHeatARImaxWV
        End Select

        If sngGlycolVelocity < 0.5 Or sngGlycolVelocity > sngMaxGlycolVelocity Then
            intErrorNum += 1
            strARIError = strARIError & "WV, "
        End If
    End Sub

    ''' <summary>
    ''' A value equal to the limit fails: water needs more than 3100, glycol more than 700.
    ''' </summary>
    Private Sub CheckReynoldsNumber()
        Dim sngMinReynoldsNumber As Single

        Select Case intGlycolPercentage
            Case Is > 0
                sngMinReynoldsNumber = cstHeatARIminReynoldsG
            Case Else
                sngMinReynoldsNumber = cstHeatARIminReynolds
        End Select

        If dblReynoldsNum <= sngMinReynoldsNumber Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Reynolds Num, "
        End If
    End Sub

    ''' <summary>
    ''' Water must enter between 120 and 250, glycol between 0 and 200.
    ''' </summary>
    Private Sub CheckFluidTemp()
        Dim sngMinGlycolTemp As Single
        Dim sngMaxGlycolTemp As Single

        Select Case intGlycolPercentage
            Case Is > 0
                sngMinGlycolTemp = cstHeatARIminEGT
                sngMaxGlycolTemp = cstHeatARImaxEGT

            Case Else
                sngMinGlycolTemp = cstHeatARIminEWT
                sngMaxGlycolTemp = cstHeatARImaxEWT

        End Select

        If sngEWT < sngMinGlycolTemp Or sngEWT > sngMaxGlycolTemp Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "EWT, "

        End If

    End Sub

    ''' <summary>
    ''' Adds a Glycol entry whenever the percentage is above 0.
    ''' </summary>
    Private Sub CheckForGlycol()
        'This check makes sure ARI is running AS when glycol is present.
        If intGlycolPercentage > 0 Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Glycol, "
        End If
    End Sub

    ''' <summary>
    ''' Counts as one error, and also selects the shorter message in ValidARIRange.
    ''' </summary>
    Private Sub CheckFHFL()
        'Enforces Finned Length >= Fin Height
        If sngFinHeight > sngFinLength Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "FH > FL, "
        End If
    End Sub

    ''' <summary>
    ''' Reruns the capacity if any input changed, then returns the level from ValidARIRange; the
    ''' message texts are read afterwards through GetARIErrorMessage and GetARICertMessage.
    ''' </summary>
    Public Function GetARICert() As AhriCertificationLevel

        If bolEnableDebug Then
            ' Each Get method opens the debug file with OpenMode.Output, which truncates it, so
            ' only the lines from the last call remain; the file name includes the circuit count.
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        'Collect data and call ARI routine to check
        Dim iReturn As AhriCertificationLevel = ValidARIRange()

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If

        Return iReturn

    End Function

    Public Function GetARIErrorMessage() As String
        GetARIErrorMessage = strARIError
    End Function

    Public Function GetARICertMessage() As String
        GetARICertMessage = strARICertMessage
    End Function

    ''' <summary>
    ''' Total heat for all coils; the recalculate-if-changed pattern here repeats in every Get
    ''' method below.
    ''' </summary>
    Public Function GetQT() As Single

        If bolEnableDebug Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        GetQT = sngCalcTotalQt

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If

    End Function

    ''' <summary>
    ''' Returns the same total as GetQT.
    ''' </summary>
    Public Function GetQs() As Single
        'Deprecated - July 2013
        If bolEnableDebug Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If


        GetQs = sngCalcTotalQt

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If

    End Function

    Public Function GetSCFM() As Single
        If bolEnableDebug Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        ' Per-coil SCFM times the coil count, e.g. 2000 per coil with 2 coils returns 4000.
        GetSCFM = sngSCFM * intNumberOfBanks

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If
    End Function

    Public Function GetFV() As Single

        If bolEnableDebug Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        ' Per-coil actual face velocity, not the standard one.
        GetFV = sngActFaceVelocity

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If
    End Function

    Public Function GetLDB() As Single

        If bolEnableDebug Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        GetLDB = sngCalcLDB

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If
    End Function

    Public Function GetAirPD() As Single
        If bolEnableDebug Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        GetAirPD = sngAirsidePD

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If
    End Function

    Public Function GetFluidPD() As Single
        If bolEnableDebug Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        GetFluidPD = sngTubesidePD

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If
    End Function

    ''' <summary>
    ''' Called repeatedly by CalcGoodCircuits after it sets bolChangedFlag, so each flow guess
    ''' triggers a full capacity run.
    ''' </summary>
    Public Function GetLeavingLiquidTemp() As Single
        'This variable is THE lift temp

        If bolEnableDebug Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        GetLeavingLiquidTemp = sngLWT

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If
    End Function

    Public Function GetGPM() As Single
        If bolEnableDebug Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        ' Total flow for all coils, as set or as chosen by Rating or Selection.
        GetGPM = sngGPM

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If
    End Function

    Public Function GetLeavingLiquidVelocity() As Single
        If bolEnableDebug Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(intNumberOfCircuits.ToString) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        ' Fluid velocity in the tubes from the last capacity run.
        GetLeavingLiquidVelocity = sngGlycolVelocity

        If bolEnableDebug Then
            FileClose(intDebugFileNum)
        End If

    End Function


#Region "Property Statements"

    ''' <summary>
    ''' Every setter in this region raises bolChangedFlag except Elevation, FluidFoulingFactor,
    ''' DesiredLWT, DesiredGPM and DesiredPD, so changing one of those five does not by itself
    ''' trigger a new calculation.
    ''' </summary>
    Public WriteOnly Property EnableDebug() As Boolean
        Set(ByVal Value As Boolean)
            bolEnableDebug = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property ProgramLimits() As Boolean
        Set(ByVal Value As Boolean)
            bolProgramLimits = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property RatingMode() As Boolean
        Set(ByVal Value As Boolean)
            bolRatingMode = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property CoilType() As String
        Set(ByVal Value As String)
            ' Upper-cased on entry; comparisons are case-insensitive anyway under Option Compare
            ' Text.
            strCoilType = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property

    Public Property NumRows() As Short
        Get
            Return intRows
        End Get
        Set(ByVal Value As Short)
            intRows = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property CoilQty() As Short
        Set(ByVal Value As Short)
            intNumberOfBanks = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinH() As Double
        Set(ByVal Value As Double)
            sngFinHeight = CSng(Value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinL() As Double
        Set(ByVal Value As Double)
            sngFinLength = CSng(Value)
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

    Public WriteOnly Property BP() As Single
        Set(ByVal Value As Single)
            sngBPHG = Value
            ' Scales the set value by 14.696/29.921 for Volume: 29.921 gives 14.696, and 25.0
            ' gives about 12.28.
            sngBP = CSng(sngBPHG / 29.921 * 14.696)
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

    Public WriteOnly Property WaterDT() As Single
        Set(ByVal Value As Single)
            sngWaterDT = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property GPM() As Single
        Set(ByVal Value As Single)
            ' Total flow for all coils; CalcGoodCircuits overwrites it while solving when CalcGPM
            ' is on.
            sngGPM = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property GlycolType() As String
        Set(ByVal Value As String)
            strGlycolType = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property GlycolPerc() As Short
        Set(ByVal Value As Short)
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

    Public Property FPI() As Short
        Get
            Return intFPI
        End Get
        Set(ByVal Value As Short)
            intFPI = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property FinThickness() As Double
        Set(ByVal Value As Double)
            sngFinThickness = CSng(Value)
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

    Public Property CircuitRatio() As Single
        Get
            Return sngCircuitRatio
        End Get
        Set(ByVal Value As Single)
            ' Rating and CalcGoodCircuits overwrite this from the circuit table, so a set value
            ' lasts only until the next table scan.
            sngCircuitRatio = Value
            bolChangedFlag = True
        End Set
    End Property

    Public Property DesiredCircuitRatio() As Single
        Get
            Return sngDesiredCircuitRatio
        End Get
        Set(ByVal Value As Single)
            ' When above 0, Rating looks for this exact ratio in the circuit table; Selection
            ' resets it to 0 and later to the chosen ratio.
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
    ''' The getter returns the size last computed by DetermineConnections, while the setter stores
    ''' the size used for manual sizing, so reading it back after a set can give a different value.
    ''' </summary>
    Public Property ConnectSize() As Single
        Get
            Return sngConnectSize
        End Get
        Set(ByVal Value As Single)
            sngGivenConnectSize = Value
            bolChangedFlag = True
        End Set
    End Property

    ''' <summary>
    ''' As with ConnectSize, the getter reports the computed count and the setter supplies the
    ''' manual one.
    ''' </summary>
    Public Property ConnectNum() As Short
        Get
            Return intNumConnections
        End Get
        Set(ByVal Value As Short)
            intGivenNumConnections = Value
            bolChangedFlag = True
        End Set
    End Property

    Public Property ConnMaterialType() As String
        Get
            Return strConnMaterialType
        End Get
        Set(ByVal Value As String)
            ' DetermineConnections overwrites any value set here.
            strConnMaterialType = Value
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
            Return intGoodCircuits
        End Get
    End Property

    Public ReadOnly Property TubesLeft() As Short
        Get
            Return intTubesLeft
        End Get
    End Property

    Public ReadOnly Property SpecificVolume() As Single
        Get
            Return sngVolume
        End Get
    End Property

    Public ReadOnly Property CircuitingInfo() As Single(,)

        Get
            If sngSerp Is Nothing Then Return Nothing
            ' Returns a copy, so callers cannot change the table the engine works from; returns
            ' Nothing before any circuit table exists.
            Return CType(sngSerp.Clone(), Single(,))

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

    Public ReadOnly Property ConnectSizingMethodChanged() As Boolean
        Get
            Return Me.bolConnectSizingMethodChanged
        End Get
    End Property

    Public WriteOnly Property Elevation() As Short
        Set(ByVal Value As Short)
            ' Does not raise bolChangedFlag.
            intElevation = Value
        End Set
    End Property

    Public ReadOnly Property ValidCircuitNotice() As String
        Get
            Return strValidCircuitNotice
        End Get
    End Property

    Public ReadOnly Property GlycolNotice() As String
        Get
            Return strGlycolNotice
        End Get
    End Property

    Public ReadOnly Property FluidVelocityNotice() As String
        Get
            Return strFluidVelocityNotice
        End Get
    End Property

    Public ReadOnly Property SelectionNotice() As String
        Get
            Return strSelectionNotice
        End Get
    End Property

    ''' <summary>
    ''' The label depends only on the tube diameter string; unknown sizes give NA.
    ''' </summary>
    Public ReadOnly Property FinConfiguration() As String
        ' See ARI Certificate for designation
        Get
            ' Fin configuration depends on tube diameter
            Select Case strTubeDia
                Case "1/2"
                    Return "Sine Wave with Rippled Edge"
                Case "5/8"
                    Return "Corrugated, Waffle with Straight Edge"
                Case "1-1/8"
                    Return "Corrugated, Waffle with Straight Edge"
                Case Else
                    Return "NA"
            End Select
        End Get
    End Property

    Public ReadOnly Property TubeConstruction() As String
        ' See ARI Certificate for designation
        Get
            Select Case strTubeDia
                Case "1/2", "5/8"
                    Return "Smooth"
                Case Else
                    Return "NA"
            End Select
        End Get

    End Property

    Public ReadOnly Property TubeSpacing() As String

        Get
            ' See ARI Certificate for designation
            Select Case strTubeDia
                Case "1/2"
                    ' CStr uses XElement's string conversion, which yields the element's text, so
                    ' the result is the spacing text itself, e.g. 1.25" x 1.083", not XML markup.
                    Dim X_Element = New XElement("String")
                    X_Element.Add("1.25"" x 1.083""")
                    Return CStr(X_Element)

                Case "5/8"
                    Dim X_Element = New XElement("string")
                    X_Element.Add("1.5"" x 1.299""")
                    Return CStr(X_Element)

                Case "1-1/8"
                    Dim X_Element = New XElement("String")
                    X_Element.Add("3.0"" x 1 row")
                    Return CStr(X_Element)
                Case Else
                    Return "NA"
            End Select
        End Get

    End Property

    Public WriteOnly Property FluidFoulingFactor() As Single
        Set(ByVal Value As Single)
            ' Does not raise bolChangedFlag, so a new fouling value affects results only after
            ' another input changes or Rating or Selection sets the flag.
            ffi = Value
        End Set
    End Property

    Public WriteOnly Property DesiredLWT() As Single
        Set(ByVal Value As Single)
            sngDesiredLWT = Value
        End Set
    End Property

    Public WriteOnly Property DesiredGPM() As Single
        Set(ByVal Value As Single)
            sngDesiredGPM = Value
        End Set
    End Property

    Public WriteOnly Property DesiredPD() As Single
        Set(ByVal Value As Single)
            sngDesiredPD = Value
        End Set
    End Property

    Public ReadOnly Property OutACFM() As Double
        Get
            Return dblOutACFM
        End Get
    End Property

    Public ReadOnly Property OutAPD() As Double
        Get
            Return dblOutAPD
        End Get
    End Property

    Public ReadOnly Property OutFaceVelocity() As Double
        Get
            Return dblOutFaceVelocity
        End Get
    End Property

    Public ReadOnly Property OutFluidPD() As Double
        Get
            Return dblOutFluidPD
        End Get
    End Property

    Public ReadOnly Property OutFluidVelocity() As Double
        Get
            Return dblOutFluidVelocity
        End Get
    End Property

    Public ReadOnly Property OutFPI() As Integer
        Get
            Return intOutFPI
        End Get
    End Property

    Public ReadOnly Property OutGPM() As Double
        Get
            Return dblOutGPM
        End Get
    End Property

    Public ReadOnly Property OutLDB() As Double
        Get
            Return dblOutLDB
        End Get
    End Property

    Public ReadOnly Property OutLWB() As Double
        Get
            Return dblOutLWB
        End Get
    End Property

    Public ReadOnly Property OutLWT() As Double
        Get
            Return dblOutLWT
        End Get
    End Property

    Public ReadOnly Property OutQS() As Double
        Get
            Return dblOutQS
        End Get
    End Property

    Public ReadOnly Property OutQT() As Double
        Get
            Return dblOutQT
        End Get
    End Property

    Public ReadOnly Property OutReturnConn() As String
        Get
            Return strOutReturnConn
        End Get
    End Property

    Public ReadOnly Property OutRows() As Integer
        Get
            Return intOutRows
        End Get
    End Property

    Public ReadOnly Property OutSCFM() As Double
        Get
            Return dblOutSCFM
        End Get
    End Property


    Public ReadOnly Property OutSupplyConn() As String
        Get
            Return strOutSupplyConn
        End Get
    End Property


#End Region

End Class
