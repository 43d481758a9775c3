' Rates a hot-water or glycol heating coil from the entering air and fluid conditions, flows and
' fin/tube geometry held in the class-wide fields. It produces leaving fluid temperature, heat
' transferred, leaving air dry bulb, tube wall temperature, and air- and fluid-side pressure
' drops. SetSCFM must run before GetCapacity. GetCapacity calls CalculateConstantStuff to rebuild
' clsPhysConfig and derive areas and face velocities, then iterates mean fluid temperature and
' tube wall temperature using the glycol property wrappers, HTFactorG and GetAirSideEffectiveness.
' Option Compare Text makes every string comparison here case-insensitive, including Select Case
' on glycol and coil type.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO

Partial Public Class PRINOVIO_HWCoil
	
	'Memory Variables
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
	Private strOutTubeSpacing As String
	
	''' <summary>
	''' Helper calculators. GetCapacity replaces AirPDrop, FluidPDrop and clsRadRaw with fresh
	''' instances on each run, and CalculateConstantStuff replaces clsPhysConfig, so state left on
	''' these objects by an earlier rating is not reused.
	''' </summary>
	Private GlyP As GlycolProp
	Private AirPDrop As AirPD
	Private FluidPDrop As FluidPD
	Private clsRadRaw As RaDRaW
	Private clsPhysConfig As PhysicalConfig

	
	'any class wide flags and variables
	Private bolChangedFlag As Boolean
	Private bolRatingMode As Boolean
	Private bolProgramLimits As Boolean
	Private bolSelectionError As Boolean
    Private bolCalcSCFM As Boolean
	Private bolCalcGPM As Boolean
    Private bolConnectSizingMethodChanged As Boolean
    Private bolConfigurationError As Boolean

	Private bolEnableDebug As Boolean
    Dim bolCoilDoesDuty, bolTooMuchWPD, bolTooMuchWV As Boolean
	
	'class wide counters and indexes
	Private intGoodCircuits As Short
	Private intTubesLeft As Short
	Private intNumberOfCircuits As Short
	Private intGoodPhysicalCircuits As Short
	Private intRows As Short
    Private intNumberOfBanks As Short
    Private intFPI As Short
	Private intNumConnections As Short
	Private intGlycolPercentage As Short
	Private intGivenNumConnections As Short
	Private intFPImin As Short
	Private intMaxFPI As Short
	Private intElevation As Short
	Private intErrorNum As Short
	Private intDebugFileNum As Short
	
	'class wide static values
	Private dblMeanGT As Double
    Private dblTotalCrossSectionalArea As Double
    ''' <summary>
    ''' dblRaD is the air-side value from clsRadRaw and dblRmD is what clsPhysConfig.GetRmd derives
    ''' from it; GetCapacity sums the two as the external part of total resistance.
    ''' </summary>
    Private dblRmD, dblRaD As Double
	Private dblRaW As Double
	Private dblRmW As Double
	Private dblReynoldsNum As Double
	
	'class variables for conditions
	Private sngBPHG, sngBP As Single
    Private sngCFMProvided, sngCFM, sngSCFM As Single
	Private sngAirMassFlow As Single
	Private sngEDB, sngEWB, sngEWT, sngLWT As Single
	Private sngGPM As Single
	Private sngWaterDT As Single
	Private sngFinHeight, sngFinLength As Single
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

	''' <summary>
	''' GetCapacity resets this to 1 before each use.
	''' </summary>
	Private sngCapacityAdjustment As Single
	
    Private sngDesiredLWB As Single
	Private sngCalcQs As Single
	Private sngCalcTotalQs As Single
	Private sngDesiredQs As Single
	Private sngCalcQt As Single
	Private sngCalcTotalQt As Single
	Private sngDesiredQt As Single
	Private sngCalcInitialTotalHeatGuess As Single
	Private sngDesiredLDB As Single
	Private sngCalcLDB As Single

	Private sngGlycolVelocity As Single
	Private sngTotalGlycolFlowRate As Single
	''' <summary>
	''' SetSCFM sets this to 0, and GetCapacity passes it to AirPD.
	''' </summary>
	Private sngWetPortion As Single
	Private sngTotalExternalArea As Single
	Private sngTubesidePD As Single
	Private sngAirsidePD As Single
	Private sngDesiredMaxPD As Single
	Private sngVolume As Single

    Private strGlycolType, strCoilType, strFinMaterial, strTubeDia, strFinType As String
    Private strTubeEnhancement As String
	Private strHand, strManufacturer, strCompany As String
	Private strGlycolNotice As String
	Private strFluidVelocityNotice As String
	Private strValidCircuitNotice As String
	Private strSelectionNotice As String
	Private strConnectSizingMethod As String
    Private strARIError As String
    Private strARICertMessage As String
    Private strConfigurationErrorDescription As String

	''' <summary>
	''' Added to the inverse fluid film coefficient when GetCapacity forms the tube resistance.
	''' </summary>
	Private ffi As Single
	
	''' <summary>
	''' Final tube wall temperature from GetCapacity's second loop.
	''' </summary>
	Private tubeWallSurfaceTemp As Single

    'ARI 410 min/max limit adjustments - On Heating Rating these are static constants.
    Const cstHeatARIminFV As Short = 100
    Const cstHeatARImaxFV As Short = 1500
    Const cstHeatARIminEDB As Short = 0
    Const cstHeatARImaxEDB As Short = 100
    Const cstHeatARIminEDBG As Short = -20
    Const cstHeatARIminWV As Double = 0.5
    Const cstHeatARImaxWV As Short = 8
    Const cstHeatARImaxGV As Short = 8
    Const cstHeatARImaxGV_User As Short = 6
    Const cstHeatARImaxGV_Admin As Short = 8
    Const cstHeatARIminEWT As Short = 120
    Const cstHeatARImaxEWT As Short = 250
    Const cstHeatARIminEGT As Short = 0
    Const cstHeatARImaxEGT As Short = 200
    Const cstHeatARIminReynoldsG As Short = 700
    Const cstHeatARIminReynolds As Short = 3100
    ''' <summary>
    ''' CheckGlycolPercent uses this as the threshold below which entering fluid temperature (CW) or
    ''' entering dry bulb (HW) triggers a freeze-protection check.
    ''' </summary>
    Const AriMinTubeWallSurfaceTemp As Single = 32
    Private debugFileStream As System.IO.FileStream

	''' <summary>
	''' Program velocity limits. FluidVelocityStatus tests these before the rating-range ones, so a
	''' velocity outside them reports 2 or 4 even when it is also outside that range.
	''' </summary>
	Const cstHeatminWV As Double = 0.5
	Const cstHeatmaxWV As Short = 6
    Const cstHeatmaxGV As Short = 6

    Const cstMin38FPI As Short = 8
    Const cstMin12FPI As Short = 8
    Const cstMin58FPI As Short = 6

    Const ARICertified As String = "Certified in accordance with the AHRI Forced-Circulation Air-Cooling and Air-Heating Coils Certification Program which is based on AHRI Standard 410 within the Range of Standard Rating Conditions listed in Table 1 of the Standard.  Certified units may be found in the AHRI Directory at www.ahridirectory.org."
	Const ARICompliance As String = "Coil is outside the scope of AHRI Standard 410."
	Const ARINotCertified As String = "Coil is NOT certified by AHRI"

    Const NASNotCertified As String = "Coil is outside the scope of AHRI Standard 410. The calculations used to predict coil performance are the same as those used for coils within the scope of AHRI Standard 410."

    Public isAHRI410Certified As Boolean
    Public isAHRICertified As Boolean

    Private _validCircuitCount As Integer

	''' <summary>
	''' Creates the helper calculators so they are not Nothing before GetCapacity first runs.
	''' </summary>
	Public Sub New()
		GlyP = New GlycolProp
		AirPDrop = New AirPD
		FluidPDrop = New FluidPD
		clsRadRaw = New RaDRaW
		clsPhysConfig = New PhysicalConfig
	End Sub

	''' <summary>
	''' Copies the coil setup fields onto clsPhysConfig and logs each value after assignment.
	''' CalculateConstantStuff replaces clsPhysConfig with a new instance that only receives its own
	''' list, so CoilType, Hand and ProgramLimits set here do not survive a GetCapacity run.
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
			WriteToDebugLog(".ProgramLimits = " & CStr(bolProgramLimits), False)
			WriteToDebugLog(".CoilType = " & strCoilType, False)
			WriteToDebugLog(".NumRows = " & CStr(CInt(intRows)), False)
			WriteToDebugLog(".FH = " & CStr(sngFinHeight), False)
			WriteToDebugLog(".FinMaterial = " & strFinMaterial, False)
			WriteToDebugLog(".FPI = " & CStr(CInt(intFPI)), False)
			WriteToDebugLog(".FinThickness = " & CStr(sngFinThickness), False)
			WriteToDebugLog(".Hand = " & strHand, False)
			WriteToDebugLog(".Manufacturer = " & strManufacturer, False)
			WriteToDebugLog(".TubeDiam = " & strTubeDia, False)
			WriteToDebugLog(".TubeWallThick = " & CStr(sngTubeWallThickness), False)
		End With
		WriteToDebugLog("AssignToPhyClass() - Finished assigning coil properties to CoilEngine.", False)
	End Sub

	''' <summary>
	''' Each glycol property wrapper first sets percentage and temperature on the shared GlyP,
	''' because the getter reads both. Any type other than PROPYLENE, including WATER, falls to the
	''' ethylene getter. The temperature is passed ByRef but not changed.
	''' </summary>
	Private Function GlycolSpecificHeat(ByRef GlycolTemperature As Double) As Double
		GlyP.PercentGlycol = intGlycolPercentage
		GlyP.GlycolTemperature = GlycolTemperature
		Select Case strGlycolType
			Case "PROPYLENE"
				Return GlyP.GetPropSpecificHeat()
			Case Else
				Return GlyP.GetEthSpecificHeat()
		End Select
	End Function

	''' <summary>
	''' GetCapacity divides this result by 62.4 to get dg, which then scales flow rate, velocity and
	''' kinematic viscosity.
	''' </summary>
	Private Function GlycolSpecificGravity(ByRef GlycolTemperature As Double) As Double
		GlyP.PercentGlycol = intGlycolPercentage
		GlyP.GlycolTemperature = GlycolTemperature
		Select Case strGlycolType
			Case "PROPYLENE"
				Return GlyP.GetPropSpecificGravity()
			Case Else
				Return GlyP.GetEthSpecificGravity()
		End Select
	End Function

	Private Function GlycolThermalConductivity(ByRef GlycolTemperature As Double) As Double
		GlyP.PercentGlycol = intGlycolPercentage
		GlyP.GlycolTemperature = GlycolTemperature
		Select Case strGlycolType
			Case "PROPYLENE"
				Return GlyP.GetPropThermalConductivity()
			Case Else
				Return GlyP.GetEthThermalConductivity()
		End Select
	End Function

	''' <summary>
	''' GetCapacity calls this at both the assumed mean fluid temperature and the assumed tube wall
	''' temperature.
	''' </summary>
	Private Function GlycolViscosity(ByRef GlycolTemperature As Double) As Double
		GlyP.PercentGlycol = intGlycolPercentage
		GlyP.GlycolTemperature = GlycolTemperature
		Select Case strGlycolType
			Case "PROPYLENE"
				Return GlyP.GetPropViscosity()
			Case Else
				Return GlyP.GetEthViscosity()
		End Select
	End Function

	''' <summary>
	''' Returns "-" when no freeze warning applies. Below 32, a cubic in the checked temperature
	''' gives the required glycol percent. For example, PROPYLENE at 20 gives 35.882 − 14.882 −
	''' 3.322 − 0.284 ≈ 17.4, so a 10% mix yields the notice. Unknown glycol types require 0%, so on
	''' CW they never warn.
	''' </summary>
	Private Function CheckGlycolPercent() As String
		Dim strNotice As String = "-"
		Dim sngRequiredPercent As Single
		If strCoilType = "CW" And sngEWT < AriMinTubeWallSurfaceTemp Then
			Select Case Trim(strGlycolType)
				Case "PROPYLENE"
					sngRequiredPercent = CSng(35.882 - 0.74411 * sngEWT - 0.0083052 * sngEWT ^ 2 - 3.5542E-05 * sngEWT ^ 3)
				Case "ETHYLENE"
					sngRequiredPercent = CSng(31.124 - 0.75084 * sngEWT - 0.0059516 * sngEWT ^ 2 - 1.3168E-05 * sngEWT ^ 3)
				Case Else
					sngRequiredPercent = 0
			End Select
			If intGlycolPercentage < sngRequiredPercent Then strNotice = "Current entering fluid temperature requires a " & String.Format("{0:##.#}%", sngRequiredPercent) & " glycol mixture to prevent freezing."
		ElseIf strCoilType = "HW" And sngEDB < AriMinTubeWallSurfaceTemp Then
			Select Case Trim(strGlycolType)
				Case "PROPYLENE"
					sngRequiredPercent = CSng(35.882 - 0.74411 * sngEDB - 0.0083052 * sngEDB ^ 2 - 3.5542E-05 * sngEDB ^ 3)
				Case "ETHYLENE"
					sngRequiredPercent = CSng(31.124 - 0.75084 * sngEDB - 0.0059516 * sngEDB ^ 2 - 1.3168E-05 * sngEDB ^ 3)
				Case Else
					sngRequiredPercent = 0
			End Select
			' On HW, WATER is tested before the percentage comparison, so plain water always gets
			' the notice whatever the percentage field holds.
			If Trim(strGlycolType) = "WATER" Then
				strNotice = "A water - glycol mixture is required to protect coil if fluid flow is interrupted at the specified EDB."
			ElseIf intGlycolPercentage < sngRequiredPercent Then
				strNotice = "A " & String.Format("{0:##.#}%", sngRequiredPercent) & " glycol mixture is required to protect coil if fluid flow is interrupted at the specified EDB."
			End If
		End If
		Return strNotice
	End Function

	''' <summary>
	''' Classifies sngGlycolVelocity, which is used for water too: 2 below the program minimum, 4
	''' above the program maximum, 1 outside the rating range, otherwise the default 0. The first
	''' match wins, so water at 7 returns 4 and at 0.4 returns 2. A glycol percentage above 0
	''' selects the glycol maxima.
	''' </summary>
	Private Function FluidVelocityStatus() As Short
		Dim intStatus As Short
		If intGlycolPercentage > 0 Then
			If sngGlycolVelocity < cstHeatminWV Then
				intStatus = 2
			ElseIf sngGlycolVelocity > cstHeatmaxGV Then
				intStatus = 4
			ElseIf sngGlycolVelocity < cstHeatARIminWV Or sngGlycolVelocity > cstHeatARImaxGV Then
				intStatus = 1
			End If
		Else
			If sngGlycolVelocity < cstHeatminWV Then
				intStatus = 2
			ElseIf sngGlycolVelocity > cstHeatmaxWV Then
				intStatus = 4
			ElseIf sngGlycolVelocity < cstHeatARIminWV Or sngGlycolVelocity > cstHeatARImaxWV Then
				intStatus = 1
			End If
		End If
		Return intStatus
	End Function

	''' <summary>
	''' Hyperbolic helpers built from Math.Exp for the two-row effectiveness formula; very large x
	''' makes Math.Exp return Infinity.
	''' </summary>
	Private Function cosh(ByRef x As Double) As Double
		Return (Math.Exp(x) + Math.Exp(-x)) / 2
	End Function

	Private Function sinh(ByRef x As Double) As Double
		Return (Math.Exp(x) - Math.Exp(-x)) / 2
	End Function

	''' <summary>
	''' Returns air-side effectiveness from c0 and ratio M using a row-count-specific formula: one
	''' row, two rows (half-row terms combined through cosh/sinh), or three and more. M = 0, or M =
	''' 1 for three rows, takes the limiting form that avoids dividing by zero. For example, c0 = 1
	''' and M = 0 give 1 − e^-1 ≈ 0.632. An intRows of 0 or less returns 0.
	''' </summary>
	Private Function GetAirSideEffectiveness(ByRef c0 As Double, ByRef M As Double) As Double
		Dim dblHalfRow, dblEffectiveness As Double
		If intRows = 1 Then
			If M = 0 Then
				dblEffectiveness = 1 - Math.Exp(-c0)
			Else
				dblEffectiveness = (1 - Math.Exp(-M * (1 - Math.Exp(-c0)))) / M
			End If
		ElseIf intRows = 2 Then
			If M = 0 Then
				dblEffectiveness = 1 - Math.Exp(-c0)
			Else
				dblHalfRow = 1 - Math.Exp(-c0 / 2)
				dblEffectiveness = 1 / M * (1 - Math.Exp(-M * dblHalfRow) / (cosh(M * dblHalfRow) + Math.Exp(-c0 / 2) * sinh(M * dblHalfRow)))
			End If
		ElseIf intRows >= 3 Then
			If M = 1 Then
				dblEffectiveness = c0 / (c0 + 1)
			Else
				dblEffectiveness = (1 - Math.Exp(-c0 * (1 - M))) / (1 - M * Math.Exp(-c0 * (1 - M)))
			End If
		End If
		Return dblEffectiveness
	End Function

	''' <summary>
	''' Inverts the effectiveness formulas to recover c0 from effectiveness e. It uses the one-row
	''' form, and falls back to the three-or-more-row form when that log argument is not positive. M
	''' below 0.01 is treated as 0, so e = 0.632 gives −ln(0.368) ≈ 1.0, matching
	''' GetAirSideEffectiveness. Because M is ByRef, a caller's M of 1 becomes 0.99909, which keeps
	''' 1 − M nonzero.
	''' </summary>
	Private Function Getc0(ByRef e As Double, ByRef M As Double) As Double
		If M = 1 Then M = 0.99909
		Dim dblC0 As Double
		If M < 0.01 Then
			dblC0 = -Math.Log(1 - e)
		Else
			Dim dblTemp As Double = 1 + Math.Log(1 - e * M) / M
			If dblTemp > 0 Then
				dblC0 = -Math.Log(dblTemp)
			Else
				dblTemp = (1 - e) / (1 - e * M)
				dblC0 = -Math.Log(dblTemp) / (1 - M)
			End If
		End If
		Return dblC0
	End Function

	''' <summary>
	''' Secant step toward sngTargetValue from two guess/residual pairs. For example, old 100/50,
	''' new 200/80 and target 100 give 200 + 20 × 100/30 ≈ 266.7. A step larger than twice the new
	''' guess falls back to a proportional step from the old pair and overwrites the caller's
	''' sngOldResidual through ByRef. The result is raised to at least half the new guess.
	''' </summary>
	Private Function NewtonRaphsonInterate(ByRef sngOldGuess As Single, ByRef sngOldResidual As Single, ByRef sngNewGuess As Single, ByRef sngNewResidual As Single, ByRef sngTargetValue As Single) As Single
		Dim sngDelta As Single = sngTargetValue - sngNewResidual
		Dim sngNextGuess As Single = sngNewGuess + sngDelta * ((sngNewGuess - sngOldGuess) / (sngNewResidual - sngOldResidual))
		If Math.Abs(sngNextGuess) > 2 * sngNewGuess Then
			sngNextGuess = sngOldGuess + (sngTargetValue - sngOldResidual) / (3 * sngOldResidual) * sngOldGuess
			sngOldResidual = sngNewResidual
		End If
		If sngNextGuess < sngNewGuess / 2 Then sngNextGuess = sngNewGuess / 2
		Return sngNextGuess
	End Function

	''' <summary>
	''' Rates one bank and multiplies the totals by intNumberOfBanks. It needs SetSCFM to have run
	''' and the geometry and fluid fields to be set. On a clsRadRaw configuration error it records
	''' the flag and description and returns before the capacity and pressure-drop results are
	''' updated.
	''' </summary>
	Private Sub GetCapacity()
		Dim sngLDFactor As Single
		AirPDrop = New AirPD
		FluidPDrop = New FluidPD
		clsRadRaw = New RaDRaW
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - sngCircuitRatio", String.Format("{0:0.0000}", sngCircuitRatio))
		CalculateConstantStuff()
		' Entering temperature difference. Air rise is effectiveness times this, so EWT 180 and
		' EDB 60 at effectiveness 0.5 give a 60 degree rise.
		Dim dblETD As Double = sngEWT - sngEDB
		sngTotalGlycolFlowRate = sngGPM / intNumberOfBanks * 500
		Dim dblGlycolDT, dblC0 As Double
		' Starting guess for mean fluid temperature. The loop replaces it with the computed mean
		' until two successive values are within 1 degree.
		Dim dblAssumedMGT As Double = sngEWT - 7.5
		Dim dblAssumedTubeTemp, dblAirDT, dblTempDiff, dblOurHTFactor, dblRaDRmD, dblM, dblEffectiveness As Double
		Dim dblWallViscosity, dblTubeWallTemp, dblTubeResistance, dblTotalResistance As Double
		Dim cpg, dg, kg, mug, dblMassFlux, dblKinViscosity, fg As Double
		Dim sngStdVolume, sngActVolume, sngLOverD, sngCv, sngLowerFactor, sngUpperFactor As Single
		Dim dblSavedReynolds As Double
		Do
			cpg = GlycolSpecificHeat(dblAssumedMGT)
			dg = GlycolSpecificGravity(dblAssumedMGT) / 62.4
			kg = GlycolThermalConductivity(dblAssumedMGT)
			mug = GlycolViscosity(dblAssumedMGT)
			dblKinViscosity = mug / (224500 * dg)
			' Overwrites the pre-loop flow rate so it includes the density ratio at the current
			' mean temperature; the value is per bank.
			sngTotalGlycolFlowRate = CSng(500 * dg * (sngGPM / intNumberOfBanks))
			dblMassFlux = sngTotalGlycolFlowRate / dblTotalCrossSectionalArea
			sngGlycolVelocity = CSng(dblMassFlux / (224500 * dg))
			' Reynolds number from velocity and tube ID divided by 12; it selects both the length
			' factor and HTFactorG's branch.
			dblReynoldsNum = sngGlycolVelocity * clsPhysConfig.TubeID / (12 * dblKinViscosity)
			sngCv = 0.95
			sngLOverD = sngFinLength / clsPhysConfig.TubeID
			' Below 10000, a length-to-diameter factor is interpolated linearly between polynomial
			' curves in Re at L/D breakpoints 25, 50, 75, 100, 150, 250 and 500, with a constant 1
			' at 50. Re is clamped to at least 2100 for the polynomials and restored afterwards.
			' For example, L/D 30 gives 1 − (1 − lower) × 20/25. Above 10000 the factor is 1.
			If dblReynoldsNum <= 10000 Then
				dblSavedReynolds = dblReynoldsNum
				If dblReynoldsNum <= 2100 Then dblReynoldsNum = 2100
				If sngLOverD < 25 Then
					sngLDFactor = CSng(1.712401 - 0.0003312894 * dblReynoldsNum + 6.281569E-08 * dblReynoldsNum ^ 2 - 5.414633E-12 * dblReynoldsNum ^ 3 + 1.733872E-16 * dblReynoldsNum ^ 4)
				ElseIf sngLOverD >= 25 And sngLOverD < 50 Then
					sngLowerFactor = CSng(1.712401 - 0.0003312894 * dblReynoldsNum + 6.281569E-08 * dblReynoldsNum ^ 2 - 5.414633E-12 * dblReynoldsNum ^ 3 + 1.733872E-16 * dblReynoldsNum ^ 4)
					sngUpperFactor = 1
					sngLDFactor = sngUpperFactor - (sngUpperFactor - sngLowerFactor) * ((50 - sngLOverD) / 25)
				ElseIf sngLOverD >= 50 And sngLOverD < 75 Then
					sngLowerFactor = 1
					sngUpperFactor = CSng(0.5748875 + 0.0002241561 * dblReynoldsNum - 4.794713E-08 * dblReynoldsNum ^ 2 + 4.641851E-12 * dblReynoldsNum ^ 3 - 1.664469E-16 * dblReynoldsNum ^ 4)
					sngLDFactor = sngUpperFactor - (sngUpperFactor - sngLowerFactor) * ((75 - sngLOverD) / 25)
				ElseIf sngLOverD >= 75 And sngLOverD < 100 Then
					sngLowerFactor = CSng(0.5748875 + 0.0002241561 * dblReynoldsNum - 4.794713E-08 * dblReynoldsNum ^ 2 + 4.641851E-12 * dblReynoldsNum ^ 3 - 1.664469E-16 * dblReynoldsNum ^ 4)
					sngUpperFactor = CSng(0.492085 + 0.000197677 * dblReynoldsNum - 2.947252E-08 * dblReynoldsNum ^ 2 + 1.931469E-12 * dblReynoldsNum ^ 3 - 4.52728E-17 * dblReynoldsNum ^ 4)
					sngLDFactor = sngUpperFactor - (sngUpperFactor - sngLowerFactor) * ((100 - sngLOverD) / 25)
				ElseIf sngLOverD >= 100 And sngLOverD < 150 Then
					sngLowerFactor = CSng(0.492085 + 0.000197677 * dblReynoldsNum - 2.947252E-08 * dblReynoldsNum ^ 2 + 1.931469E-12 * dblReynoldsNum ^ 3 - 4.52728E-17 * dblReynoldsNum ^ 4)
					sngUpperFactor = CSng(0.05583115 + 0.0004399479 * dblReynoldsNum - 8.15469E-08 * dblReynoldsNum ^ 2 + 6.889958E-12 * dblReynoldsNum ^ 3 - 2.191246E-16 * dblReynoldsNum ^ 4)
					sngLDFactor = sngUpperFactor - (sngUpperFactor - sngLowerFactor) * ((150 - sngLOverD) / 50)
				ElseIf sngLOverD >= 150 And sngLOverD < 250 Then
					sngLowerFactor = CSng(0.05583115 + 0.0004399479 * dblReynoldsNum - 8.15469E-08 * dblReynoldsNum ^ 2 + 6.889958E-12 * dblReynoldsNum ^ 3 - 2.191246E-16 * dblReynoldsNum ^ 4)
					sngUpperFactor = CSng(-0.08048907 + 0.0004853104 * dblReynoldsNum - 8.979356E-08 * dblReynoldsNum ^ 2 + 7.715178E-12 * dblReynoldsNum ^ 3 - 2.509077E-16 * dblReynoldsNum ^ 4)
					sngLDFactor = sngUpperFactor - (sngUpperFactor - sngLowerFactor) * ((250 - sngLOverD) / 100)
				ElseIf sngLOverD >= 250 And sngLOverD < 500 Then
					sngLowerFactor = CSng(-0.08048907 + 0.0004853104 * dblReynoldsNum - 8.979356E-08 * dblReynoldsNum ^ 2 + 7.715178E-12 * dblReynoldsNum ^ 3 - 2.509077E-16 * dblReynoldsNum ^ 4)
					sngUpperFactor = CSng(-0.1054744 + 0.0004096119 * dblReynoldsNum - 6.064335E-08 * dblReynoldsNum ^ 2 + 4.094915E-12 * dblReynoldsNum ^ 3 - 1.020834E-16 * dblReynoldsNum ^ 4)
					sngLDFactor = sngUpperFactor - (sngUpperFactor - sngLowerFactor) * ((500 - sngLOverD) / 250)
				Else
					sngLDFactor = CSng(-0.1054744 + 0.0004096119 * dblReynoldsNum - 6.064335E-08 * dblReynoldsNum ^ 2 + 4.094915E-12 * dblReynoldsNum ^ 3 - 1.020834E-16 * dblReynoldsNum ^ 4)
				End If
				dblReynoldsNum = dblSavedReynolds
			ElseIf dblReynoldsNum > 10000 Then
				sngLDFactor = 1
			End If
			dblOurHTFactor = HTFactorG(dblReynoldsNum)
			With clsRadRaw
				.CoilType = strCoilType
				.FinType = strFinType
				.TubeDia = strTubeDia
				.FPI = intFPI
				.Rows = intRows
				.FaceVelocity = sngStdFaceVelocity
			End With
			' RaD depends on the settings pushed just above, so they must come first; a
			' configuration error stops the rating here.
			dblRaD = clsRadRaw.RaD()
			If clsRadRaw.ConfigurationError Then
				strConfigurationErrorDescription = clsRadRaw.ConfigurationErrorDescription
				bolConfigurationError = clsRadRaw.ConfigurationError
				Exit Sub
			End If
			dblRmD = CDbl(clsPhysConfig.GetRmd(dblRaD))
			dblRaDRmD = dblRaD + dblRmD
			' Ratio used by the effectiveness formulas; the fluid temperature drop is the air rise
			' times this value.
			dblM = 4.5 * sngSCFM * 0.241 / (sngTotalGlycolFlowRate * cpg)
			' Tube wall starting guess. The first loop only uses it for a viscosity lookup, and
			' the second loop refines it.
			dblAssumedTubeTemp = sngEWT - 12.5
			dblWallViscosity = GlycolViscosity(dblAssumedTubeTemp)
			' Fluid film coefficient from HTFactorG, Cv, the length factor, conductivity over tube
			' ID and a cube root taken as Exp(Log(x)/3), which needs the property group to be
			' positive.
			fg = 16.1 * dblOurHTFactor * sngCv * sngLDFactor * (kg / clsPhysConfig.TubeID) * Math.Exp(Math.Log(cpg * mug / 2.42 / kg) * (1 / 3))
			dblTubeResistance = clsPhysConfig.SurfaceRatio * (1 / fg + ffi)
			dblTotalResistance = dblRaDRmD + dblTubeResistance
			' c0 is external area over air flow times total resistance; GetAirSideEffectiveness
			' turns it into effectiveness.
			dblC0 = sngTotalExternalArea / (1.0845 * sngSCFM * dblTotalResistance)
			dblEffectiveness = GetAirSideEffectiveness(dblC0, dblM)
			dblAirDT = dblEffectiveness * dblETD
			dblGlycolDT = dblAirDT * dblM
			sngLWT = CSng(sngEWT - dblGlycolDT)
			dblTempDiff = dblAirDT / dblEffectiveness
			dblMeanGT = sngEWT - dblGlycolDT / 2
			If Math.Abs(dblAssumedMGT - dblMeanGT) > 1 Then
				dblAssumedMGT = dblMeanGT
			Else
				Exit Do
			End If
		Loop
		' Keeps the fluid properties from the last pass of the first loop and iterates only the
		' tube wall temperature, stopping when successive values are within 1 degree.
		Do
			dblWallViscosity = GlycolViscosity(dblAssumedTubeTemp)
			fg = 16.1 * dblOurHTFactor * sngCv * sngLDFactor * (kg / clsPhysConfig.TubeID) * Math.Exp(Math.Log(cpg * mug / 2.42 / kg) * (1 / 3))
			dblTubeResistance = clsPhysConfig.SurfaceRatio * (1 / fg + ffi)
			dblTotalResistance = dblRaDRmD + dblTubeResistance
			dblC0 = sngTotalExternalArea / (1.0845 * sngSCFM * dblTotalResistance)
			dblEffectiveness = GetAirSideEffectiveness(dblC0, dblM)
			dblAirDT = dblEffectiveness * dblETD
			dblGlycolDT = dblAirDT * dblM
			sngLWT = CSng(sngEWT - dblGlycolDT)
			dblTempDiff = dblAirDT / dblEffectiveness
			dblMeanGT = sngEWT - dblGlycolDT / 2
			' Wall temperature is mean fluid temperature minus the tube resistance's share of the
			' temperature difference; mean 170 with a 0.2 share of 120 gives 146.
			dblTubeWallTemp = dblMeanGT - dblTubeResistance / dblTotalResistance * dblTempDiff
			If Math.Abs(dblAssumedTubeTemp - dblTubeWallTemp) > 1 Then
				dblAssumedTubeTemp = dblTubeWallTemp
			Else
				Exit Do
			End If
		Loop
		tubeWallSurfaceTemp = CSng(dblTubeWallTemp)
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - sngTotalGlycolFlowRate", String.Format("{0:0.0}", sngTotalGlycolFlowRate))
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - Assumedmgt", String.Format("{0:0.00}", dblAssumedMGT))
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - sngCv", String.Format("{0:0.00}", sngCv))
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - cpg", String.Format("{0:0.000}", cpg))
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - dg", String.Format("{0:0.000}", dg))
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - kg", String.Format("{0:0.000}", kg))
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - mug", String.Format("{0:0.000}", mug))
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - dblMeanGT", String.Format("{0:0.0}", dblMeanGT))
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - fg", String.Format("{0:0.0}", fg))
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - OurHTFactor", String.Format("{0:0.000}", dblOurHTFactor))
		If bolEnableDebug Then WriteLine(intDebugFileNum, "GetCapacity - dblReynoldsNum", String.Format("{0:0.0}", dblReynoldsNum))
		sngCapacityAdjustment = 1
		' Sensible heat is set equal to total because only a dry air-side temperature change is
		' computed.
		sngCalcQt = CSng(1.0845 * sngSCFM * dblAirDT * sngCapacityAdjustment)
		sngCalcTotalQt = sngCalcQt * intNumberOfBanks
		sngCalcQs = sngCalcQt
		sngCalcTotalQs = sngCalcTotalQt
		If sngCapacityAdjustment <> 1 Then dblAirDT = sngCalcTotalQt / intNumberOfBanks / (1.0845 * sngSCFM)
		' Leaving dry bulb is EDB plus rise, so 60 + 60 gives 120.
		sngCalcLDB = CSng(sngEDB + dblAirDT)
		AirPDrop.FPI = intFPI
		AirPDrop.Rows = intRows
		AirPDrop.TubeDia = strTubeDia
		AirPDrop.FaceVelocity = sngStdFaceVelocity
		AirPDrop.WetPortion = sngWetPortion
		' Air pressure drop comes from AirPD at standard face velocity. When bolCalcSCFM is set it
		' is scaled by actual over standard volume, the inverse of the SetSCFM conversion.
		sngAirsidePD = CSng(AirPDrop.GetAirPD())
		sngActVolume = CSng(Volume(sngBP, sngEDB))
		sngStdVolume = 13.353531
		Select Case bolCalcSCFM
			Case True
				sngAirsidePD *= sngActVolume / sngStdVolume
			Case Else
				sngAirsidePD = sngAirsidePD
		End Select
		FluidPDrop.CoilType = strCoilType
		FluidPDrop.TubeDia = strTubeDia
		FluidPDrop.MeanGlycolTemp = dblMeanGT
		FluidPDrop.CircuitRatio = sngCircuitRatio
		FluidPDrop.FinnedLength = sngFinLength
		FluidPDrop.Kb = clsPhysConfig.Kb
		' Per-bank flow. DetermineConnections runs with the same flow before sngConnectSize and
		' intNumConnections are copied, so it must stay ahead of those assignments.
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
		sngTubesidePD = CSng(FluidPDrop.GetTubesidePD())
		' Clears the changed flag and releases the helpers; they stay Nothing until the next
		' GetCapacity.
		bolChangedFlag = False
		clsRadRaw = Nothing
		AirPDrop = Nothing
		FluidPDrop = Nothing
	End Sub

	''' <summary>
	''' Rebuilds clsPhysConfig from the current fields and derives geometry. Face area is fin length
	''' × height / 144, so 24 × 36 gives 6. External area is A0OverAfNr × face area × rows, and tube
	''' cross-section is TubeID² × circuits × 0.00545. Face velocities are flow over face area, so
	''' zero fin dimensions give Infinity or NaN.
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
		' Must run after the inputs above and before TubeID and A0OverAfNr are read.
		clsPhysConfig.SetPhysicalProperties()
		sngTotalExternalArea = clsPhysConfig.A0OverAfNr * sngFaceArea * intRows
		dblTotalCrossSectionalArea = 0.00545 * (clsPhysConfig.TubeID * clsPhysConfig.TubeID * intNumberOfCircuits)
		sngStdFaceVelocity = sngSCFM / sngFaceArea
		sngActFaceVelocity = sngCFM / sngFaceArea
	End Sub

	''' <summary>
	''' Factor by Reynolds range: a power law below 2100, a quartic up to 30000, and another power
	''' law above. Exp(Log(Re)×p) is Re^p, so an Re of 0 or less gives NaN or 0; GetCapacity passes
	''' the unclamped value.
	''' </summary>
	Private Function HTFactorG(ByRef Re As Double) As Double
		If Re < 2100 Then
			Return 0.514 * Math.Exp(Math.Log(Re) * 0.329)
		ElseIf Re < 30000 Then
			Return -4.347 + 0.00538 * Re - 1.484E-07 * Re ^ 2 + 4.436E-12 * Re ^ 3 - 5.362E-17 * Re ^ 4
		Else
			Return 0.02917 * Math.Exp(Math.Log(Re) * 0.7896)
		End If
	End Function

	''' <summary>
	''' Splits the supplied CFM across banks. When bolCalcSCFM is set it converts to standard by the
	''' ratio of 13.353531 to the actual volume at sngBP and sngEDB; otherwise SCFM equals CFM. It
	''' also resets sngWetPortion for the later air pressure drop lookup.
	''' </summary>
	Private Sub SetSCFM()
		sngCFM = sngCFMProvided / intNumberOfBanks
		Dim sngStdVolume As Single
		Dim sngActVolume As Single = CSng(Volume(sngBP, sngEDB))
		sngStdVolume = 13.353531
		Select Case bolCalcSCFM
			Case True
				sngSCFM = sngCFM * (sngStdVolume / sngActVolume)
			Case Else
				sngSCFM = sngCFM
		End Select
		sngWetPortion = 0
	End Sub

	''' <summary>
	''' Specific volume from pressure PSia and dry bulb DB with humidity ratio fixed at 0. It rises
	''' with temperature and falls with pressure, so hotter entering air gives a smaller SCFM in
	''' SetSCFM.
	''' </summary>
	Private Function Volume(ByRef PSia As Single, ByRef DB As Single) As Double
		Dim dblVolume As Double
		Dim dblHumidityRatio As Double = 0
		sngVolume = CSng(dblVolume)
		dblVolume = 1545.32 * (DB + 459.67) * (1 + 1.6078 * dblHumidityRatio) / (28.9645 * PSia * 144)
		Return dblVolume
	End Function
End Class
