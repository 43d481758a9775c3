' Models a chilled-water or glycol cooling coil, either rating a given coil or searching rows,
' fins per inch and circuiting for one that meets a duty. Callers set inputs through properties
' that raise bolChangedFlag, and the Get functions rerun SetSCFM and GetCapacity only while that
' flag is set. Rating and Selection rebuild the physical configuration, let CalcGoodCircuits fill
' sngSerp with workable circuitings, pick one and solve capacity. GetCapacity runs a secant search
' over GetTotalExternalArea until the area a heat load needs equals the coil's real area. Nearly
' every method reads and writes shared fields, so call order matters, and Option Compare Text
' makes string comparisons case-insensitive.
Option Compare Text

Public Class CWCoil

 Private sngDesiredGPM As Single, sngDesiredLWT As Single, sngDesiredPD As Single
 Private intOutRows As Integer, intOutFPI As Integer
 Private dblOutSCFM As Double, dblOutACFM As Double, dblOutRows As Double, dblOutFPI As Double, dblOutFluidVelocity As Double, dblOutQT As Double, dblOutQS As Double, dblOutLDB As Double, dblOutLWB As Double, dblOutGPM As Double, dblOutLWT As Double, dblOutFaceVelocity As Double, dblOutFluidPD As Double, dblOutAPD As Double
 Private strOutSupplyConn As String, strOutReturnConn As String
 ''' <summary>
 ''' One GlycolProp instance serves all four Glycol* lookups. Each lookup rewrites PercentGlycol and
 ''' GlycolTemperature before reading, so no lookup depends on what a previous one set.
 ''' </summary>
 Private GlyP As New GlycolProp()
 Private AirPDrop As New AirPD()
 Private FluidPDrop As New FluidPD()
 ''' <summary>
 ''' Both helpers are replaced with new instances at the start of every CalculateConstantStuff, so
 ''' values put on them elsewhere last only until the next capacity run.
 ''' </summary>
 Private clsRadRaw As New RaDRaW
 Private clsPhysConfig As New PhysicalConfig

 ''' <summary>
 ''' Dirty flag for the cached results. Almost every setter raises it, the public Get functions
 ''' recompute while it is set, and GetCapacity clears it only at its normal end, so an early exit
 ''' leaves it set. CalcGoodCircuits and the selection routines raise it by hand before each
 ''' evaluation to force a fresh run.
 ''' </summary>
 Private bolChangedFlag As Boolean
 Private bolRatingMode As Boolean
 Private bolProgramLimits As Boolean
 Private bolSelectionError As Boolean
 Private bolCalcSCFM As Boolean, bolCalcGPM As Boolean
 Private bConnectSizingMethodChanged As Boolean
 Private bolConfigurationError As Boolean
 Private bolEnableDebug As Boolean
 Private bolCoilDoesDuty As Boolean
 Private bolTooMuchWPD As Boolean, bolTooMuchWV As Boolean
 ''' <summary>
 ''' Set by GetTotalExternalArea on each call and read right afterwards. bolCapTooHigh marks a heat
 ''' load the air or fluid cannot carry, and bolFullyDry and bolFullyWet say which sections the last
 ''' evaluated load produced.
 ''' </summary>
 Private bolFullyWet As Boolean, bolCapTooHigh As Boolean, bolFullyDry As Boolean
 Private bolProblemInReduceCap As Boolean

 ''' <summary>
 ''' intGoodCircuits counts the filled rows of sngSerp. intTubesLeft is column 7 of the circuiting
 ''' in use; when it is non-zero on fins 30 or less high, CheckSmallFHOddTubes fails.
 ''' </summary>
 Private intGoodCircuits As Short, intTubesLeft As Short
 Private intNumberOfCircuits As Short, intGoodPhysicalCircuits As Short
 Private intRows As Short, intNumberOfBanks As Short, intFPI As Short
 Private intNumConnections As Short, intGlycolPercentage As Short
 Private intGivenNumConnections As Short, intFPImin As Short, intMaxFPI As Short
 Private intElevation As Short
 Private intErrorNum As Short

 Private dblMeanGT As Double, dblEnteringAirEnth As Double, dblLeavingAirEnth As Double
 Private dblSatEnthAtDewPoint As Double, dblAirEnthalpyBoun As Double
 Private dblDryCoilArea As Double, dblTotalCrossSectionalArea As Double, dblWetCoilArea As Double
 Private dblRmD As Double, dblRaD As Double
 Private dblRaW As Double, dblRmW As Double
 Private dblReynoldsNum As Double

 ''' <summary>
 ''' sngBP is BP's value scaled by 14.696/29.921. sngCFMProvided is the whole airflow, while sngCFM
 ''' and sngSCFM are per bank after SetSCFM divides by intNumberOfBanks.
 ''' </summary>
 Private sngBPHG As Single, sngBP As Single, sngCFMProvided As Single, sngCFM As Single, sngSCFM As Single, sngAirMassFlow As Single, sngEWB As Single, sngEDB As Single
 Private sngEWT As Single, sngLWT As Single, sngGPM As Single, sngWaterDT As Single
 Private sngFinHeight As Single, sngFinLength As Single, sngStdFaceVelocity As Single
 Private sngFaceArea As Single, sngActFaceVelocity As Single
 Private sngFinThickness As Single
 Private sngTubeWallThickness As Single, sngConnectSize As Single
 Private sngCircuitRatio As Single, sngDesiredCircuitRatio As Single, sngGivenConnectSize As Single
 Private strConnMaterialType As String

 ''' <summary>
 ''' Table of circuitings that passed the velocity test, filled from row 1 by CalcGoodCircuits; row
 ''' and column 0 are unused. Column 1 is the circuit ratio, 2 and 7 are copied from the physical
 ''' table, 3 is the number of circuits, 4 per-bank GPM, 5 fluid velocity and 6 tube-side pressure
 ''' drop. The first row whose column 1 is zero or below ends the list.
 ''' </summary>
 Private sngSerp(,) As Single

 ''' <summary>
 ''' The sngCalc* heats are for one bank. The matching *Total* values multiply them by
 ''' intNumberOfBanks and are what the public getters return.
 ''' </summary>
 Private sngCalcQs As Single, sngCalcTotalQs As Single, sngDesiredQs As Single
 Private sngCalcQt As Single, sngCalcTotalQt As Single, sngDesiredQt As Single
 Private sngCalcInitialTotalHeatGuess As Single
 Private sngDesiredLWB As Single, sngDesiredLDB As Single
 Private sngCalcLDB As Single, sngCalcLWB As Single, sngEnteringAirDewPoint As Single
 Private sngGlycolVelocity As Single, sngTotalGlycolFlowRate As Single, sngWetPortion As Single
 Private sngTotalExternalArea As Single, sngTubesidePD As Single, sngAirsidePD As Single, sngDesiredMaxPD As Single
 Private strGlycolType As String, strCoilType As String, strFinMaterial As String, strTubeDia As String, strFinType As String, strTubeEnhancement As String
 Private strHand As String, strManufacturer As String, strCompany As String
 Private strGlycolNotice As String, strFluidVelocityNotice As String, strValidCircuitNotice As String, strSelectionNotice As String
 Private strConnectSizingMethod As String
 Private strARIError As String, strARICertMessage As String, strConfigurationErrorDescription As String
 ''' <summary>
 ''' Fouling term added to the tube-side resistance in GetTotalExternalArea. Any value further than
 ''' 0.00001 from zero fails CheckFFI.
 ''' </summary>
 Private ffi As Single
 ''' <summary>
 ''' finSurfaceTemp has no declared type, so it is an Object that stays Nothing until
 ''' GetTotalExternalArea first stores a surface temperature. CheckFinSurfaceTemp and
 ''' FinSurfaceTemperature rely on that.
 ''' </summary>
 Private tubeWallSurfaceTemp As Single, finSurfaceTemp

 ''' <summary>
 ''' Used with two meanings. Rating treats it as the velocity floor when it picks a circuiting and
 ''' writes the velocity notice, and DetermineConnections treats it as the smallest automatic
 ''' connection size for 5/8 tubes.
 ''' </summary>
 Private Const cstMinFldVel As Double = 2.5

 ''' <summary>
 ''' Limits read by the certification checks. Each check picks the glycol or the water limit by
 ''' whether intGlycolPercentage is above zero.
 ''' </summary>
 Private Const cstCoolARIminFV As Short = 200
 Private Const cstCoolARImaxFV As Short = 800
 Private Const cstCoolARIminEDB As Short = 65
 Private Const cstCoolARImaxEDB As Short = 100
 Private Const cstCoolARIminEWB As Short = 60
 Private Const cstCoolARImaxEWB As Short = 85
 Private Const cstCoolARImaxEWBG As Short = 80
 Private Const cstCoolARIminWV As Short = 1
 Private Const cstCoolARImaxWV As Short = 8
 Private Const cstCoolARImaxGV As Short = 6
 Private Const cstCoolARIminEWT As Short = 35
 Private Const cstCoolARImaxEWT As Short = 65
 Private Const cstCoolARIminEGT As Short = 0
 Private Const cstCoolARImaxEGT As Short = 90
 Private Const cstCoolARIminReynoldsG As Short = 700
 Private Const cstCoolARIminReynolds As Short = 3100
 Private Const AriMinFinSurfaceTemp As Single = 32

 Private Const cstCoolminEWB As Short = 45
 Private Const cstCoolmaxEWB As Short = 100
 Private Const cstCoolminWV As Double = 0.5
 Private Const cstCoolmaxWV As Short = 6
 Private Const cstCoolmaxGV As Short = 6
 ''' <summary>
 ''' Selection lowers intFPI no further than these: 6 for 5/8 tubes and 8 for every other diameter.
 ''' </summary>
 Private Const cstMin38FPI As Short = 8
 Private Const cstMin12FPI As Short = 8
 Private Const cstMin58FPI As Short = 6
 Private Const cstMin118FPI As Short = 6

 ''' <summary>
 ''' Two curve-fit sets for SaturationPressure: C1 to C7 serve temperatures below 32 °F and C8 to
 ''' C13 the rest. CalcInitialTotalHeatGuess also borrows C13.
 ''' </summary>
 Const SaturationPressure_C1 As Double = -10214.16462
 Const SaturationPressure_C2 As Double = -4.89350301
 Const SaturationPressure_C3 As Double = -0.00537657944
 Const SaturationPressure_C4 As Double = 1.92023769 / 10 ^ 7
 Const SaturationPressure_C5 As Double = 3.55758316 / 10 ^ 10
 Const SaturationPressure_C6 As Double = -9.03446883 / 10 ^ 14
 Const SaturationPressure_C7 As Double = 4.1635019
 Const SaturationPressure_C8 As Double = -10440.39708
 Const SaturationPressure_C9 As Double = -11.2946496
 Const SaturationPressure_C10 As Double = -0.027022355
 Const SaturationPressure_C11 As Double = 1.289036 / 10 ^ 5
 Const SaturationPressure_C12 As Double = -2.478068 / 10 ^ 9
 Const SaturationPressure_C13 As Double = 6.5459673

 ''' <summary>
 ''' ValidARIRange stores one of these texts in strARICertMessage, and for glycol it stores
 ''' NASNotCertified in strARIError. The choice depends on the error count and on the glycol and
 ''' odd-tube checks.
 ''' </summary>
 Const ARICertified As String = "Certified in accordance with the AHRI Forced-Circulation Air-Cooling and Air-Heating Coils Certification Program which is based on AHRI Standard 410 within the Range of Standard Rating Conditions listed in Table 1 of the Standard.  Certified units may be found in the AHRI Directory at www.ahridirectory.org."
 Const ARICompliance As String = "Coil is outside the scope of AHRI Standard 410."
 Const ARINotCertified As String = "Coil is NOT certified by AHRI"
 Const NASNotCertified As String = "Coil is outside the scope of AHRI Standard 410. The calculations used to predict coil performance are the same as those used for coils within the scope of AHRI Standard 410."

 ''' <summary>
 ''' Copies the current coil geometry and options into clsPhysConfig. Callers follow it with
 ''' SetPhysicalProperties and CalcPhysicalCircuits, so the circuiting table reflects the latest
 ''' rows and FPI.
 ''' </summary>
 Private Sub AssignToPhyClass()
  '  This is the new call to set up the physical information for all
  '  the calculations in all processes.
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

 ''' <summary>
 ''' Specific heat of the fluid at a temperature. All four Glycol* functions share one branch rule:
 ''' a strGlycolType of PROPYLENE, in any case, uses the propylene curves, and every other value,
 ''' WATER included, uses the ethylene curves at intGlycolPercentage. The ByRef argument is only
 ''' read.
 ''' </summary>
 Private Function GlycolSpecificHeat(ByRef GlycolTemperature As Double) As Double
  GlyP.PercentGlycol = intGlycolPercentage
  GlyP.GlycolTemperature = GlycolTemperature
  Select Case strGlycolType
   Case "PROPYLENE"
    Return GlyP.GetPropSpecificHeat
   Case Else 'ethylene
    Return GlyP.GetEthSpecificHeat
  End Select
 End Function

 ''' <summary>
 ''' Specific gravity by the same branch rule as GlycolSpecificHeat. Every caller divides the result
 ''' by 62.4 before using it.
 ''' </summary>
 Private Function GlycolSpecificGravity(ByRef GlycolTemperature As Double) As Double
  GlyP.PercentGlycol = intGlycolPercentage
  GlyP.GlycolTemperature = GlycolTemperature
  Select Case strGlycolType
   Case "PROPYLENE"
    Return GlyP.GetPropSpecificGravity
   Case Else 'ethylene
    Return GlyP.GetEthSpecificGravity
  End Select
 End Function

 ''' <summary>
 ''' Thermal conductivity, used only in the glycol tube-side coefficient inside
 ''' GetTotalExternalArea.
 ''' </summary>
 Private Function GlycolThermalConductivity(ByRef GlycolTemperature As Double) As Double
  GlyP.PercentGlycol = intGlycolPercentage
  GlyP.GlycolTemperature = GlycolTemperature
  Select Case strGlycolType
   Case "PROPYLENE"
    Return GlyP.GetPropThermalConductivity
   Case Else 'ethylene
    Return GlyP.GetEthThermalConductivity
  End Select
 End Function

 ''' <summary>
 ''' Viscosity. GetTotalExternalArea and CalcGoodCircuits divide it by 224500 times the gravity
 ''' ratio to get the divisor of the Reynolds number.
 ''' </summary>
 Private Function GlycolViscosity(ByRef GlycolTemperature As Double) As Double
  GlyP.PercentGlycol = intGlycolPercentage
  GlyP.GlycolTemperature = GlycolTemperature
  Select Case strGlycolType
   Case "PROPYLENE"
    Return GlyP.GetPropViscosity
   Case Else 'ethylene
    Return GlyP.GetEthViscosity
  End Select
 End Function

 ''' <summary>
 ''' Fixed-point loop: the mean fluid temperature needs Cp, and Cp depends on that temperature. It
 ''' starts from Cp = 1 and stops once Cp changes by less than 0.005, or once the mean passes EDB
 ''' (a capacity the flow cannot carry, which the caller then finds too high; past the Cp curves'
 ''' range the loop has no fixed point). sngTotalGlycolFlowRate must
 ''' be set before the call. For example, 120000 Btu/h with a flow rate of 12000 and Cp 1 puts the
 ''' mean 5 °F above EWT.
 ''' </summary>
 Private Sub SetMeanGlycolTemp(ByRef qtValue As Double)
  Dim CpFirstGuess As Double, CpSecondGuess As Double
  CpFirstGuess = 1
  Do
   CpSecondGuess = CpFirstGuess
   dblMeanGT = sngEWT + (qtValue / (2 * sngTotalGlycolFlowRate * CpSecondGuess))
   CpFirstGuess = GlycolSpecificHeat(dblMeanGT)
  Loop Until Math.Abs(CpSecondGuess - CpFirstGuess) < 0.005 Or dblMeanGT > sngEDB
 End Sub

 ''' <summary>
 ''' Returns a freeze-protection notice, or "-" when none applies. A CW coil below 32 °F entering
 ''' fluid, or an HW coil below 32 °F entering air, gets a cubic estimate of the least glycol
 ''' percentage, and a lower intGlycolPercentage yields the message. Coil types other than CW and HW
 ''' always return "-".
 ''' </summary>
 Private Function CheckGlycolPercent() As String
  CheckGlycolPercent = "-"
  Dim LeastPercgp As Single
  If ((strCoilType = "CW") And (sngEWT < AriMinFinSurfaceTemp)) Then
   Select Case Trim(strGlycolType)
    ' Example: propylene at EWT 20 needs 35.882 - 14.882 - 3.322 - 0.284, about 17.4, so a 15 %
    ' mixture gets the notice reading 17.4%. Glycol types other than the two named get 0 and never
    ' trigger it.
    Case "PROPYLENE" : LeastPercgp = 35.882 - 0.74411 * sngEWT - 0.0083052 * sngEWT ^ 2 - 0.000035542 * sngEWT ^ 3
    Case "ETHYLENE" : LeastPercgp = 31.124 - 0.75084 * sngEWT - 0.0059516 * sngEWT ^ 2 - 0.000013168 * sngEWT ^ 3
    Case Else : LeastPercgp = 0
   End Select
   If ((intGlycolPercentage) < LeastPercgp) Then
    CheckGlycolPercent = "Current entering fluid temperature requires a " & String.Format("{0:##.#}%", LeastPercgp) & " glycol mixture to prevent freezing."
   End If
  ElseIf ((strCoilType = "HW") And (sngEDB < AriMinFinSurfaceTemp)) Then

   Select Case Trim(strGlycolType)
    Case "PROPYLENE" : LeastPercgp = 35.882 - 0.74411 * sngEDB - 0.0083052 * sngEDB ^ 2 - 0.000035542 * sngEDB ^ 3
    Case "ETHYLENE" : LeastPercgp = 31.124 - 0.75084 * sngEDB - 0.0059516 * sngEDB ^ 2 - 0.000013168 * sngEDB ^ 3
    Case Else : LeastPercgp = 0
   End Select

   ' WATER gets a fixed message whatever intGlycolPercentage holds. Other types compare the
   ' percentage with the estimate.
   If Trim(strGlycolType) = "WATER" Then
    CheckGlycolPercent = "A water - glycol mixture is required to protect coil if fluid flow is interrupted at the specified EDB."
   Else
    If (intGlycolPercentage) < LeastPercgp Then
     CheckGlycolPercent = "A " & String.Format("{0:##.#}%", LeastPercgp) & " glycol mixture is required to protect coil if fluid flow is interrupted at the specified EDB."
    End If
   End If
  End If
 End Function

 ''' <summary>
 ''' Grades sngGlycolVelocity: 2 below 0.5 fps, 4 above 6 fps, 1 from 0.5 up to but not including 1
 ''' fps, and otherwise 0, the default Short. CalcGoodCircuits keeps circuitings scoring below 2,
 ''' and CoilAcceptanceTest sets bolTooMuchWV at 2 or more. For example, 0.8 fps scores 1 and is
 ''' kept, while 7 fps scores 4 and is rejected.
 ''' </summary>
 Private Function FluidVelocityStatus() As Short
  If (intGlycolPercentage > 0) Then
   If (sngGlycolVelocity < 0.5) Then
    FluidVelocityStatus = 2
   ElseIf sngGlycolVelocity > 6 Then
    FluidVelocityStatus = 4
   ElseIf sngGlycolVelocity < 1 Or sngGlycolVelocity > 6 Then
    FluidVelocityStatus = 1
   End If
  Else
   If sngGlycolVelocity < 0.5 Then
    FluidVelocityStatus = 2
   ElseIf sngGlycolVelocity > 6 Then
    FluidVelocityStatus = 4
   ElseIf sngGlycolVelocity < 1 Or sngGlycolVelocity > 8 Then
    FluidVelocityStatus = 1
   End If
  End If
 End Function

 ''' <summary>
 ''' Regression estimate of one bank's total capacity in thousands of Btu/h, floored at 15.25 when
 ''' the fit gives 15 or less. Example: 4 rows, EDB 80, face velocity 500, EWT 45 and EWB 67 give
 ''' 15.83 per square foot. Times a 12 sq ft face that is about 190, so GetCapacity starts at
 ''' 190000.
 ''' </summary>
 Private Function GetRatingCapFirstGuess() As Double
  Dim holdit As Double
  holdit = (3.09 * intRows + 0.3042 * sngEDB + 0.01928 * sngStdFaceVelocity - 0.7413 * sngEWT + 0.6844 * sngEWB - 43) * sngFaceArea
  If holdit > 15 Then
   GetRatingCapFirstGuess = holdit
  Else
   GetRatingCapFirstGuess = 15.25
  End If
  ' Checks the guess against the air. If it would take the leaving enthalpy below 10, the guess is
  ' cut to exactly what the air gives between its entering enthalpy and 10. dblLeavingAirEnth is
  ' left set as a side effect.
  dblLeavingAirEnth = dblEnteringAirEnth - (GetRatingCapFirstGuess * 1000 / sngAirMassFlow)
  If dblLeavingAirEnth < 10 Then
   dblLeavingAirEnth = 10
   GetRatingCapFirstGuess = (sngAirMassFlow * (dblEnteringAirEnth - dblLeavingAirEnth)) / 1000
  End If
 End Function

 ''' <summary>
 ''' Prepares the values that stay fixed during one capacity solve: face area, tube cross-section,
 ''' face velocities, entering-air enthalpy and dew point, the clsRadRaw values and the air mass
 ''' flow. A configuration error from clsRadRaw stops it before dblRmD and the mass flow are set,
 ''' and GetCapacity then exits.
 ''' </summary>
 Private Sub CalculateConstantStuff()
  Dim Temp As Single, StdVolFlow As Single
  clsRadRaw = New RaDRaW
  clsPhysConfig = New PhysicalConfig
  ' Converts fin dimensions in inches to square feet: 48 by 36 gives 12.
  sngFaceArea = (sngFinLength * sngFinHeight) / 144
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
  ' Fluid flow area over all circuits, scaled from the inside tube diameter squared. TubeID 0.5
  ' with 10 circuits gives 0.00545 × 0.25 × 10 ≈ 0.0136.
  dblTotalCrossSectionalArea = 0.00545 * (clsPhysConfig.TubeID ^ 2 * intNumberOfCircuits)
  ' Standard and actual face velocities: 6000 SCFM on 12 sq ft is 500. The standard one feeds
  ' clsRadRaw and AirPD, and the actual one feeds the FV certification check.
  sngStdFaceVelocity = sngSCFM / sngFaceArea
  sngActFaceVelocity = sngCFM / sngFaceArea
  ' Entering-air enthalpy, dew point and the saturated enthalpy at that dew point are the fixed
  ' air-side references for the wet/dry split in GetTotalExternalArea.
  dblEnteringAirEnth = Enthalpy(sngBP, sngEDB, sngEWB)
  sngEnteringAirDewPoint = CSng(DewPoint(sngBP, sngEDB, sngEWB))
  dblSatEnthAtDewPoint = Enthalpy(sngBP, sngEnteringAirDewPoint, sngEnteringAirDewPoint)
  With clsRadRaw
   .CoilType = strCoilType
   .FinType = strFinType
   .TubeDia = strTubeDia
   .FPI = intFPI
   .Rows = intRows
   .FaceVelocity = sngStdFaceVelocity
  End With
  dblRaD = clsRadRaw.RaD
  dblRaW = clsRadRaw.RaW
  bolConfigurationError = False
  If clsRadRaw.ConfigurationError Then
   strConfigurationErrorDescription = clsRadRaw.ConfigurationErrorDescription
   bolConfigurationError = clsRadRaw.ConfigurationError
  Else
   ' Fin-side value for the dry coil, taken from clsPhysConfig at the reciprocal of dblRaD.
   dblRmD = clsPhysConfig.GetRm(1 / dblRaD)
   Temp = CSng(Volume(sngBP, sngEDB, sngEWB))
   StdVolFlow = 13.353531
   ' Air mass flow per hour. With CalcSCFM the computed volume of the entering air is the divisor;
   ' otherwise the fixed 13.353531 is. Example: 5000 CFM with a volume of 13.9 gives 5000 × 60 /
   ' 13.9 ≈ 21583.
   If bolCalcSCFM = True Then
    sngAirMassFlow = (sngCFM * 60) / Temp
   Else
    sngAirMassFlow = (sngCFM * 60) / StdVolFlow
   End If
  End If
 End Sub

 ''' <summary>
 ''' Returns the external surface one bank needs to carry qtValue Btu/h, so GetCapacity can search
 ''' for the load whose need equals the real area. Along the way it sets the mean fluid temperature,
 ''' fluid properties, velocity, Reynolds number and leaving fluid temperature. It then splits the
 ''' coil into a dry part, sized by log-mean temperature difference, and a wet part, sized by
 ''' log-mean enthalpy difference, and adds their areas. A load the air or fluid cannot carry sets
 ''' bolCapTooHigh and leaves the result at 0.
 ''' </summary>
 Private Function GetTotalExternalArea(ByRef qtValue As Single) As Double
  Dim dblPropGlycolSpecHeat As Double, dblDenSG As Double, dblThermConduct As Double, glycoViscosity As Double, newAreaConstant As Double, velocityOfWater As Double, LentfThickness As Single
  Dim kp As Single, inBoundTubeSideCoef As Double, AirOut As Double, qfraction As Double, KDA As Double, TotalA As Double, KppreciseDA As Single, STEMP As Single, LTEMP As Single, myReynoldsExperi As Double, plessQs As Double, newUo As Double, SfcTf As Single, SfcTemp As Single
  Dim TotalRmw As Double, EnterFinTemp As Single, EnterEnthS As Double, AwetSect As Double, LDBSens As Double, LDBGeoms As Double, DryLDBGeoms As Single, AdrySect As Double
  Dim StartingGuessinSensibleTemp As Double, LeavingHx2InsideSurface As Double

  Try
   bolCapTooHigh = False ' check here of the reynolds number drops below 2100, then fudge it to 2100.  It will give a HTcoefficient that is too high, but at least you will get
   'a calculation value.  This was done to control the reynolds valu of 1556 which gave a negative number in the natural log in the ticoeffdetermine routine

   'qtvalue at the start of the routine is in btu/hr
   dblLeavingAirEnth = dblEnteringAirEnth - (qtValue / sngAirMassFlow)

   ' A leaving enthalpy at or below zero means the air cannot give up this much heat.
   If dblLeavingAirEnth <= 0 Then bolCapTooHigh = True : Exit Try
   ' This first flow-rate figure, 500 per GPM of one bank, is used only by the mean-temperature
   ' loop. It is recomputed with the density ratio below.
   sngTotalGlycolFlowRate = sngGPM / intNumberOfBanks * 500
   SetMeanGlycolTemp(qtValue)

   'glycol properties are based upon the Mean Glycol Temp, 'units of mean glycol temp are in F, other dimensional units are #/cu ft
   dblPropGlycolSpecHeat = GlycolSpecificHeat(dblMeanGT)
   dblDenSG = GlycolSpecificGravity(dblMeanGT) / 62.4
   dblThermConduct = GlycolThermalConductivity(dblMeanGT)
   glycoViscosity = GlycolViscosity(dblMeanGT)
   newAreaConstant = glycoViscosity / (224500 * dblDenSG) 'need to check the constant in this equation
   ' Velocity comes from the density-corrected flow divided by the total circuit cross-section and
   ' then by 224500 times the gravity ratio. Reynolds number divides velocity times TubeID by 12
   ' times the viscosity ratio.
   sngTotalGlycolFlowRate = CSng(sngGPM / intNumberOfBanks * (dblDenSG * 500))
   velocityOfWater = sngTotalGlycolFlowRate / dblTotalCrossSectionalArea 'area is in sq ft
   sngGlycolVelocity = CSng(velocityOfWater / (224500 * dblDenSG))
   dblReynoldsNum = (sngGlycolVelocity * clsPhysConfig.TubeID) / (12 * newAreaConstant)
   kp = 1
   ' Length over tube diameter picks the Reynolds correction band below. For example, 48 over 0.43
   ' gives about 111.6.
   LentfThickness = sngFinLength / clsPhysConfig.TubeID 'L/D
   ' Up to Re 10000, a correction factor is blended linearly between the quartic fits at the two
   ' edges of the L/D band; above 10000 the factor is 1. A Re below 2100 is raised to 2100 only
   ' for these fits and then restored, so HTFactorG still sees the real value.
   If dblReynoldsNum <= 10000 Then
    myReynoldsExperi = dblReynoldsNum
    If dblReynoldsNum <= 2100 Then
     dblReynoldsNum = 2100
    End If

    If LentfThickness < 25 Then
     KppreciseDA = 1.712401 - 0.0003312894 * dblReynoldsNum + 0.00000006281569 * dblReynoldsNum ^ 2 - 0.000000000005414633 * dblReynoldsNum ^ 3 + 0.0000000000000001733872 * dblReynoldsNum ^ 4
    ElseIf LentfThickness >= 25 And LentfThickness < 50 Then
     STEMP = 1.712401 - 0.0003312894 * dblReynoldsNum + 0.00000006281569 * dblReynoldsNum ^ 2 - 0.000000000005414633 * dblReynoldsNum ^ 3 + 0.0000000000000001733872 * dblReynoldsNum ^ 4
     LTEMP = 1
     KppreciseDA = LTEMP - ((LTEMP - STEMP) * ((50 - LentfThickness) / 25))
    ElseIf LentfThickness >= 50 And LentfThickness < 75 Then
     STEMP = 1
     LTEMP = 0.5748875 + 0.0002241561 * dblReynoldsNum - 0.00000004794713 * dblReynoldsNum ^ 2 + 0.000000000004641851 * dblReynoldsNum ^ 3 - 0.0000000000000001664469 * dblReynoldsNum ^ 4
     KppreciseDA = LTEMP - ((LTEMP - STEMP) * ((75 - LentfThickness) / 25))
    ElseIf LentfThickness >= 75 And LentfThickness < 100 Then
     STEMP = 0.5748875 + 0.0002241561 * dblReynoldsNum - 0.00000004794713 * dblReynoldsNum ^ 2 + 0.000000000004641851 * dblReynoldsNum ^ 3 - 0.0000000000000001664469 * dblReynoldsNum ^ 4
     LTEMP = 0.492085 + 0.000197677 * dblReynoldsNum - 0.00000002947252 * dblReynoldsNum ^ 2 + 0.000000000001931469 * dblReynoldsNum ^ 3 - 0.0000000000000000452728 * dblReynoldsNum ^ 4
     KppreciseDA = LTEMP - ((LTEMP - STEMP) * ((100 - LentfThickness) / 25))
    ElseIf LentfThickness >= 100 And LentfThickness < 150 Then
     STEMP = 0.492085 + 0.000197677 * dblReynoldsNum - 0.00000002947252 * dblReynoldsNum ^ 2 + 0.000000000001931469 * dblReynoldsNum ^ 3 - 0.0000000000000000452728 * dblReynoldsNum ^ 4
     LTEMP = 0.05583115 + 0.0004399479 * dblReynoldsNum - 0.0000000815469 * dblReynoldsNum ^ 2 + 0.000000000006889958 * dblReynoldsNum ^ 3 - 0.0000000000000002191246 * dblReynoldsNum ^ 4
     ' Example: L/D 111.6 sits in the 100-150 band with weight (150 - 111.6)/50 = 0.768. The
     ' factor therefore lies 76.8 % of the way from the 150 fit toward the 100 fit.
     KppreciseDA = LTEMP - ((LTEMP - STEMP) * ((150 - LentfThickness) / 50))
    ElseIf LentfThickness >= 150 And LentfThickness < 250 Then
     STEMP = 0.05583115 + 0.0004399479 * dblReynoldsNum - 0.0000000815469 * dblReynoldsNum ^ 2 + 0.000000000006889958 * dblReynoldsNum ^ 3 - 0.0000000000000002191246 * dblReynoldsNum ^ 4
     LTEMP = -0.08048907 + 0.0004853104 * dblReynoldsNum - 0.00000008979356 * dblReynoldsNum ^ 2 + 0.000000000007715178 * dblReynoldsNum ^ 3 - 0.0000000000000002509077 * dblReynoldsNum ^ 4
     KppreciseDA = LTEMP - ((LTEMP - STEMP) * ((250 - LentfThickness) / 100))
    ElseIf LentfThickness >= 250 And LentfThickness < 500 Then
     STEMP = -0.08048907 + 0.0004853104 * dblReynoldsNum - 0.00000008979356 * dblReynoldsNum ^ 2 + 0.000000000007715178 * dblReynoldsNum ^ 3 - 0.0000000000000002509077 * dblReynoldsNum ^ 4
     LTEMP = -0.1054744 + 0.0004096119 * dblReynoldsNum - 0.00000006064335 * dblReynoldsNum ^ 2 + 0.000000000004094915 * dblReynoldsNum ^ 3 - 0.0000000000000001020834 * dblReynoldsNum ^ 4
     KppreciseDA = LTEMP - ((LTEMP - STEMP) * ((500 - LentfThickness) / 250))
    Else 'LentfThickness >= 500
     KppreciseDA = -0.1054744 + 0.0004096119 * dblReynoldsNum - 0.00000006064335 * dblReynoldsNum ^ 2 + 0.000000000004094915 * dblReynoldsNum ^ 3 - 0.0000000000000001020834 * dblReynoldsNum ^ 4
    End If
    dblReynoldsNum = myReynoldsExperi
   ElseIf dblReynoldsNum > 10000 Then
    KppreciseDA = 1
   End If

   ' Tube-side heat-transfer factor from the unclamped Reynolds number. It feeds only the glycol
   ' film coefficient below.
   inBoundTubeSideCoef = HTFactorG(dblReynoldsNum)

   'inBoundTubeSideCoef is 'h' and must be calculated.  Hi is the ratio of the surface area of the outside to the inside of coil ==> 1 for smooth surface
   sngLWT = CSng(sngEWT + (qtValue / (sngTotalGlycolFlowRate * dblPropGlycolSpecHeat)))

   If sngLWT > sngEDB Then bolCapTooHigh = True : Exit Try
   ' Ratio of fluid temperature rise to air enthalpy drop. It is used to move along the coil
   ' between fluid temperature and air enthalpy.
   qfraction = (sngLWT - sngEWT) / (dblEnteringAirEnth - dblLeavingAirEnth)


   ' Water uses a correlation in mean water temperature, velocity to the 0.8 power and TubeID to
   ' the -0.2 power. Glycol uses HTFactorG, the L/D correction and the Cp·viscosity/conductivity
   ' group to the 1/3 power.
   If intGlycolPercentage = 0 Then 'This is for WATER
    KDA = 150 * (1 + 0.011 * ((sngEWT + sngLWT) / 2)) * Math.Exp(Math.Log(sngGlycolVelocity) * 0.8) / Math.Exp(Math.Log(clsPhysConfig.TubeID) * 0.2)
   Else
    KDA = 16.1 * inBoundTubeSideCoef * kp * KppreciseDA * (dblThermConduct / clsPhysConfig.TubeID) * Math.Exp(Math.Log(dblPropGlycolSpecHeat * glycoViscosity / 2.42 / dblThermConduct) * (1 / 3))
   End If

   ' Tube-side resistance referred to the outside surface, made of surface ratio times (inverse
   ' coefficient plus fouling). It is then combined with the fin value dblRmD and scaled by 0.243
   ' × dblRaW for the enthalpy-based balance.
   TotalA = clsPhysConfig.SurfaceRatio * (1 / KDA + ffi)
   TotalRmw = (TotalA + dblRmD) / (0.243 * dblRaW)
   ' Surface enthalpy where the air enters. If it exceeds the entering air enthalpy, it is clamped
   ' and the first pass treats the whole coil as wet.
   EnterEnthS = (sngEnteringAirDewPoint - sngLWT + (qfraction * dblEnteringAirEnth) + (TotalRmw * dblSatEnthAtDewPoint)) / (TotalRmw + qfraction)  'This is the surface enthalpy at the entering condition
   If EnterEnthS > dblEnteringAirEnth Then
    EnterEnthS = dblEnteringAirEnth
    bolFullyWet = True
    dblDryCoilArea = 0
   Else
    bolFullyWet = False
   End If

   LeavingHx2InsideSurface = (sngLWT) - qfraction * (dblEnteringAirEnth - EnterEnthS)
   EnterFinTemp = If(bolFullyWet = True, CSng(0.5 * (sngEWT + sngLWT)), CSng(0.5 * (sngEWT + LeavingHx2InsideSurface)))

   AirOut = If(bolFullyWet = True, 0.5 * (dblEnteringAirEnth + dblLeavingAirEnth), 0.5 * (EnterEnthS + dblLeavingAirEnth))

   ' Second pass. A surface temperature from the first estimate gives the slope of saturated
   ' enthalpy per degree over moist-air specific heat. That slope sets the wet fin value dblRmW
   ' and a revised TotalRmw.
   SfcTf = CSng(GetSurfaceTemp(TotalRmw, EnterFinTemp, AirOut))
   finSurfaceTemp = SfcTf
   newUo = (Enthalpy(sngBP, SfcTf + 1, SfcTf + 1) - Enthalpy(sngBP, SfcTf, SfcTf)) / SpecHeat(sngBP, SfcTf, SfcTf)

   dblRmW = clsPhysConfig.GetRm(newUo / dblRaW)
   TotalRmw = (TotalA + dblRmW) / (0.243 * dblRaW)
   ' Air enthalpy at the wet/dry boundary. If it lies below the entering enthalpy, part of the
   ' coil runs dry; otherwise the whole coil is wet.
   dblAirEnthalpyBoun = (sngEnteringAirDewPoint - sngLWT + (qfraction * dblEnteringAirEnth) + (TotalRmw * dblSatEnthAtDewPoint)) / (TotalRmw + qfraction)

   'Next, since the enthaply is dropping and the Temp is not check to see if temp of cooling coild is dropping, if it is, it is fully DRY

   If dblAirEnthalpyBoun < dblEnteringAirEnth Then
    bolFullyWet = False
    ' CheckIfFullyDry tests whether even the dry-coil outlet stays above the dew point. If it does
    ' not, the dry section ends at the boundary enthalpy.
    CheckIfFullyDry()
    If bolFullyDry = False Then
     ' The dry section carries the enthalpy drop down to the boundary, and the boundary air
     ' temperature follows at 0.243 per degree.
     LDBSens = sngAirMassFlow * (dblEnteringAirEnth - dblAirEnthalpyBoun)
     LDBGeoms = sngEDB - (LDBSens / (0.243 * sngAirMassFlow))

     LeavingHx2InsideSurface = sngLWT - (qfraction * (dblEnteringAirEnth - dblAirEnthalpyBoun))
     ' The log mean needs both end differences positive. A non-positive far-end difference marks
     ' the load too high instead of taking a bad logarithm.
     If LeavingHx2InsideSurface >= LDBGeoms Then bolCapTooHigh = True : Exit Try     'This must be an invalid value or the program would have found it.
     ' Log-mean temperature difference of the dry section. End differences of 25 and 15 give (25 -
     ' 15)/ln(25/15) ≈ 19.6.
     AdrySect = ((sngEDB - sngLWT) - (LDBGeoms - LeavingHx2InsideSurface)) / Math.Log((sngEDB - sngLWT) / (LDBGeoms - LeavingHx2InsideSurface))
    Else
     bolFullyWet = False 'This seems to be a case where the coil may actually be fully dry
     plessQs = 0.0
     ' Fully dry case: the whole load is sensible. The dry-bulb drop comes from the full enthalpy
     ' drop, and the log mean pairs EDB with LWT and the leaving air with EWT.
     LDBSens = sngAirMassFlow * (dblEnteringAirEnth - dblLeavingAirEnth)
     DryLDBGeoms = CSng(sngEDB - (LDBSens / (0.243 * sngAirMassFlow)))
     If sngEWT >= DryLDBGeoms Then bolCapTooHigh = True : Exit Try
     AdrySect = ((sngEDB - sngLWT) - (DryLDBGeoms - sngEWT)) / Math.Log((sngEDB - sngLWT) / (DryLDBGeoms - sngEWT))
    End If
    ' Dry area equals load times total resistance over the log-mean difference. A fully dry coil
    ' returns it at once with no wet part.
    dblDryCoilArea = LDBSens * (TotalA + dblRaD + dblRmD) / AdrySect
    If bolFullyDry = True Then ' Jump out of subroutine GetTotalExternalArea
     GetTotalExternalArea = dblDryCoilArea
     Exit Try
    End If 'This is the check for a coil that may be fully dry
   Else
    bolFullyWet = True
    bolFullyDry = False
    dblDryCoilArea = 0
    LDBSens = 0
   End If
   ' The wet section takes whatever load the dry section leaves. If nothing is left, the coil is
   ' called fully dry and the dry area is the answer.
   plessQs = If(bolFullyWet = True, qtValue, qtValue - LDBSens)

   If plessQs <= 0 Then plessQs = 0 : bolFullyDry = True : GetTotalExternalArea = dblDryCoilArea : Exit Try 'Call it fully dry

   ' Surface enthalpies at the wet section's ends. The warm end uses the dew point, or the solved
   ' surface when fully wet; the cold end uses the surface opposite EWT and the leaving air. Both
   ' air-minus-surface differences must be positive for the log mean.
   SfcTemp = If(bolFullyWet = True, CSng(GetSurfaceTemp(TotalRmw, sngLWT, dblEnteringAirEnth)), sngEnteringAirDewPoint)

   SfcTf = CSng(GetSurfaceTemp(TotalRmw, sngEWT, dblLeavingAirEnth))

   finSurfaceTemp = SfcTf

   StartingGuessinSensibleTemp = If(bolFullyWet = True, Enthalpy(sngBP, SfcTemp, SfcTemp), dblSatEnthAtDewPoint)
   LeavingHx2InsideSurface = Enthalpy(sngBP, SfcTf, SfcTf)

   If dblLeavingAirEnth <= LeavingHx2InsideSurface Then bolCapTooHigh = True : Exit Try
   If (dblAirEnthalpyBoun) <= StartingGuessinSensibleTemp Then bolCapTooHigh = True : Exit Try


   'This checks for a sensible coil (in otherwords if the fins' surface temp is higher than the coil's dewpoint temp)
   If bolFullyWet = True Then
    ' Log-mean enthalpy difference across the wet section, taken from the entering air if fully
    ' wet or from the boundary otherwise.
    AwetSect = ((dblEnteringAirEnth - StartingGuessinSensibleTemp) - (dblLeavingAirEnth - LeavingHx2InsideSurface)) / Math.Log((dblEnteringAirEnth - StartingGuessinSensibleTemp) / (dblLeavingAirEnth - LeavingHx2InsideSurface))
   Else
    AwetSect = ((dblAirEnthalpyBoun - StartingGuessinSensibleTemp) - (dblLeavingAirEnth - LeavingHx2InsideSurface)) / Math.Log((dblAirEnthalpyBoun - StartingGuessinSensibleTemp) / (dblLeavingAirEnth - LeavingHx2InsideSurface))
   End If

   ' Wet area is the wet load times 0.243 × dblRaW, divided by that difference.
   dblWetCoilArea = (0.243 * dblRaW * plessQs) / AwetSect

   If bolFullyWet = False Then
    GetTotalExternalArea = (dblDryCoilArea + dblWetCoilArea)
    ' Wet fraction of the area; for example, 60 dry and 240 wet give 0.8. GetCapacity passes it to
    ' AirPD.
    sngWetPortion = CSng((dblWetCoilArea) / (dblDryCoilArea + dblWetCoilArea))
   Else
    GetTotalExternalArea = dblWetCoilArea
    sngWetPortion = 1
   End If
  Catch ex As Exception
   ' Exceptions are discarded, so a failed evaluation returns the function's current value,
   ' normally 0.
   Dim AppErrStr As String = ex.Message
  End Try
 End Function

 ''' <summary>
 ''' Tube-side factor from Reynolds number in three ranges: a power law below 2100, a quartic fit up
 ''' to 30000, and another power law above that. Re must be positive below 2100 and above 30000,
 ''' where it goes through Math.Log.
 ''' </summary>
 Private Function HTFactorG(ByRef Re As Double) As Double

  If Re < 2100 Then ' when the reynolds number is less than 2100, the equation below gets us close
   HTFactorG = 0.514 * Math.Exp(Math.Log(Re) * 0.329)
  ElseIf Re < 30000 Then
   ' Golden Equation for 2100 to 30,000
   HTFactorG = -4.347 + 0.00538 * Re - 0.0000001484 * Re ^ 2 + 0.000000000004436 * Re ^ 3 - 0.00000000000000005362 * Re ^ 4
  Else 'greater than 30,000
   HTFactorG = 0.02917 * Math.Exp(Math.Log(Re) * 0.7896)
  End If
 End Function

 ''' <summary>
 ''' Fallback after 50 secant steps. It walks qtValue up by 10 Btu/h until the needed area reaches
 ''' the coil area or the load becomes too high, retreats one step and repeats by 1. It then steps
 ''' down by 1 until the area falls below the coil area and returns that load. qtValue is ByRef, so
 ''' the caller's variable moves too.
 ''' </summary>
 Private Function TryPlanB(ByRef qtValue As Single) As Double
  Dim holdArea As Double
  Dim perfaQT As Short 'Counts the alternative qt's taken
  Do
   qtValue += 10
   perfaQT += 1
   holdArea = GetTotalExternalArea(qtValue)
  Loop Until holdArea >= sngTotalExternalArea Or bolCapTooHigh = True
  If bolCapTooHigh = True Then
   qtValue = qtValue - 10
   perfaQT = 0
   Do
    qtValue += 1
    perfaQT += 1
    holdArea = GetTotalExternalArea(qtValue)
   Loop Until holdArea >= sngTotalExternalArea Or bolCapTooHigh = True
   If bolCapTooHigh = True Then
    qtValue = qtValue - 1
    holdArea = GetTotalExternalArea(qtValue)
   End If
  End If
  Do While holdArea >= sngTotalExternalArea
   perfaQT += 1
   qtValue += -1
   holdArea = GetTotalExternalArea(qtValue)
  Loop
  Return qtValue
 End Function

 ''' <summary>
 ''' Solves one bank's capacity for the current circuiting. It rebuilds the fixed values and finds,
 ''' by secant steps, the load whose needed area equals A0OverAfNr × face area × rows. From that
 ''' load it derives leaving air, sensible heat, air and fluid pressure drops, and connections. A
 ''' configuration error or a failed reduction exits early, leaving earlier outputs in place and
 ''' bolChangedFlag still set.
 ''' </summary>
 Private Sub GetCapacity()

  ' New pressure-drop objects are made each run, so no setting from an earlier circuiting
  ' survives.
  AirPDrop = New AirPD()
  FluidPDrop = New FluidPD()
  CalculateConstantStuff()
  If bolConfigurationError Then Exit Sub
  Dim dblGuess1 As Single, dblGuess2 As Single
  Dim totalResidual As Double, totalResidualmin1 As Double, total_Deal As Double
  Dim dblLeadingEdgeArea As Double, dblTrailingEdgeArea As Double, LocalGuess As Single, hyperVolume As Single, StdhyperVolume As Single
  Dim kGuess As Short
  dblGuess1 = GetRatingCapFirstGuess() * 1000
  sngTotalExternalArea = clsPhysConfig.A0OverAfNr * sngFaceArea * intRows
  bolCapTooHigh = False
  ' If the first guess is beyond reach, it is cut in 2.5 % steps until GetTotalExternalArea
  ' accepts it.
  dblLeadingEdgeArea = GetTotalExternalArea(dblGuess1)
  If bolCapTooHigh = True Then
   dblGuess1 = ReduceCapTillTotalExternalAreaOk(dblGuess1)
   If bolProblemInReduceCap = True Then Exit Sub
   dblLeadingEdgeArea = GetTotalExternalArea(dblGuess1)
  End If
  totalResidual = sngTotalExternalArea - dblLeadingEdgeArea
  ' A second point 100 Btu/h below the first seeds the secant. If the two points give equal areas
  ' (both 0, for instance), the search is skipped and the lower guess is kept.
  dblGuess2 = dblGuess1 - 100
  dblTrailingEdgeArea = GetTotalExternalArea(dblGuess2)
  totalResidualmin1 = sngTotalExternalArea - dblTrailingEdgeArea
  If dblTrailingEdgeArea = dblLeadingEdgeArea Then GoTo nofix
  kGuess = 0
  ' The search stops when the residual is within 0.05 % of the coil area (0.15 sq ft on 300) or
  ' after 50 steps.
  Do While ((Math.Abs(totalResidualmin1 / sngTotalExternalArea)) > 0.0005) And (kGuess < 50)
   If dblTrailingEdgeArea = dblLeadingEdgeArea Then
    Exit Do
   End If
   Try
    If (Double.IsInfinity(dblTrailingEdgeArea) Or Double.IsNaN(dblGuess2) Or Double.IsNaN(dblTrailingEdgeArea) Or Double.IsInfinity(dblGuess2)) Then
     Exit Do
    End If
    LocalGuess = dblGuess2
    total_Deal = totalResidualmin1
    ' Secant step on the area residual, with guards. A step that more than doubles the last guess
    ' becomes a one-third proportional step from dblGuess1. A step that moves away from the target
    ' side, or falls below zero, is replaced by a 100 Btu/h move from the last guess.
    dblGuess2 = dblGuess2 + (totalResidualmin1 * (dblGuess2 - dblGuess1) / (dblTrailingEdgeArea - dblLeadingEdgeArea))
    If (dblGuess2 > LocalGuess * 2) Then dblGuess2 = dblGuess1 + ((sngTotalExternalArea - dblLeadingEdgeArea) / 3 / dblLeadingEdgeArea) * dblGuess1
    dblLeadingEdgeArea = dblTrailingEdgeArea
    If ((sngTotalExternalArea < dblTrailingEdgeArea) And (dblGuess2 > LocalGuess)) Then
     dblGuess2 = LocalGuess - 100
    ElseIf ((sngTotalExternalArea > dblTrailingEdgeArea) And (dblGuess2 < LocalGuess)) Then
     dblGuess2 = LocalGuess + 100
    ElseIf dblGuess2 < 0 Then
     dblGuess2 = LocalGuess - 100
    End If
    If dblGuess2 = 0 Then
     Dim DebugStr As String = "test"
    End If
    ' A step into an unreachable load is pulled back by ReduceCapTillTotalExternalAreaOk before
    ' its area is used.
    dblTrailingEdgeArea = GetTotalExternalArea(dblGuess2)
    If bolCapTooHigh Then
     dblGuess2 = ReduceCapTillTotalExternalAreaOk(dblGuess2)
     If bolProblemInReduceCap Then Exit Sub
     dblTrailingEdgeArea = GetTotalExternalArea(dblGuess2)
    End If
    totalResidualmin1 = sngTotalExternalArea - dblTrailingEdgeArea
    totalResidual = total_Deal
    dblGuess1 = LocalGuess
    kGuess += 1
   Catch ex As Exception
    Dim AppErrStr As String = ex.Message
   End Try
  Loop
nofix:
  'this is flagging the error for the number the for next loop goes through
  If kGuess = 50 Then
   ' Reaching the step limit hands the last guess to TryPlanB; leaving the loop early keeps
   ' dblGuess2 as it is.
   dblGuess2 = TryPlanB(dblGuess2)
  End If
  ' dblGuess2 is the solved per-bank load. bolFullyDry from the last area evaluation chooses the
  ' leaving dry-bulb method.
  sngCalcQt = dblGuess2
  sngCalcTotalQt = sngCalcQt * intNumberOfBanks

  If bolFullyDry = False Then
   sngCalcLDB = CSng(GetLDB1())
  Else
   ' Fully dry means all heat is sensible, so LDB = EDB − Qt/(cp × mass flow).
   sngCalcLDB = CSng(sngEDB - (sngCalcQt / (SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow)))
  End If

  ' Sensible heat comes from the dry-bulb drop, and the leaving wet bulb from the enthalpy after
  ' Qt at that LDB. Both are then capped: Qs at Qt and LWB at LDB.
  sngCalcQs = CSng(SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow * (sngEDB - sngCalcLDB))
  sngCalcTotalQs = sngCalcQs * intNumberOfBanks
  sngCalcLWB = CSng(GetWB(sngBP, (dblEnteringAirEnth - (sngCalcQt / sngAirMassFlow)), sngCalcLDB))
  If (sngCalcTotalQs > sngCalcTotalQt) Then sngCalcTotalQs = sngCalcTotalQt
  If (sngCalcLWB > sngCalcLDB) Then sngCalcLWB = sngCalcLDB

  AirPDrop.FPI = intFPI
  AirPDrop.Rows = intRows
  AirPDrop.TubeDia = strTubeDia
  AirPDrop.FaceVelocity = sngStdFaceVelocity
  AirPDrop.WetPortion = sngWetPortion
  sngAirsidePD = CSng(AirPDrop.GetAirPD)

  ' With CalcSCFM the air pressure drop is scaled by actual over standard volume. For example, a
  ' volume of 14.0 raises it by 14.0/13.353531 ≈ 1.048.
  hyperVolume = CSng(Volume(sngBP, sngEDB, sngEWB))
  StdhyperVolume = 13.353531
  If bolCalcSCFM = True Then
   sngAirsidePD = sngAirsidePD * (hyperVolume / StdhyperVolume)
  Else
   sngAirsidePD = (sngAirsidePD)
  End If

  ' Fluid pressure drop for one bank uses the connection size and count that DetermineConnections
  ' picks for the per-bank GPM just before.
  FluidPDrop.TubeDia = strTubeDia
  FluidPDrop.MeanGlycolTemp = dblMeanGT
  FluidPDrop.CircuitRatio = sngCircuitRatio
  FluidPDrop.FinnedLength = sngFinLength
  FluidPDrop.Kb = clsPhysConfig.Kb
  FluidPDrop.GPM = sngGPM / intNumberOfBanks
  FluidPDrop.GlycolVelocity = sngGlycolVelocity
  FluidPDrop.GlycolPercentage = intGlycolPercentage
  DetermineConnections(sngGPM / intNumberOfBanks)
  FluidPDrop.ConnectSize = sngConnectSize
  FluidPDrop.NumTubesInFace = clsPhysConfig.NumberOfTubesInFace
  FluidPDrop.Rows = intRows
  FluidPDrop.NumConnections = intNumConnections
  FluidPDrop.NumberOfCircuits = intNumberOfCircuits
  FluidPDrop.TubeWallThickness = sngTubeWallThickness
  FluidPDrop.ReynoldsNumber = dblReynoldsNum
  sngTubesidePD = CSng(FluidPDrop.GetTubesidePD)

  bolChangedFlag = False
 End Sub

 ''' <summary>
 ''' Cuts qtValue by 2.5 % per pass until GetTotalExternalArea stops flagging it too high; 10000
 ''' becomes 9750, then 9506.25. Below 2000 it gives up with bolProblemInReduceCap set and returns
 ''' 0, while the ByRef qtValue keeps its last reduced value.
 ''' </summary>
 Private Function ReduceCapTillTotalExternalAreaOk(ByRef qtValue As Single) As Double
  bolProblemInReduceCap = False
  Do
   If qtValue < 2000 Then bolProblemInReduceCap = True : Exit Function
   Dim locHolder As Double = GetTotalExternalArea(qtValue)
   If bolCapTooHigh Then
    qtValue = qtValue - 0.025 * qtValue
   End If
  Loop While bolCapTooHigh

  Return qtValue

 End Function

 ''' <summary>
 ''' Decides whether the coil runs fully dry at the current load. An effectiveness e = exp(−NTU),
 ''' from coil area, dblRaD and air mass flow, gives the effective surface enthalpy hE − Δh/(1 − e).
 ''' If the saturation temperature at that enthalpy is at or above the entering dew point, the coil
 ''' counts as fully dry. Example: e 0.2 and Δh 10 place that enthalpy 12.5 below hE.
 ''' </summary>
 Private Sub CheckIfFullyDry()
  Dim LDrypart As Double, PerfectVictory As Double, LDBEnt As Double
  bolFullyDry = False
  '  Check to see that the coil is really not fully entirely dry
  If sngTotalExternalArea <> 0 Then
   LDrypart = (sngTotalExternalArea * 60) / (14.58 * dblRaD * sngAirMassFlow)
   PerfectVictory = Math.Exp(-LDrypart)
  Else
   ' With no area, e is 0 and the enthalpy is simply the leaving air enthalpy.
   PerfectVictory = 0
  End If
  LDBEnt = (dblEnteringAirEnth - (dblEnteringAirEnth - dblLeavingAirEnth) / (1 - PerfectVictory))
  ' Values at or below zero are replaced by 1 so the logarithm in InverseEnth stays defined.
  If LDBEnt <= 0 Then LDBEnt = 1  'This line will create an error in the Enth to LWB routine
  If EnthToLWB(sngBP, LDBEnt) >= sngEnteringAirDewPoint Then bolFullyDry = True
 End Sub

 ''' <summary>
 ''' Log fit from saturated enthalpy to temperature, used only as a starting point; h = 30 gives
 ''' about 65.1.
 ''' </summary>
 Private Function InverseEnth(ByRef Enthalpy As Double) As Double
  Return 39.069629 * Math.Log(Enthalpy) - 67.735163
 End Function

 ''' <summary>
 ''' Saturation temperature at enthalpy hGoal. Interate refines the InverseEnth start in place
 ''' through its ByRef argument, and its non-convergence flag is not looked at.
 ''' </summary>
 Private Function EnthToLWB(ByRef PSia As Single, ByRef hGoal As Double) As Double
  Dim secantEstimate As Single
  secantEstimate = CSng(InverseEnth(hGoal))
  Interate(secantEstimate, PSia, hGoal, 0, "WB without DB")
  Return secantEstimate
 End Function

 ''' <summary>
 ''' Wet bulb at enthalpy H and dry bulb DB, with Interate starting from DB itself.
 ''' </summary>
 Private Function GetWB(ByRef PSia As Single, ByRef H As Double, ByRef DB As Single) As Double
  Dim mysecantWb As Single
  mysecantWb = DB
  Interate(mysecantWb, PSia, H, DB, "WB with DB")
  Return mysecantWb
 End Function

 ''' <summary>
 ''' Secant step toward sngTargetValue through the points (old guess, old result) and (new guess,
 ''' new result); it never returns less than half the new guess. Example: (40, 55) and (35, 57) with
 ''' target 56 give 35 + (−1)(−5/2) = 37.5.
 ''' </summary>
 Private Function NewtonRaphsonInterate(ByRef sngOldGuess As Single, ByRef sngOldResidual As Single, ByRef sngNewGuess As Single, ByRef sngNewResidual As Single, ByRef sngTargetValue As Single) As Single
  Dim sngEstimatedError As Single
  sngEstimatedError = sngTargetValue - sngNewResidual
  NewtonRaphsonInterate = CSng(sngNewGuess + sngEstimatedError * ((sngNewGuess - sngOldGuess) / (sngNewResidual - sngOldResidual)))
  If NewtonRaphsonInterate < sngNewGuess / 2 Then NewtonRaphsonInterate = CSng(sngNewGuess / 2)
 End Function

 ''' <summary>
 ''' Damped Newton solve of Enthalpy = myEnthalpy for x, written back in place. "WB with DB" holds
 ''' myDB fixed, while "WB without DB" moves both temperatures together. The slope comes from a
 ''' forward difference of max(1e-6, x × 1e-6), and the full Newton step is halved up to ten times
 ''' until the residual shrinks. It ends when the relative step drops below 1e-6 or after 201
 ''' passes, returning 1 only in the second case.
 ''' </summary>
 Private Function Interate(ByRef x As Single, ByRef myPSia As Single, ByRef myEnthalpy As Double, ByRef myDB As Single, ByRef strMode As String) As Short
  Dim i As Short, diffDivide As Short
  Dim secresid As Double, deriv As Double, diff As Double, myGuess As Single, sNewResid As Double, relChange As Double
  i = 0
  Do
   i += 1
   Select Case strMode
    Case "WB with DB" : secresid = myEnthalpy - Enthalpy(myPSia, myDB, x)
    Case "WB without DB" : secresid = myEnthalpy - Enthalpy(myPSia, x, x)
   End Select
   myGuess = CSng(x + Max(0.000001, (x * 0.000001)))   'for fractional WB, x, change by a relative step

   Select Case strMode
    Case "WB with DB" : sNewResid = myEnthalpy - Enthalpy(myPSia, myDB, myGuess)
    Case "WB without DB" : sNewResid = myEnthalpy - Enthalpy(myPSia, myGuess, myGuess)
   End Select
   deriv = (sNewResid - secresid) / (myGuess - x)  'Normally one could simply set the derivative to 16 for WB has a weight func.
   diff = CDbl(2 * secresid / deriv)
   diffDivide = 0
   Do
    diffDivide += 1
    diff = CDbl(diff / 2)
    myGuess = CSng((x - diff))
    Select Case strMode
     Case "WB with DB" : sNewResid = myEnthalpy - Enthalpy(myPSia, myDB, myGuess)
     Case "WB without DB" : sNewResid = myEnthalpy - Enthalpy(myPSia, myGuess, myGuess)
    End Select
   Loop Until Math.Abs(sNewResid) < Math.Abs(secresid) Or diffDivide > 10
   relChange = Math.Abs(diff / myGuess)
   x = myGuess
  Loop Until relChange < 0.000001 Or i > 200
  If i > 200 Then Interate = 1
 End Function

 ''' <summary>
 ''' Larger of the two values; ties return Y.
 ''' </summary>
 Private Function Max(ByRef x As Double, ByRef Y As Double) As Double
  If x > Y Then Max = x Else Max = Y
 End Function

 ''' <summary>
 ''' Leaving dry bulb of a partly wet coil. NTU is area over cp × dblRaD × mass flow, and e =
 ''' exp(−NTU). The effective surface enthalpy is hE − Δh/(1 − e), Xt1 is its saturation
 ''' temperature, and LDB = Xt1 + (EDB − Xt1) × e. Example: e 0.3, EDB 80 and Xt1 50 give 59.
 ''' </summary>
 Private Function GetLDB1() As Double
  Dim LDrypart As Double, perfBnp1 As Double, newEnthalpy As Double, newEnthThere As Double, Xt1 As Double
  LDrypart = (sngTotalExternalArea) / (SpecHeat(sngBP, sngEDB, sngEWB) * dblRaD * sngAirMassFlow)
  perfBnp1 = Math.Exp(-LDrypart)
  newEnthalpy = dblEnteringAirEnth - (sngCalcQt / sngAirMassFlow)
  newEnthThere = dblEnteringAirEnth - ((dblEnteringAirEnth - newEnthalpy) / (1 - perfBnp1))
  Xt1 = EnthToLWB(sngBP, newEnthThere)
  GetLDB1 = CDbl(Xt1 + ((sngEDB - Xt1) * perfBnp1))
 End Function

 ''' <summary>
 ''' Splits the total airflow over the banks and converts it to standard flow when CalcSCFM is set.
 ''' 10000 CFM on 2 banks at a volume of 14.0 gives 5000, then 5000 × 13.353531/14.0 ≈ 4769. It also
 ''' zeroes sngWetPortion ahead of the next capacity run.
 ''' </summary>
 Private Sub SetSCFM()
  Dim sngVolFlow As Single, dblStdVolumeFlow As Single

  sngCFM = sngCFMProvided / intNumberOfBanks
  sngVolFlow = CSng(Volume(sngBP, sngEDB, sngEWB))
  dblStdVolumeFlow = 13.353531
  If bolCalcSCFM = True Then
   sngSCFM = sngCFM * (dblStdVolumeFlow / sngVolFlow)
  Else
   sngSCFM = sngCFM
  End If
  sngWetPortion = 0
 End Sub

 ''' <summary>
 ''' Ideal-gas volume of moist air at the given psia, raised by 1.6078 × humidity ratio; a WB of 0
 ''' means dry air. Example: DB 95, dry, at 14.696 gives about 13.98.
 ''' </summary>
 Private Function Volume(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double
  Dim W As Double
  If WB = 0 Then
   W = 0
  Else
   W = HumRat(PSia, DB, WB, 0.0, 1)
  End If
  Volume = 1545.32 * (DB + 459.67) * (1 + 1.6078 * W) / (28.9645 * PSia * 144)
 End Function

 ''' <summary>
 ''' Moist-air specific heat 0.24 + 0.447 W; W 0.01 gives 0.24447.
 ''' </summary>
 Private Function SpecHeat(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double
  Dim W As Double
  W = HumRat(PSia, DB, WB, 0.0, 1)
  SpecHeat = 0.24 + W * 0.447
 End Function

 ''' <summary>
 ''' The humidity ratio comes from the saturation pressure at WB, corrected for the wet-bulb
 ''' depression. Enthalpy is then 0.24 DB + W(1061 + 0.444 DB). Example: DB 80 and W 0.01 give 19.2
 ''' + 10.97 ≈ 30.2.
 ''' </summary>
 Private Function Enthalpy(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double

  'this returns the enthalpy in Btu/hr in lb of dry air, db and wb are in F, ps is pressure in psia
  'db and wb need to be passed in as single variables from the program

  Dim WhereisW As Double, PS2 As Double, Ew As Double
  PS2 = SaturationPressure(WB)
  WhereisW = 0.62198 * PS2 / (PSia - PS2)
  Ew = ((1093 - 0.556 * WB) * WhereisW - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)
  Enthalpy = 0.24 * DB + Ew * (1061 + 0.444 * DB)
 End Function

 ''' <summary>
 ''' Saturation pressure at a Fahrenheit temperature from the exponential fits, switching sets at 32
 ''' °F. Callers subtract it from psia, so both share units.
 ''' </summary>
 Private Function SaturationPressure(ByRef temp As Single) As Double
  Dim Tr As Double
  Tr = temp + 459.67
  If temp < AriMinFinSurfaceTemp Then
   SaturationPressure = Math.Exp(SaturationPressure_C1 / Tr + SaturationPressure_C2 + SaturationPressure_C3 * Tr + SaturationPressure_C4 * Tr ^ 2 + SaturationPressure_C5 * Tr ^ 3 + SaturationPressure_C6 * Math.Exp(Math.Log(Tr) * 4) + SaturationPressure_C7 * Math.Log(Tr))
  Else
   SaturationPressure = Math.Exp(SaturationPressure_C8 / Tr + SaturationPressure_C9 + SaturationPressure_C10 * Tr + SaturationPressure_C11 * Tr ^ 2 + SaturationPressure_C12 * Tr ^ 3 + SaturationPressure_C13 * Math.Log(Tr))
  End If
 End Function

 ''' <summary>
 ''' Humidity ratio. FunType 1 derives it from DB and WB the same way Enthalpy does; any other value
 ''' uses relative humidity at DB. Every call in this file passes 1.
 ''' </summary>
 Private Function HumRat(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single, ByRef RelHum As Double, ByRef FunType As Short) As Double
  Dim PS2 As Double, VP As Double
  If FunType = 1 Then
   PS2 = SaturationPressure(WB)
   VP = 0.62198 * PS2 / (PSia - PS2)
   HumRat = ((1093 - 0.556 * WB) * VP - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)
  Else
   PS2 = SaturationPressure(DB)
   VP = RelHum * PS2
   HumRat = 0.62198 * VP / (PSia - VP)
  End If
 End Function

 ''' <summary>
 ''' Dew point from DB and WB. The humidity ratio is floored at 0.00001 so the vapor pressure stays
 ''' positive for the logarithm. A fit in that logarithm is then chosen by whether DB, not the dew
 ''' point, is at least 32.
 ''' </summary>
 Private Function DewPoint(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double
  'program has been checked for a functioning answer
  Dim dblhum As Double, PS2 As Double, VP As Double, LnVP As Double
  PS2 = SaturationPressure(WB)
  VP = 0.62198 * PS2 / (PSia - PS2)
  dblhum = ((1093 - 0.556 * WB) * VP - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)
  If dblhum < 0.00001 Then dblhum = 0.00001
  VP = (PSia * dblhum) / (0.62198 + dblhum)
  LnVP = Math.Log(VP)
  If DB >= AriMinFinSurfaceTemp Then
   DewPoint = 100.45 + 33.193 * LnVP + 2.319 * LnVP ^ 2 + 0.17074 * LnVP ^ 3 + 1.2063 * Math.Exp(Math.Log(VP) * 0.1984)
  Else
   DewPoint = 90.12 + 26.142 * LnVP + 0.8927 * LnVP ^ 2
  End If
 End Function

 ''' <summary>
 ''' Solves for the saturated surface temperature t at which H − (t − RefTemp)/dblRm equals the
 ''' saturated enthalpy at t. It uses secant steps starting from EWB − 28 and EWB − 30. There is no
 ''' pass limit; it returns once the mismatch falls below 0.01.
 ''' </summary>
 Private Function GetSurfaceTemp(ByRef dblRm As Double, ByRef RefTemp As Single, ByRef H As Double) As Double
  Dim T1 As Double, t2 As Double, t3 As Single, TSavePoint As Single, prevSavePoint As Single
  t3 = CSng(sngEWB - 28)
  TSavePoint = CSng(t3 - 2)
  T1 = (H - ((t3 - RefTemp) / dblRm) - Enthalpy(sngBP, t3, t3))
  Do
   t2 = (H - ((TSavePoint - RefTemp) / dblRm) - Enthalpy(sngBP, TSavePoint, TSavePoint))
   prevSavePoint = TSavePoint
   TSavePoint = CSng(TSavePoint - (t2 * ((TSavePoint - t3) / (t2 - T1))))
   t3 = prevSavePoint
   T1 = t2
  Loop Until Math.Abs(t2) < 0.01
  GetSurfaceTemp = CSng(TSavePoint)
 End Function

 ''' <summary>
 ''' Estimated total heat, 4.5 × CFM × (enthalpy at EDB/EWB − enthalpy at desired LDB/LWB). Example:
 ''' 5000 CFM and a 10 Btu/lb drop give 225000. A desired LWB of 0 or less is replaced by 40, and
 ''' that changes the field too. The function has no declared type, so it returns an Object that
 ''' callers convert.
 ''' </summary>
 Private Function CalcInitialTotalHeatGuess()
  Dim TestEnth As Single, TestWB As Single, DBtest As Single, WBtest As Single, StdEnth As Single
  Dim i As Short

  If sngDesiredLWB <= 0 Then sngDesiredLWB = 40 'This number could be changed if needed and minimum supply wb
  For i = 1 To 2
   Select Case i
    Case 1
     DBtest = sngEDB
     WBtest = sngEWB
    Case Else
     DBtest = sngDesiredLDB
     WBtest = sngDesiredLWB
   End Select
   ' At exactly 14.696 psia, cubic fits in wet bulb give the enthalpy and dry bulb is ignored. WB
   ' 60 gives about 26.5, and WB 50 about 20.3 through the low-range fit. TestWB holds the leaving
   ' enthalpy despite its name.
   If sngBP = 14.696F Then
    StdEnth = CSng(-15.59805 + 1.143421 * WBtest + -0.0143492 * WBtest ^ 2 + 0.0001164421 * WBtest ^ 3)
    If WBtest <= 55 Then
     StdEnth = CSng(0.4892416 + 0.3294893 * WBtest - 0.0005841833 * WBtest ^ 2 + 0.00003859079 * WBtest ^ 3)
    End If
    If i = 1 Then TestEnth = StdEnth Else TestWB = StdEnth
   Else

    'here we need a way to calculate enthalpy at sngBP and not just at standard pressuure
    Dim PresFactor As Single, TempR As Single, TmPres As Single, Pws As Single, W As Single, Ws As Single, h As Single, CpTm As Single
    ' At other pressures it uses a pressure factor of 1.0045 plus 0.0002 per psi above 14.696, a
    ' logarithmic saturation fit at WB, and the wet-bulb humidity relation. That gives h = 0.24 DB
    ' + W(1061 + 0.444 DB).
    PresFactor = 1.0045 + (sngBP - 14.696) * 0.0002
    TempR = (WBtest + 459.67) / 1.8
    TmPres = -5800.2206 / TempR + 1.3914993 + -0.048640239 * TempR + 0.000041764768 * TempR ^ 2 + -0.000000014452093 * TempR ^ 3 + SaturationPressure_C13 * Math.Log(TempR)
    Pws = Math.Exp(TmPres) * 0.000145
    Ws = 0.62198 * Pws * PresFactor / (sngBP - Pws)
    CpTm = ((1093 - 0.556 * WBtest) * Ws - 0.24 * (DBtest - WBtest)) / (1093 + 0.444 * DBtest - WBtest)
    W = sngBP * CpTm * PresFactor / (0.62198 + CpTm)
    h = 0.24 * DBtest + CpTm * (1061 + 0.444 * DBtest)
    Dim LnW As Single
    LnW = Math.Log(W)
    TempR = 100.4534 + 33.19305 * LnW + 2.319 * LnW ^ 2 + 0.17074 * LnW ^ 3 + 1.2063 * (W) ^ 0.1984
    Dim DewTempR As Single
    DewTempR = (TempR + 459.67) / 1.8
    TmPres = -5800.2206 / DewTempR + 1.3914993 + -0.048640239 * DewTempR + 0.000041764768 * DewTempR ^ 2 + -0.000000014452093 * DewTempR ^ 3 + SaturationPressure_C13 * Math.Log(DewTempR)
    Pws = Math.Exp(TmPres) * 0.000145
    Ws = 0.62198 * Pws * PresFactor / (sngBP - Pws)

    CpTm = ((1093 - 0.556 * TempR) * Ws) / (1093 + 0.444 * TempR - TempR)
    Dim toRet As Single
    toRet = 0.24 * TempR + CpTm * (1061 + 0.444 * TempR)

    If i = 1 Then TestEnth = h Else TestWB = h

   End If

  Next
  CalcInitialTotalHeatGuess = CDbl(4.5 * sngCFM * (TestEnth - TestWB))
 End Function

 ''' <summary>
 ''' Walks up to intGoodPhysicalCircuits rows of the 20 × 7 table from clsPhysConfig. For each
 ''' circuiting it sets the GPM (solved from WaterDT when CalcGPM is set, otherwise as given) and
 ''' runs a capacity evaluation. Circuitings whose FluidVelocityStatus is below 2 are kept in
 ''' sngSerp. It returns False only when a GPM guess goes negative, and returns True at once on a
 ''' configuration error.
 ''' </summary>
 Private Function CalcGoodCircuits() As Boolean
  Dim NC As Short, kk As Short, m As Short, n As Short, NOC As Short, Tubes As Short, Y4Delta As Short
  Dim q6 As Single, DSO2 As Single, CFMThing As Single
  Dim ValveY4 As Single, X41 As Single, ValveY42 As Single, X42 As Single, DSO1 As Single
  Dim spacer As Double, PropSpew As Double, PropGrav As Double, PropTemp As Double, PropVisco As Double, VelNumZ As Double
  Dim SelectCoil(20, 7) As Single

  SetSCFM()
  If bolCalcSCFM = True Then
   CFMThing = sngSCFM
  Else
   CFMThing = sngCFM
  End If

  For m = 1 To 20
   For n = 1 To 7
    SelectCoil(m, n) = CSng(clsPhysConfig.GetMySerp(CShort(m), CShort(n)))
   Next n
  Next m
  ReDim sngSerp(20, 7)

  Tubes = 12
  ' Fluid properties for the first GPM guess are taken 6 °F above EWT.
  PropTemp = sngEWT + (Tubes / 2) ' mean circuit Temp is equal to 12 tubes into the coil plus one half of the tube
  NOC = 0 'Number of Circuits
  For NC = 1 To intGoodPhysicalCircuits  'this gives the cicuit raio
   sngCircuitRatio = SelectCoil(NC, 1)
   intNumberOfCircuits = CShort(SelectCoil(NC, 3))  'The new way to find the end circuit
   intTubesLeft = CShort(SelectCoil(NC, 7))
   ' The initial heat estimate follows what the caller supplied. Rating mode, or a desired LWB
   ' with no Qt, uses CalcInitialTotalHeatGuess; otherwise it takes desired Qt, then 1.085 × CFM ×
   ' |EDB − desired LDB|, then desired Qs. With EWB 0 only the sensible routes apply. Example: 80
   ' to 55 at 5000 CFM gives 135625.
   If bolCalcGPM = True Then

    If bolRatingMode = True Then
     sngCalcInitialTotalHeatGuess = CSng(CalcInitialTotalHeatGuess())
    Else
     'This sngEWB is > 0 check is to see if we are in the ratings mode
     If sngEWB > 0 Then
      If sngDesiredQt <= 0 And sngDesiredLWB > 0 Then
       sngCalcInitialTotalHeatGuess = CSng(CalcInitialTotalHeatGuess())
      ElseIf sngDesiredQt > 0 Then
       sngCalcInitialTotalHeatGuess = sngDesiredQt
      ElseIf sngDesiredLDB > 0 Then
       sngCalcInitialTotalHeatGuess = Math.Abs(sngEDB - sngDesiredLDB) * CFMThing * 1.085
      Else
       sngCalcInitialTotalHeatGuess = sngDesiredQs
      End If
     Else
      'This has to be selection mode and that means sngEWB must equal zero
      Select Case sngDesiredQs
       Case Is <= 0
        sngCalcInitialTotalHeatGuess = Math.Abs(sngEDB - sngDesiredLDB) * CFMThing * 1.085
       Case Else
        sngCalcInitialTotalHeatGuess = sngDesiredQs
      End Select
     End If
    End If
    PropSpew = GlycolSpecificHeat(PropTemp)
    PropGrav = GlycolSpecificGravity(PropTemp) / 62.4
    PropVisco = GlycolViscosity(PropTemp)
    VelNumZ = PropVisco / (224500 * PropGrav)
    ' First GPM guess is the heat over 62.3611 × gravity × 0.1337 × 60 × Cp × 12. With a gravity
    ' ratio and Cp of 1, 225000 Btu/h gives about 37.5 GPM.
    spacer = 62.361111111111114 * PropGrav
    'GPM for one bank and not adjusted
    q6 = CSng((sngCalcInitialTotalHeatGuess) / (spacer * 0.1337 * 60 * PropSpew * Tubes))
    DetermineConnections(q6 / intNumberOfBanks)

    ' The second secant point sits 1 GPM lower when the guess is below 10 GPM, otherwise 5 lower.
    Select Case q6
     Case Is < 10
      Y4Delta = 1
     Case Else
      Y4Delta = 5
    End Select

    ' Secant search on GPM. Each pass sets sngGPM, raises bolChangedFlag and reads
    ' GetLeavingLiquidTemp, which reruns GetCapacity. It stops when LWT is within 0.05 % of EWT +
    ' WaterDT or when kk reaches 2000.
    For kk = 0 To 2000
     Select Case kk
      Case 0
       ValveY4 = q6
       DetermineConnections(ValveY4 / intNumberOfBanks)
       sngGPM = ValveY4
       If sngGPM < 0 Then CalcGoodCircuits = False : Exit Function
       bolChangedFlag = True
       X41 = GetLeavingLiquidTemp()
       If bolConfigurationError Then CalcGoodCircuits = True : Exit Function
       ValveY42 = ValveY4 - Y4Delta
       DetermineConnections(ValveY42 / intNumberOfBanks)
       sngGPM = ValveY42
       If sngGPM < 0 Then CalcGoodCircuits = False : Exit Function
       bolChangedFlag = True
       X42 = GetLeavingLiquidTemp()
      Case Else
       DSO1 = sngEWT + sngWaterDT
       q6 = NewtonRaphsonInterate(ValveY4, X41, ValveY42, X42, DSO1)
       ValveY4 = ValveY42
       X41 = X42
       ValveY42 = q6
       DetermineConnections(ValveY42 / intNumberOfBanks)
       sngGPM = ValveY42
       If sngGPM < 0 Then CalcGoodCircuits = False : Exit Function
       bolChangedFlag = True
       X42 = GetLeavingLiquidTemp()
       DSO2 = sngEWT + sngWaterDT
       If Math.Abs(X42 - DSO2) / X42 < 0.0005 Then Exit For
     End Select
    Next
   Else
    ' Given GPM: a single capacity evaluation at that flow, whose LWT is kept.
    bolChangedFlag = True
    DetermineConnections(sngGPM / intNumberOfBanks)
    sngLWT = GetLeavingLiquidTemp()

    If bolConfigurationError Then CalcGoodCircuits = True : Exit Function

   End If
   'Here we check for GoodCircuits by checking for the center of the fin area to see if the glycolVelocity is at least the minimum and if it is, store it away, otherwise forget about it cause it won't past muster
   Select Case FluidVelocityStatus()
    ' A status of 0 or 1 keeps the circuiting. Its GPM per bank, velocity and tube-side pressure
    ' drop are stored from the last evaluation.
    Case Is < 2
     NOC += 1
     sngSerp(NOC, 1) = SelectCoil(NC, 1)
     sngSerp(NOC, 2) = SelectCoil(NC, 2)
     sngSerp(NOC, 3) = SelectCoil(NC, 3)
     sngSerp(NOC, 4) = sngGPM / intNumberOfBanks
     sngSerp(NOC, 5) = sngGlycolVelocity
     sngSerp(NOC, 6) = sngTubesidePD
     sngSerp(NOC, 7) = SelectCoil(NC, 7)
   End Select
  Next

  ' sngSerp was re-dimensioned to zeros, so the first row with a zero ratio marks the count. Three
  ' stored rows give 3, and with all 20 filled the loop ends with NC at 21, giving 20.
  For NC = 1 To 20
   If sngSerp(NC, 1) <= 0 Then Exit For
  Next
  intGoodCircuits = CShort(NC - 1) : CalcGoodCircuits = True
 End Function

 ''' <summary>
 ''' Sets sngConnectSize, intNumConnections and the material label for one bank's GPM. Automatic
 ''' sizing asks clsPhysConfig, then raises the size to 2.5 for 5/8 tubes or 2 for 1/2 tubes when
 ''' the circuit ratio exceeds 1. Manual sizing copies the given values. A single circuit forces
 ''' size 0.5 with one connection. The raises and the manual single-circuit override set
 ''' ConnectSizingMethodChanged.
 ''' </summary>
 Private Sub DetermineConnections(ByRef sngMyGPMperCoil As Single)

  If strConnectSizingMethod = "Automatic" Then
   If intNumberOfCircuits = 1 Then
    sngConnectSize = 0.5 : intNumConnections = 1
   Else
    With clsPhysConfig
     .GPM = CSng(sngMyGPMperCoil)
     .TubeDiam = strTubeDia
     .GetConnectionBasedOnGPM()
     sngConnectSize = .ConnSize
     intNumConnections = .ConnQty
    End With
    If strTubeDia = "5/8" And sngCircuitRatio > 1 And (sngConnectSize < cstMinFldVel) Then
     sngConnectSize = 2.5
     bolConnectSizingMethodChanged = True
    End If
    If strTubeDia = "1/2" And sngCircuitRatio > 1 And (sngConnectSize < 2) Then
     sngConnectSize = 2
     bolConnectSizingMethodChanged = True
    End If
   End If
  Else
   sngConnectSize = sngGivenConnectSize
   intNumConnections = intGivenNumConnections
   If intNumberOfCircuits = 1 Then sngConnectSize = 0.5 : intNumConnections = 1 : bolConnectSizingMethodChanged = True
  End If

  ' Size 0.5 gets the first label, and every other size gets the second.
  If sngConnectSize = 0.5 Then strConnMaterialType = "MPT / Cooper" Else strConnMaterialType = "MPT / Red Brass"
 End Sub

 ''' <summary>
 ''' Rates the coil as configured. With no EWB, it searches down from 75 for the first EWB at which
 ''' every good circuiting gives equal whole-number total and sensible heat; otherwise it builds the
 ''' circuiting list once. It then chooses a circuiting, sizes connections and runs GetCapacity.
 ''' Failures show up in strSelectionNotice, bolSelectionError or strValidCircuitNotice.
 ''' </summary>
 Public Sub Rating(Optional prinovioDataPath As String = "", Optional isDataPathRelative As Boolean = False, Optional isDebug As Boolean = False, Optional doExcludeRefprop As Boolean = False)

  'Part 1: Determine Good circuits
  Dim i As Short, k As Short, bolFoundGoodCoil As Boolean, bolGoodThings() As Boolean
  bolSelectionError = False
  'Determine ewb
  If sngEWB <= 0 Then 'This tests for the existence of an entering wet bulb in rating mode.  If not present, we determine the EWB that provides best results.
   ' sngEWB is overwritten during the search, so the EWB property afterwards reports the value
   ' found. It tries 75 down to 46 and is left at 45 if none works.
   sngEWB = 75
   Do
    AssignToPhyClass()
    clsPhysConfig.SetPhysicalProperties()
    strGlycolNotice = CheckGlycolPercent()
    clsPhysConfig.CalcPhysicalCircuits()
    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
    Dim historicRatingConfiguration As Boolean = CalcGoodCircuits()
    If Not historicRatingConfiguration Then
     strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
     bolSelectionError = True
     Exit Sub
    End If

    If bolConfigurationError Then Exit Sub

    ReDim bolGoodThings(intGoodCircuits)

    If intGoodCircuits > 0 Then
     For i = 1 To intGoodCircuits Step 1
      sngCircuitRatio = sngSerp(i, 1)
      intNumberOfCircuits = CShort(sngSerp(i, 3))
      bolChangedFlag = True
      GetQT()
      ' Equal integer parts count as all-sensible: 50123.7 and 50123.2 both truncate to 50123.
      If Int(sngCalcTotalQt) = Int(sngCalcTotalQs) Then
       bolGoodThings(i) = True
      End If
     Next

     bolFoundGoodCoil = True
     For k = 1 To intGoodCircuits
      If bolGoodThings(k) Then

      Else
       bolFoundGoodCoil = False
      End If
     Next

     If bolFoundGoodCoil = True Then
      Exit Do
     Else
      sngEWB -= 1
     End If
    Else
     sngEWB -= 1
    End If
   Loop Until sngEWB <= 45

   If Not bolFoundGoodCoil Then
    intGoodCircuits = 0
    strValidCircuitNotice = "No ALL Sensible Circuits were found for this coil."
    Exit Sub
   End If
  Else 'if sngEWB > 0
   'Rating Mode
   AssignToPhyClass()
   clsPhysConfig.SetPhysicalProperties()
   strGlycolNotice = CheckGlycolPercent()
   clsPhysConfig.CalcPhysicalCircuits()
   intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
   Dim newRatingConfiguration As Boolean = CalcGoodCircuits()
   If Not newRatingConfiguration Then
    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
    bolSelectionError = True
    Exit Sub
   End If
   If bolConfigurationError Then Exit Sub
   strValidCircuitNotice = ""
   If Not intGoodCircuits > 0 Then
    strValidCircuitNotice = "No valid circuits were found for this coil, probably due to too low or high water velocity, or too much pressure drop. Adjust your GPM or LFT accordingly."
    Exit Sub
   End If
  End If
  ' With no desired ratio, the first stored circuiting at or above 2.5 fps wins. If none reaches
  ' that, the last row is used with a low-velocity notice.
  If intGoodCircuits > 0 And sngDesiredCircuitRatio = 0 Then
   For i = 1 To intGoodCircuits
    bolFoundGoodCoil = False
    If sngSerp(i, 5) >= cstMinFldVel Then
     bolFoundGoodCoil = True
     sngCircuitRatio = sngSerp(i, 1)
     intNumberOfCircuits = CShort(sngSerp(i, 3))
     intTubesLeft = CShort(sngSerp(i, 7))
     sngGPM = sngSerp(i, 4) * intNumberOfBanks
     sngTubesidePD = sngSerp(i, 6)
     sngDesiredCircuitRatio = sngCircuitRatio   '  Assigns the selected Circuit Ratio as a class level
     sngGlycolVelocity = sngSerp(i, 5)
     If Math.Round(sngGlycolVelocity, 1) >= cstMinFldVel Then strFluidVelocityNotice = "-" Else strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " + Trim(Str(cstMinFldVel)) + " fps"
     Exit For
    End If
   Next
   If bolFoundGoodCoil = False Then
    sngCircuitRatio = sngSerp(intGoodCircuits, 1)
    intNumberOfCircuits = CShort(sngSerp(intGoodCircuits, 3))
    intTubesLeft = CShort(sngSerp(intGoodCircuits, 7))
    sngGPM = sngSerp(intGoodCircuits, 4) * intNumberOfBanks
    sngTubesidePD = sngSerp(intGoodCircuits, 6)
    sngDesiredCircuitRatio = sngCircuitRatio
    sngGlycolVelocity = sngSerp(intGoodCircuits, 5)
    strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " + Trim(Str(cstMinFldVel)) + " fps"
   End If
  ElseIf intGoodCircuits > 0 And sngDesiredCircuitRatio > 0 Then
   ' With a desired ratio, an exact match is preferred, then the first circuiting at or above 2.5
   ' fps, then the last row.
   bolFoundGoodCoil = False
   For i = 1 To intGoodCircuits
    If sngSerp(i, 1) = sngDesiredCircuitRatio Then
     bolFoundGoodCoil = True
     sngCircuitRatio = sngSerp(i, 1)
     intNumberOfCircuits = CShort(sngSerp(i, 3))
     intTubesLeft = CShort(sngSerp(i, 7))
     sngGPM = sngSerp(i, 4) * intNumberOfBanks
     sngTubesidePD = sngSerp(i, 6)
     sngGlycolVelocity = sngSerp(i, 5)
     ' Velocity is rounded to one decimal for the notice, so a matched circuiting at 2.46 fps
     ' counts as meeting 2.5.
     If Math.Round(sngGlycolVelocity, 1) >= cstMinFldVel Then strFluidVelocityNotice = "-" Else strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " + Trim(Str(cstMinFldVel)) + " fps"
     Exit For
    End If
   Next
   If bolFoundGoodCoil = False Then
    For i = 1 To intGoodCircuits
     If sngSerp(i, 5) >= cstMinFldVel Then
      bolFoundGoodCoil = True
      sngCircuitRatio = sngSerp(i, 1)
      intNumberOfCircuits = CShort(sngSerp(i, 3))
      intTubesLeft = CShort(sngSerp(i, 7))
      sngGPM = sngSerp(i, 4) * intNumberOfBanks
      sngTubesidePD = sngSerp(i, 6)
      sngDesiredCircuitRatio = sngCircuitRatio   '  Assigns the selected Circuit Ratio as a class level
      sngGlycolVelocity = sngSerp(i, 5)
      strFluidVelocityNotice = "-"
      Exit For
     End If
    Next
   End If
   If bolFoundGoodCoil = False Then
    sngCircuitRatio = sngSerp(intGoodCircuits, 1)
    intNumberOfCircuits = CShort(sngSerp(intGoodCircuits, 3))
    intTubesLeft = CShort(sngSerp(intGoodCircuits, 7))
    sngGPM = sngSerp(intGoodCircuits, 4) * intNumberOfBanks
    sngTubesidePD = sngSerp(intGoodCircuits, 6)
    sngDesiredCircuitRatio = sngCircuitRatio   '  Assigns the selected Circuit Ratio as a class level
    sngGlycolVelocity = sngSerp(intGoodCircuits, 5)
    strFluidVelocityNotice = "Chilled water velocity of " + sngGlycolVelocity.ToString("N3") + "  is below recommended minimum of " + Trim(Str(cstMinFldVel)) + " fps"
   End If
  End If
  'Determine the Connection Size.
  DetermineConnections(sngGPM / intNumberOfBanks)
  ' Final capacity run with the chosen circuiting. The GPM stored in sngSerp is per bank, so it
  ' was multiplied back by intNumberOfBanks.
  GetCapacity()
 End Sub

 ''' <summary>
 ''' Searches for a coil that meets the desired duty, starting from the given rows and FPI.
 ''' SelectionTest tries circuitings and lowers FPI; when nothing works, rows are added with FPI
 ''' reset to the starting value, up to 12 rows. At least one desired quantity must be given, and
 ''' which ones are accepted depends on whether EWB is set.
 ''' </summary>
 Public Sub Selection(Optional prinovioDataPath As String = "", Optional isDataPathRelative As Boolean = False, Optional isDebug As Boolean = False, Optional doExcludeRefprop As Boolean = False)

  Select Case strTubeDia
   Case "5/8" : intFPImin = cstMin58FPI
   Case Else : intFPImin = cstMin38FPI
  End Select
  sngDesiredCircuitRatio = 0
  strSelectionNotice = ""
  bolSelectionError = False
  ' Without EWB only a sensible target (Qs or LDB) is accepted; with EWB any of LWB, Qt, LDB or Qs
  ' is.
  If sngEWB <= 0 Then
   If (sngDesiredQs <= 0) And (sngDesiredLDB <= 0) Then strSelectionNotice = "You must enter Total Sensible Heat (TSH) or Leaving Dry Bulb (LDB) to Select an all Sensible Coil."
  Else
   If (sngDesiredLWB <= 0) And (sngDesiredQt <= 0) And (sngDesiredLDB <= 0) And (sngDesiredQs <= 0) Then strSelectionNotice = "You must enter Total Heat (TTH) or Leaving Wet Bulb (LWB) to Select a Cooling Coil when using Entering Wet Bulb (EWB)."
  End If

  If Len(strSelectionNotice) > 0 Then bolSelectionError = True : Exit Sub
  ' The starting FPI becomes the ceiling, restored whenever rows change or SelectionTest moves to
  ' another circuiting.
  intMaxFPI = intFPI

  Do
   AssignToPhyClass()
   clsPhysConfig.SetPhysicalProperties()
   strGlycolNotice = CheckGlycolPercent()
   clsPhysConfig.CalcPhysicalCircuits()
   intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
   Dim historicConfiguration As Boolean = CalcGoodCircuits()
   If Not historicConfiguration Then
    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
    bolSelectionError = True
    Exit Sub
   End If
   If bolConfigurationError Then Exit Sub
   If intGoodCircuits > 0 Then
    SelectionTest()
    ' Stops at the first coil that does the duty without excess fluid pressure drop; velocity is
    ' not checked at this point.
    If (bolCoilDoesDuty = True) And (bolTooMuchWPD = False) Then Exit Do
    intRows = CShort(intRows + 1)
    intFPI = intMaxFPI 'the key to making the coil smaller in height is changing the rows first.
    If intRows > 12 Then
     strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
     bolSelectionError = True
     Exit Sub
    End If
    ' Row steps go 3 → 4, 4 → 6 with 5 skipped, and 10 → 12; from 12 the next step, 13, ends the
    ' search.
    Select Case intRows
     Case 5, 7, 9, 11
      intRows += 1
    End Select
   Else
    intRows = CShort(intRows + 1)
    intFPI = intMaxFPI 'the key to making the coil smaller in height is changing the rows first.
    If intRows > 12 Then
     strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
     bolSelectionError = True
     Exit Sub
    End If
    Select Case intRows
     Case 5, 7, 9, 11
      intRows += 1
    End Select
   End If
  Loop
  strFluidVelocityNotice = "-"
  sngDesiredCircuitRatio = sngCircuitRatio

 End Sub

 ''' <summary>
 ''' Tries circuitings from the last stored row of sngSerp back toward row 1. For a passing
 ''' circuiting, FPI is lowered one step at a time, rebuilding the circuiting table each time, and
 ''' the first FPI that fails is undone and recomputed. When pressure drop or velocity is too high,
 ''' it still lowers FPI looking for an acceptable result. After that it moves to the next row with
 ''' FPI back at intMaxFPI.
 ''' </summary>
 Private Sub SelectionTest()
  Dim kk As Short, bolTooMuchMinFloat As Boolean
  kk = intGoodCircuits
  Do
   If kk = 0 Then bolCoilDoesDuty = False : Exit Do
   sngCircuitRatio = sngSerp(kk, 1)
   intNumberOfCircuits = CShort(sngSerp(kk, 3))
   intTubesLeft = CShort(sngSerp(kk, 7))
   sngGPM = sngSerp(kk, 4) * intNumberOfBanks
   bolChangedFlag = True
   GetQT()
   CoilAcceptanceTest()
   ' A circuiting that misses the duty at the current FPI ends the whole test with bolCoilDoesDuty
   ' False, so Selection adds rows.
   If bolCoilDoesDuty = False Then Exit Sub

   If bolTooMuchWPD = False And bolTooMuchWV = False Then
    Do While intFPI > intFPImin
     intFPI = CShort(intFPI - 1)
     AssignToPhyClass()
     clsPhysConfig.SetPhysicalProperties()
     clsPhysConfig.CalcPhysicalCircuits()
     intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
     bolTooMuchMinFloat = CalcGoodCircuits()

     If Not bolTooMuchMinFloat Then
      strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
      bolSelectionError = True
      Exit Sub
     End If
     sngCircuitRatio = sngSerp(kk, 1)
     intNumberOfCircuits = CShort(sngSerp(kk, 3))
     intTubesLeft = CShort(sngSerp(kk, 7))
     sngGPM = sngSerp(kk, 4) * intNumberOfBanks
     bolChangedFlag = True
     GetQT()
     CoilAcceptanceTest()
     ' The first FPI that misses the duty is stepped back up and rerun, so the stored results
     ' match the accepted FPI.
     If bolCoilDoesDuty = False Then
      intFPI = CShort(intFPI + 1)
      AssignToPhyClass()
      clsPhysConfig.SetPhysicalProperties()
      clsPhysConfig.CalcPhysicalCircuits()
      intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
      bolTooMuchMinFloat = CalcGoodCircuits()

      If Not bolTooMuchMinFloat Then
       strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
       bolSelectionError = True
       Exit Sub
      End If

      sngCircuitRatio = sngSerp(kk, 1)
      intNumberOfCircuits = CShort(sngSerp(kk, 3))
      intTubesLeft = CShort(sngSerp(kk, 7))
      sngGPM = sngSerp(kk, 4) * intNumberOfBanks
      bolChangedFlag = True
      GetQT()
      bolCoilDoesDuty = True
      Exit Do
     End If
    Loop
    If bolCoilDoesDuty = True Then Exit Do
   Else
    Do While intFPI > intFPImin
     intFPI = CShort(intFPI - 1)
     AssignToPhyClass()
     clsPhysConfig.SetPhysicalProperties()
     clsPhysConfig.CalcPhysicalCircuits()
     intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
     bolTooMuchMinFloat = CalcGoodCircuits()
     If Not bolTooMuchMinFloat Then
      strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
      bolSelectionError = True
      Exit Sub
     End If
     sngCircuitRatio = sngSerp(kk, 1)
     intNumberOfCircuits = CShort(sngSerp(kk, 3))
     intTubesLeft = CShort(sngSerp(kk, 7))
     sngGPM = sngSerp(kk, 4) * intNumberOfBanks

     bolChangedFlag = True
     GetQT()
     CoilAcceptanceTest()
     If bolCoilDoesDuty = False Then Exit Do
     If bolTooMuchWPD = False And bolTooMuchWV = False Then
      Do While intFPI > intFPImin

       intFPI = CShort(intFPI - 1)
       AssignToPhyClass()
       clsPhysConfig.SetPhysicalProperties()
       clsPhysConfig.CalcPhysicalCircuits()
       intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
       bolTooMuchMinFloat = CalcGoodCircuits()

       If Not bolTooMuchMinFloat Then
        strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
        bolSelectionError = True
        Exit Sub
       End If
       sngCircuitRatio = sngSerp(kk, 1)
       intNumberOfCircuits = CShort(sngSerp(kk, 3))
       intTubesLeft = CShort(sngSerp(kk, 7))
       sngGPM = sngSerp(kk, 4) * intNumberOfBanks
       bolChangedFlag = True
       GetQT()
       CoilAcceptanceTest()
       If (bolCoilDoesDuty = False) Then
        intFPI = CShort(intFPI + 1)
        AssignToPhyClass()
        clsPhysConfig.SetPhysicalProperties()
        clsPhysConfig.CalcPhysicalCircuits()
        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
        bolTooMuchMinFloat = CalcGoodCircuits()

        If Not bolTooMuchMinFloat Then
         strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
         bolSelectionError = True
         Exit Sub
        End If
        sngCircuitRatio = sngSerp(kk, 1)
        intNumberOfCircuits = CShort(sngSerp(kk, 3))
        intTubesLeft = CShort(sngSerp(kk, 7))
        sngGPM = sngSerp(kk, 4) * intNumberOfBanks
        bolChangedFlag = True
        GetQT()
        bolCoilDoesDuty = True
        Exit Do

       End If
      Loop
      If bolCoilDoesDuty = True Then Exit Do
     End If
    Loop
   End If
   ' Success needs the duty met with neither pressure drop nor velocity too high; otherwise the
   ' next lower row is tried at full FPI.
   If bolCoilDoesDuty = True And bolTooMuchWPD = False And bolTooMuchWV = False Then Exit Sub
   kk -= 1
   If kk = 0 Then bolCoilDoesDuty = False : Exit Do
   sngCircuitRatio = sngSerp(kk, 1)
   intNumberOfCircuits = CShort(sngSerp(kk, 3))
   intTubesLeft = CShort(sngSerp(kk, 7))
   sngGPM = sngSerp(kk, 4) * intNumberOfBanks
   bolChangedFlag = True
   intFPI = intMaxFPI
   AssignToPhyClass()
   clsPhysConfig.SetPhysicalProperties()
   clsPhysConfig.CalcPhysicalCircuits()
   intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
   bolTooMuchMinFloat = CalcGoodCircuits()
   If Not bolTooMuchMinFloat Then
    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
    bolSelectionError = True
    Exit Do
   End If
  Loop

 End Sub

 ''' <summary>
 ''' Sets bolCoilDoesDuty by comparing the calculated totals with whichever targets were given, and
 ''' flags excess fluid pressure drop and out-of-range velocity separately. With a desired Qt, a
 ''' desired LWB or an EWB, a positive total heat is checked against LWB, Qt, the initial estimate,
 ''' LDB and Qs according to which targets are set. With no total heat, only sensible heat and LDB
 ''' are checked.
 ''' </summary>
 Private Sub CoilAcceptanceTest()
  Dim sngSCFMTemp As Single, sngMaxPD As Single

  If bolCalcSCFM = True Then sngSCFMTemp = sngSCFM Else sngSCFMTemp = sngCFM
  ' With no desired limit entered the limit is 23. Otherwise the desired limit gets 5 % slack:
  ' 10 becomes 10.53.
  If sngDesiredMaxPD <= 0 Then
   sngMaxPD = 23
  Else
   sngMaxPD = sngDesiredMaxPD / 0.95
  End If
  bolTooMuchWPD = False
  bolCoilDoesDuty = True

  If (sngDesiredQt > 0) Or (sngDesiredLWB > 0) Or (sngEWB > 0) Then 'This first line solves for a rating type coil including ARI certification
   If sngCalcTotalQt > 0 Then

    If (sngDesiredLWB > 0) And (sngCalcLWB > sngDesiredLWB) Then bolCoilDoesDuty = False 'Leaving wetbulb to high
    If (sngDesiredQt > 0) And (sngCalcTotalQt < sngDesiredQt) Then bolCoilDoesDuty = False 'MCT is less than the Desired MCT
    If sngDesiredQt <= 0 And (sngDesiredLWB <= 0) And (sngCalcTotalQt < sngCalcInitialTotalHeatGuess) Then bolCoilDoesDuty = False 'Tot Heat is low
    If sngDesiredQt <= 0 And (sngDesiredLWB <= 0) And (sngDesiredLDB > 0) And (sngCalcLDB > sngDesiredLDB) Then bolCoilDoesDuty = False   'LDB is too high
    If (sngDesiredQt <= 0) And (sngDesiredLWB <= 0) And (sngDesiredLDB <= 0) And (sngCalcTotalQs < sngDesiredQs) Then bolCoilDoesDuty = False   'TSH is too low

   Else
    If sngCalcTotalQs < sngCalcInitialTotalHeatGuess Then bolCoilDoesDuty = False
    If (sngDesiredLDB > 0) And (sngCalcLDB > sngDesiredLDB) Then bolCoilDoesDuty = False
   End If 'If sngCalcTotalQt > 0 Then
  Else
   If (sngCalcLDB > sngDesiredLDB) And (sngDesiredLDB > 0) Then bolCoilDoesDuty = False
   If (sngDesiredQs > 0) And (sngCalcTotalQs < sngDesiredQs) Then bolCoilDoesDuty = False
  End If 'If (sngDesiredQt > 0) Or (sngDesiredLWB > 0) Or (sngEWB > 0) Then


  ' The pressure-drop and velocity flags do not affect bolCoilDoesDuty; callers weigh them
  ' separately.
  If sngTubesidePD > sngMaxPD Then bolTooMuchWPD = True
  If FluidVelocityStatus() < 2 Then bolTooMuchWV = False Else bolTooMuchWV = True
 End Sub

 ''' <summary>
 ''' Runs the certification checks, each of which increments intErrorNum and appends a label plus ",
 ''' " to strARIError, then builds the message. Failures in EDB and FV give "(EDB, FV)" followed by
 ''' the range sentence, and no failure gives "-". Glycol returns NotCertified, odd tubes return
 ''' NotCertified with only that text, other failures return OutsideScope, and none returns
 ''' Certified.
 ''' </summary>
 Private Function ValidARIRange() As AhriCertificationLevel

  intErrorNum = 0
  strARIError = "("

  'Check all parameters here
  Check2RCW()
  CheckFHFL()
  CheckFinSurfaceTemp()
  CheckFaceVelocity()
  CheckEDB()
  CheckEWB()
  CheckFFI()
  CheckTubeVelocity() 'Fluid Velocity
  CheckFluidTemp() 'Fluid Temperature
  CheckReynoldsNumber() 'Must follow velocity test
  CheckSmallFHOddTubes()

  ' Removes the trailing ", " and closes the parenthesis.
  If strARIError <> "(" Then strARIError = Left(strARIError, Len(strARIError) - 2) & ")"

  ' Fins higher than long with at most one failure get the shorter "certified coils" wording.
  If (sngFinHeight > sngFinLength) And (intErrorNum <= 1) Then
   strARIError &= " falls outside the range of AHRI Certified Coils"
  Else
   If strARIError <> "(" Then
    strARIError &= " falls outside the range of Standard Rating Conditions specified in Table 1 of 'AHRI Standard 410'."
   Else
    strARIError = "-"
   End If
  End If

  If intGlycolPercentage > 0 Then
   strARIError = NASNotCertified
   strARICertMessage = ARINotCertified
   Return AhriCertificationLevel.NotCertified 'above scope of Ari 410 Standard would fail
  End If

  ' strARIError starts with "(", so a found label has an index of at least 1 and the > 0 test
  ' detects it.
  If strARIError.IndexOf("Odd tubes in Circuiting") > 0 Then
   strARIError = "Odd tubes in Circuiting"
   strARICertMessage = ARINotCertified
   Return AhriCertificationLevel.NotCertified 'above scope of Ari 410 Standard would fail
  End If

  If intErrorNum > 0 Then
   strARICertMessage = ARICompliance
   Return AhriCertificationLevel.OutsideScope 'not an Ari 410 certified coil but is an AHRI 410 compliant coil and can be used on the jobsite
  Else
   strARICertMessage = ARICertified
   Return AhriCertificationLevel.Certified 'full Ari 410 certification and is a non premium coil
  End If
 End Function

#Region "Water Coil Error Handling "
#Region "Coil Error Include File for Water Coil"

 ''' <summary>
 ''' Every check routine below follows this pattern: when its condition fails, it increments
 ''' intErrorNum and appends its label.
 ''' </summary>
 Private Sub Check2RCW()
  If (intRows < 3) Then
   intErrorNum += 1
   strARIError &= "Rows < 3, "
  End If
 End Sub

 ''' <summary>
 ''' Fins 30 or less high fail when the circuiting leaves tubes over, that is, when intTubesLeft is
 ''' non-zero.
 ''' </summary>
 Private Sub CheckSmallFHOddTubes()
  If (sngFinHeight <= 30) And (intTubesLeft <> 0) Then
   intErrorNum += 1
   strARIError &= "Odd tubes in Circuiting, "
  End If
 End Sub

 Private Sub CheckEDB()
  If (sngEDB < 65) Or (sngEDB > 100) Then
   intErrorNum += 1
   strARIError &= "EDB, "
  End If
 End Sub

 Private Sub CheckFFI()
  If Math.Abs(ffi - 0) > 0.00001 Then
   intErrorNum += 1
   strARIError &= "FFI, "
  End If
 End Sub

 Private Sub CheckFaceVelocity()
  If (sngActFaceVelocity < 200) Or (sngActFaceVelocity > 800) Then
   intErrorNum += 1
   strARIError &= "FV, "
  End If
 End Sub

 Private Sub CheckMinimumFinSurfaceTemp()
  If (finSurfaceTemp < AriMinFinSurfaceTemp) And intGlycolPercentage > 0 Then
   intErrorNum += 1
   strARIError &= "Minimum Fin Surface Temp, "
  End If
 End Sub

 ''' <summary>
 ''' Velocity must lie between 1 fps and 6 fps for glycol, or 8 fps for water.
 ''' </summary>
 Private Sub CheckTubeVelocity()
  Dim Maxgv As Double
  If intGlycolPercentage > 0 Then Maxgv = cstCoolARImaxGV Else Maxgv = cstCoolARImaxWV
  If (sngGlycolVelocity < cstCoolARIminWV) Or (sngGlycolVelocity > Maxgv) Then
   intErrorNum += 1
   strARIError &= "WV, "
  End If
 End Sub

 ''' <summary>
 ''' The EWB range is 60 to 80 with glycol and 60 to 85 for water.
 ''' </summary>
 Private Sub CheckEWB()
  Dim MaxEWBC As Double
  If intGlycolPercentage > 0 Then MaxEWBC = cstCoolARImaxEWBG Else MaxEWBC = cstCoolARImaxEWB
  If (sngEWB < cstCoolARIminEWB) Or (sngEWB > MaxEWBC) Then
   intErrorNum += 1
   strARIError &= "EWB, "
  End If
 End Sub

 ''' <summary>
 ''' Reynolds number must exceed 700 with glycol or 3100 with water. It uses the value left by the
 ''' last GetTotalExternalArea call, so capacity must be current.
 ''' </summary>
 Private Sub CheckReynoldsNumber()
  Dim Minre As Double
  If intGlycolPercentage > 0 Then Minre = cstCoolARIminReynoldsG Else Minre = cstCoolARIminReynolds
  If dblReynoldsNum <= Minre Then
   intErrorNum += 1
   strARIError &= "Reynolds Num, "
  End If
 End Sub

 ''' <summary>
 ''' Entering fluid must be 0 to 90 °F with glycol, or 35 to 65 °F for water.
 ''' </summary>
 Private Sub CheckFluidTemp()
  Dim Maxegt As Double, Minegt As Double
  If intGlycolPercentage > 0 Then Minegt = cstCoolARIminEGT : Maxegt = cstCoolARImaxEGT Else Minegt = cstCoolARIminEWT : Maxegt = cstCoolARImaxEWT
  If (sngEWT < Minegt) Or (sngEWT > Maxegt) Then
   intErrorNum += 1
   strARIError += "EWT, "
  End If
 End Sub

 Private Sub CheckForGlycol()
  If (intGlycolPercentage > 0) Then
   intErrorNum += 1
   strARIError += "Glycol, "
  End If
 End Sub

 ''' <summary>
 ''' Skips the check until a calculation has stored a fin temperature; only glycol coils below 32 °F
 ''' fail it.
 ''' </summary>
 Private Sub CheckFinSurfaceTemp()
  If finSurfaceTemp Is Nothing Then Exit Sub
  If (finSurfaceTemp < AriMinFinSurfaceTemp) And (intGlycolPercentage > 0) Then
   intErrorNum += 1
   strARIError &= "Fin Temp < " & AriMinFinSurfaceTemp & "°F, "
  End If
 End Sub

 Private Sub CheckTubeWallSurfaceTemp()
  Dim Mints As Single, numPerc As Short
  If strGlycolType = "PROPYLENE" Then
   numPerc = intGlycolPercentage
   Select Case numPerc
    Case 0 To 9
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, 32, 26))
    Case 10 To 19
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, 26, 18))
    Case 20 To 29
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, 18, 7))
    Case 30 To 39
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, 7, -8))
    Case 40 To 49
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, -8, -29))
    Case 50 To 59
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, -29, -55))
    Case 60
     Mints = -55
    Case Else
   End Select
  ElseIf strGlycolType = "ETHYLENE" Then
   Select Case intGlycolPercentage
    Case 0 To 9
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, 32, 23))
    Case 10 To 19
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, 23, 14))
    Case 20 To 29
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, 14, 2))
    Case 30 To 39
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, 2, -13))
    Case 40 To 49
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, -13, -36))
    Case 50 To 59
     Mints = CSng(GlycolProp.LI(intGlycolPercentage, -36, -70))
    Case 60
     Mints = -70
    Case Else
   End Select
  Else
   Exit Sub 'non-glycol fluid being used, no temp check required.
  End If
  If tubeWallSurfaceTemp < Mints Then
   intErrorNum += 1
   strARIError &= String.Format("Tube Temp < {0}°F, ", Mints)
  End If
 End Sub

 ''' <summary>
 ''' Fin height above fin length counts as one failure, and ValidARIRange also uses it to pick the
 ''' message wording.
 ''' </summary>
 Private Sub CheckFHFL()
  If sngFinHeight > sngFinLength Then
   intErrorNum += 1
   strARIError &= "FH > FL, "
  End If
 End Sub
#End Region
#End Region

#Region "Set and Get Blocks"
 ''' <summary>
 ''' Recomputes when inputs have changed, then grades the current results. The two message getters
 ''' below return text from the latest call to this function.
 ''' </summary>
 Public Function GetARICert() As AhriCertificationLevel
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()
  Return ValidARIRange()
 End Function

 Public Function GetARIErrorMessage() As String
  Return strARIError
 End Function
 Public Function GetARICertMessage() As String
  Return strARICertMessage
 End Function
 ''' <summary>
 ''' Each getter here reruns SetSCFM and GetCapacity only while bolChangedFlag is set, then returns
 ''' the stored value.
 ''' </summary>
 Public Function GetQT() As Single
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()
  Return sngCalcTotalQt
 End Function
 Public Function GetQs() As Single
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()
  Return sngCalcTotalQs
 End Function
 ''' <summary>
 ''' Only SetSCFM runs here, and the per-bank standard flow is multiplied back by intNumberOfBanks.
 ''' </summary>
 Public Function GetSCFM() As Single
  If bolChangedFlag = True Then SetSCFM()
  Return sngSCFM * intNumberOfBanks
 End Function
 Public Function GetFV() As Single
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()
  Return sngActFaceVelocity
 End Function
 Public Function GetLDB() As Single
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()
  Return sngCalcLDB
 End Function
 Public Function GetAirPD() As Single
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()
  Return sngAirsidePD
 End Function
 Public Function GetFluidPD() As Single
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()
  Return sngTubesidePD
 End Function
 Public Function GetLWB() As Single
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()

  Return sngCalcLWB
 End Function

 ''' <summary>
 ''' CalcGoodCircuits uses this as its evaluation step: with bolChangedFlag raised, it runs a full
 ''' capacity solve and returns the resulting LWT.
 ''' </summary>
 Public Function GetLeavingLiquidTemp() As Single
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()

  Return sngLWT
 End Function
 ''' <summary>
 ''' Returns the GPM for all banks, as held in sngGPM.
 ''' </summary>
 Public Function GetGPM() As Single
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()

  Return sngGPM
 End Function
 Public Function GetLeavingLiquidVelocity() As Single
  If bolChangedFlag = True Then SetSCFM() : GetCapacity()

  Return sngGlycolVelocity
 End Function

 ''' <summary>
 ''' The setters from here on raise bolChangedFlag, so the next getter recomputes, except where
 ''' noted.
 ''' </summary>
 Public WriteOnly Property EnableDebug As Boolean
  Set(ByVal value As Boolean)
   bolEnableDebug = value
   bolChangedFlag = True
  End Set
 End Property

 Public WriteOnly Property ProgramLimits() As Boolean
  Set(ByVal value As Boolean)
   bolProgramLimits = value
   bolChangedFlag = True
  End Set
 End Property

 Public WriteOnly Property RatingMode() As Boolean
  Set(ByVal property_value As Boolean)
   bolRatingMode = property_value
   bolChangedFlag = True
  End Set
 End Property

 Public WriteOnly Property CoilType() As String
  Set(ByVal Value As String)
   ' Stored upper-cased; CheckGlycolPercent compares it with CW and HW.
   strCoilType = UCase(Value)
   bolChangedFlag = True
  End Set
 End Property

 Public Property NumRows() As Short
  Set(ByVal Value As Short)
   intRows = Value
   bolChangedFlag = True
  End Set
  Get
   Return intRows
  End Get
 End Property

 Public WriteOnly Property CoilQty() As Short
  Set(ByVal Value As Short)
   ' Number of banks. Airflow, GPM and capacities are divided or multiplied by it, so it must be
   ' non-zero before any calculation.
   intNumberOfBanks = Value
   bolChangedFlag = True
  End Set
 End Property

 Public WriteOnly Property FinH() As Double ' made the finH a double and not an integer
  Set(ByVal Value As Double)
   sngFinHeight = CSng(Value)
   bolChangedFlag = True
  End Set
 End Property 'FinH

 Public WriteOnly Property FinL() As Double ' made the finL a double and not an integer
  Set(ByVal Value As Double)

   sngFinLength = CSng(Value)

   bolChangedFlag = True

  End Set

 End Property 'FinL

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

 End Property 'CalcSCFM

 Public WriteOnly Property BP() As Single
  Set(ByVal Value As Single)
   sngBPHG = Value
   ' Both forms are stored. 25 gives 25/29.921 × 14.696 ≈ 12.28, and 29.921 gives exactly 14.696,
   ' which selects the fitted enthalpy path in CalcInitialTotalHeatGuess.
   sngBP = CSng((sngBPHG / 29.921) * 14.696)
   bolChangedFlag = True
  End Set
 End Property

 Public WriteOnly Property EDB() As Single
  Set(ByVal Value As Single)

   sngEDB = Value
   bolChangedFlag = True
  End Set

 End Property 'EDB

 ''' <summary>
 ''' Readable so callers can see the EWB that Rating's search settled on.
 ''' </summary>
 Public Property EWB() As Single
  Set(ByVal Value As Single)
   sngEWB = Value
   bolChangedFlag = True
  End Set
  Get
   Return sngEWB
  End Get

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

 End Property 'WaterDT

 Public WriteOnly Property GPM() As Single
  Set(ByVal Value As Single)
   ' GPM for all banks. In CalcGPM mode CalcGoodCircuits overwrites it with its solved value.
   sngGPM = Value
   bolChangedFlag = True
  End Set

 End Property 'GPM

 Public WriteOnly Property GlycolType() As String
  Set(ByVal Value As String)

   ' Stored upper-cased; GlycolSpecificHeat explains how it selects the property curves.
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

 End Property 'DesiredLDB

 Public WriteOnly Property DesiredLWB() As Single
  Set(ByVal Value As Single)

   sngDesiredLWB = Value
   bolChangedFlag = True
  End Set

 End Property 'DesiredLWB

 Public WriteOnly Property DesiredQt() As Single
  Set(ByVal Value As Single)

   sngDesiredQt = Value
   bolChangedFlag = True
  End Set

 End Property 'DesiredQt

 Public WriteOnly Property DesiredQs() As Single
  Set(ByVal Value As Single)

   sngDesiredQs = Value
   bolChangedFlag = True
  End Set

 End Property 'DesiredQs

 Public WriteOnly Property DesiredMaxPD() As Single
  Set(ByVal Value As Single)

   sngDesiredMaxPD = Value
   bolChangedFlag = True
  End Set

 End Property 'DesiredMaxPD

 Public WriteOnly Property FinMaterial() As String
  Set(ByVal Value As String)
   strFinMaterial = Value
   bolChangedFlag = True
  End Set
 End Property

 Public Property FPI() As Short
  Set(ByVal Value As Short)

   intFPI = Value
   bolChangedFlag = True
  End Set
  Get
   Return intFPI
  End Get

 End Property 'FPI

 Public WriteOnly Property FinThickness() As Double
  Set(ByVal Value As Double)
   sngFinThickness = CSng(Value)
   bolChangedFlag = True
  End Set

 End Property 'FinThickness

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

 Public ReadOnly Property TubeWallSurfaceTemperature() As Single
  Get
   Return tubeWallSurfaceTemp
  End Get
 End Property

 Public ReadOnly Property FinSurfaceTemperature() As Single
  Get
   ' CSng turns the Nothing held before any calculation into 0.
   Return CSng(finSurfaceTemp)
  End Get
 End Property

 ''' <summary>
 ''' Set by the selection routines for each circuiting tried.
 ''' </summary>
 Public Property CircuitRatio() As Single
  Set(ByVal Value As Single)
   sngCircuitRatio = Value
   bolChangedFlag = True
  End Set
  Get
   Return sngCircuitRatio
  End Get
 End Property

 ''' <summary>
 ''' Zero lets Rating choose a circuiting by velocity. Selection resets it to 0 on entry and stores
 ''' its choice at the end.
 ''' </summary>
 Public Property DesiredCircuitRatio() As Single
  Set(ByVal Value As Single)
   sngDesiredCircuitRatio = Value
   bolChangedFlag = True
  End Set
  Get
   Return sngDesiredCircuitRatio
  End Get
 End Property

 Public WriteOnly Property ConnectSizingMethod() As String
  Set(ByVal Value As String)
   strConnectSizingMethod = Value
   bolChangedFlag = True
  End Set
 End Property

 ''' <summary>
 ''' The setter supplies the manual size; the getter returns the size last chosen by
 ''' DetermineConnections, which can differ.
 ''' </summary>
 Public Property ConnectSize() As Single
  Set(ByVal Value As Single)
   sngGivenConnectSize = Value
   bolChangedFlag = True
  End Set
  Get
   Return sngConnectSize
  End Get
 End Property

 ''' <summary>
 ''' The setter supplies the manual count; the getter returns the count DetermineConnections last
 ''' used.
 ''' </summary>
 Public Property ConnectNum() As Short
  Set(ByVal Value As Short)
   intGivenNumConnections = Value
   bolChangedFlag = True
  End Set
  Get
   Return intNumConnections
  End Get
 End Property

 ''' <summary>
 ''' DetermineConnections overwrites this label on every run, so a value set here lasts only until
 ''' the next calculation.
 ''' </summary>
 Public Property ConnMaterialType() As String
  Set(ByVal Value As String)
   strConnMaterialType = Value
   bolChangedFlag = True
  End Set
  Get
   Return strConnMaterialType
  End Get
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


 End Property 'GoodCircuits

 Public ReadOnly Property TubesLeft() As Short
  Get
   Return intTubesLeft
  End Get

 End Property 'TubesLeft

 ''' <summary>
 ''' Returns a copy of sngSerp, so callers cannot alter the stored table. The table exists only
 ''' after Rating or Selection has run CalcGoodCircuits.
 ''' </summary>
 Public ReadOnly Property CircuitingInfo() As Single(,)
  Get
   Return CType(sngSerp.Clone(), Single(,))
  End Get

 End Property 'CircuitingInfo

 Public ReadOnly Property SelectionError() As Boolean
  Get
   Return bolSelectionError
  End Get


 End Property 'SelectionError

 Public ReadOnly Property CoilDoesDuty() As Boolean
  Get
   Return bolCoilDoesDuty
  End Get

 End Property 'CoilDoesDuty

 Public ReadOnly Property ConfigurationError() As Boolean
  Get
   Return bolConfigurationError
  End Get


 End Property 'ConfigurationError

 Public ReadOnly Property ConfigurationErrorDescription() As String
  Get
   Return strConfigurationErrorDescription
  End Get
 End Property 'ConfigurationErrorDescription

 ''' <summary>
 ''' Public wrapper around bConnectSizingMethodChanged. DetermineConnections sets it True, and only
 ''' this setter clears it.
 ''' </summary>
 Public Property bolConnectSizingMethodChanged() As Boolean
  Get
   Return bConnectSizingMethodChanged

  End Get
  Set(ByVal value As Boolean)
   bConnectSizingMethodChanged = value
  End Set
 End Property 'bolConnectSizingMethodChanged

 Public ReadOnly Property ConnectSizingMethodChanged() As Boolean
  Get
   Return bolConnectSizingMethodChanged
  End Get


 End Property 'ConnectSizingMethodChanged

 Public ReadOnly Property ValidCircuitNotice() As String
  Get
   Return strValidCircuitNotice
  End Get
 End Property 'ValidCircuitNotice

 Public ReadOnly Property GlycolNotice() As String
  Get
   Return strGlycolNotice
  End Get
 End Property 'GlycolNotice


 Public ReadOnly Property FluidVelocityNotice() As String
  Get
   Return strFluidVelocityNotice
  End Get
 End Property 'FluidVelocityNotice

 Public ReadOnly Property SelectionNotice() As String
  Get
   Return strSelectionNotice
  End Get


 End Property 'SelectionNotice

 Public WriteOnly Property Elevation() As Short
  Set(ByVal Value As Short)

   intElevation = Value

  End Set

 End Property 'Elevation

 ''' <summary>
 ''' Fixed descriptions keyed by tube diameter; any unlisted diameter gives NA.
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
   If strTubeDia = "1/2" Then
    Return "Smooth"
   ElseIf strTubeDia = "5/8" Then
    Return "Smooth"
   Else
    Return "NA"
   End If
  End Get


 End Property

 Public ReadOnly Property TubeSpacing() As String
  Get
   If strTubeDia = "1/2" Then
    ' XML literals let the text carry inch marks without escaping quotes, and .Value returns the
    ' element text.
    Return <String>1.25" x 1.083"</String>.Value
   ElseIf strTubeDia = "5/8" Then
    Return <string>1.5" x 1.299"</string>.Value
   ElseIf strTubeDia = "1-1/8" Then
    Return <String>3.0" x 1 row</String>.Value
   Else
    Return "NA"
   End If
  End Get


 End Property 'TubeSpacing

 ''' <summary>
 ''' Does not raise bolChangedFlag, so a new fouling value reaches the results only when another
 ''' input change or a selection step forces a recompute.
 ''' </summary>
 Public WriteOnly Property FluidFoulingFactor() As Single
  Set(ByVal Value As Single)
   ffi = Value
  End Set

 End Property 'FluidFoulingFactor

 Public WriteOnly Property DesiredLWT() As Single
  Set(ByVal Value As Single)

   sngDesiredLWT = Value

  End Set

 End Property 'DesiredLWT

 Public WriteOnly Property DesiredGPM() As Single
  Set(ByVal Value As Single)

   sngDesiredGPM = Value

  End Set

 End Property 'DesiredGPM

 Public WriteOnly Property DesiredPD() As Single
  Set(ByVal Value As Single)

   sngDesiredPD = Value

  End Set
 End Property 'DesiredPD
#End Region

#Region "Get Routines"

 Public ReadOnly Property OutACFM As Double
  Get
   Return dblOutACFM
  End Get
 End Property

 Public ReadOnly Property OutAPD As Double
  Get
   Return dblOutAPD
  End Get

 End Property

 Public ReadOnly Property OutFaceVelocity As Double
  Get
   Return dblOutFaceVelocity
  End Get
 End Property

 Public ReadOnly Property OutFluidPD As Double
  Get
   Return dblOutFluidPD
  End Get

 End Property

 Public ReadOnly Property OutFluidVelocity As Double
  Get
   Return dblOutFluidVelocity
  End Get
 End Property

 Public ReadOnly Property OutFPI As Integer
  Get
   Return intOutFPI

  End Get

 End Property

 Public ReadOnly Property OutGPM As Double
  Get
   Return dblOutGPM
  End Get

 End Property

 Public ReadOnly Property OutLDB As Double
  Get
   Return dblOutLDB
  End Get

 End Property

 Public ReadOnly Property OutLWB As Double
  Get
   Return dblOutLWB
  End Get

 End Property

 Public ReadOnly Property OutLWT As Double
  Get
   Return dblOutLWT
  End Get

 End Property

 Public ReadOnly Property OutQS As Double
  Get
   Return dblOutQS
  End Get

 End Property

 Public ReadOnly Property OutQT As Double
  Get
   Return dblOutQT
  End Get

 End Property

 Public ReadOnly Property OutReturnConn As String
  Get
   Return strOutReturnConn
  End Get


 End Property

 Public ReadOnly Property OutRows As Integer
  Get
   Return intOutRows

  End Get

 End Property

 Public ReadOnly Property OutSCFM As Double
  Get
   Return dblOutSCFM
  End Get
 End Property

 Public ReadOnly Property OutSupplyConn As String
  Get
   Return strOutSupplyConn
  End Get

 End Property
#End Region

End Class
