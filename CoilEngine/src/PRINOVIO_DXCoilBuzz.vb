' Rates a direct-expansion refrigerant cooling coil: psychrometric helpers turn barometric
' pressure, entering dry bulb and wet bulb into specific volume, humidity ratio, enthalpy and dew
' point, and a Nist7 instance supplies refrigerant properties. SetSCFM runs first, setting the
' per-bank sngCFM and sngSCFM. CalculateConstantStuff runs next: it rebuilds its helpers, derives
' face area, face velocities, air mass flow and entering-air state, then fills dblRaD, dblRaW and
' dblRmD. GetBuzzRatingCapFirstGuess and GetTubesideThermalRes read those class-level fields
' instead of taking arguments, so they need that setup first. Option Compare Text makes the
' refrigerant, tube-size and enhancement string tests case-insensitive.
Option Compare Text

Imports System.IO

Partial Public Class PRINOVIO_DXCoilBuzz

	Private intOutNCirc As Single
	Private sngDesiredPD As Single

	Private intOutRows As Integer
	Private intOutFPI As Integer
	Private dblOutSCFM As Double
	Private dblOutACFM As Double
	Private dblOutRows As Double
	Private dblOutQT As Double
	Private dblOutQS As Double
	Private dblOutLDB As Double
	Private dblOutLWB As Double
	Private dblOutGPM As Double
	Private dblOutLWT As Double
	Private dblOutFaceVelocity As Double
	Private dblOutFluidPD As Double
	Private dblOutAPD As Double
	Private dblOutRefrigerantVelocity As Double

	Private strOutTubeSpacing As String
	''' <summary>
	''' These helpers are created with the instance, but CalculateConstantStuff replaces all three
	''' with new objects, so anything set on them before that call is discarded.
	''' </summary>
	Dim AirPDrop As New AirPD
	Dim FluidPDrop As New FluidPD
	Dim clsRadRaw As New RaDRaW
	Dim clsPhysConfig As New PhysicalConfig
	Dim clsNistRefProp As New Nist7

	Dim bolChangedFlag, bolProgramLimits, bolSelectionError As Boolean
	Dim bolCalcSCFM, bolFullyWet, bolCapTooHigh, bolFullyDry As Boolean
	Dim bolProblemInReduceCap As Boolean
	Dim bolCoilDoesDuty As Boolean

	Dim bolTooMuchRPD As Boolean
	Dim bolConfigurationError As Boolean
	Dim bolForcedCircuiting As Boolean
	Dim bolEnableDebug As Boolean
	Dim bolReturnAllGoodCircuits As Boolean

	Dim intGoodCircuits As Integer
	Dim intNumberOfCircuits, intGoodPhysicalCircuits As Short
	Dim intRows, intNumberOfBanks, intFPI, intNumFeed, intNozzleNo As Short
	Dim intFPImin, intMaxFPI As Short
	Dim intElevation As Short
	Dim intSuperHeat, intErrorNum As Short

	Dim intDebugFileNum As Short

	Dim dblEnteringAirEnth, dblLeavingAirEnth, dblSatEnthAtDewPoint, dblAirEnthalpyBoun As Double
	Dim dblDryCoilArea, dblTotalCrossSectionalArea, dblWetCoilArea As Double
	Dim dblRmD, dblRaD, dblRaW, dblRmW, dblReynoldsNum, dblReduceCapArea As Double
	Dim dblLiquidEnthalpy, dblSuctionEnthalpy, dblSuctionEnthalpySH As Double
	Dim dblSatPressEntering, dblSatPressLvg As Double
	Dim dblRefrate As Double

	Dim sngEnteringRefTemp, sngBPHG, sngBP As Single

	Dim sngSatSuctionTemp, sngLiquidTemp, sngCFMProvided, sngCFM, sngSCFM As Single
	Dim sngAirMassFlow, sngEDB, sngEWB, sngFinHeight, sngFinLength As Single

	Dim sngStdFaceVelocity, sngFaceArea, sngActFaceVelocity As Single
	Dim sngFinThickness, sngTubeWallThickness As Single
	''' <summary>
	''' sngSerp and sngPhySerp have no bounds and stay Nothing until ReDim'd; sngCircuitTable(4, 3)
	''' holds 5 by 4 elements and sngDXCircuitPercent(4) holds 5, because VB bounds are upper
	''' indices.
	''' </summary>
	Dim sngCircuitRatio, sngDesiredCircuitRatio, sngSerp(,), sngPhySerp(,) As Single
	Dim sngCircuitTable(4, 3), sngDXCircuitPercent(4) As Single
	Dim sngSpecificVolume, sngCalcQs, sngCalcTotalQs, sngDesiredQs, sngCalcQt, sngCalcTotalQt As Single
	Dim sngDesiredQt, sngDesiredLWB, sngDesiredLDB, sngCalcLDB, sngCalcLWB, sngEnteringAirDewPointTemp As Single
	Dim sngWetPortion, sngTotalExternalArea, sngAirsidePD, sngTubesidePD As Single
	Dim sngCIRLoad, sngTotalCIRLoad, sngSuctionConn, sngConnectSize As Single

	Dim strRefrigType, strCoilType, strFinMaterial, strTubeDia As String
	Dim strTubeSurface, strFinType, strTubeEnhancement, strHand, strManufacturer As String
	Dim strCompany, strCircuitingType, strCircuitSplitError, strSelectionNotice, strValidCircuitNotice As String
	Dim strRefrigPDNotice As String
	Dim strARIError, strARICertMessage, strConfigurationErrorDescription As String

	Dim finSurfaceTemp As Single

	'Standard enthalpy functions
	'Thermo SI (Whelan) Water Standards
	'Saturated Pressure
	Dim IsSensible As Boolean

	''' <summary>
	''' Paired min/max limits, each tagged with the clause cited beside it; within these methods
	''' only AriMinFinSurfaceTemp is read.
	''' </summary>
	Const cstDXARIminFV As Short = 100  'ARI 410-2001 Std 1.7.2
	Const cstDXARImaxFV As Short = 800  'ARI 410-2001 Std 1.7.4
	Const cstSensibleDXARImaxFV As Short = 1500  'ARI 410-2001 Std 1.7.4
	Const cstDXARIminEDB As Short = 65   'ARI 410-2001 Std 1.7.1
	Const cstDXARImaxEDB As Short = 100  'ARI 410-2001 Std 1.7.3
	Const cstDXARIminEWB As Short = 60   'ARI 410-2001 Std 7.3.20.2
	Const cstDXARImaxEWB As Short = 85   'ARI 410-2001 Std 1.7.3
	Const cstDXminEWB As Short = 45 'ARI 410-2001 Std Mech. 2.3.1
	Const cstDXmaxEWB As Short = 100 'ARI 410-2001 Std Mech. 2.3.1
	Const cstDXminST As Short = 30      'ARI 410-2001 Std Mech. 2.3.1
	Const cstDXmaxST As Short = 55      'ARI 410-2001 Std Mech. 2.3.1
	Const cstDXminLIQT As Short = 80   'ARI 410-2001 Std 1.7.1
	Const cstDXmaxLIQT As Short = 135   'ARI 410-2001 Std Mech. 2.3.1
	Const cstDXminSH As Short = 6       'ARI 410-2001 Std 1.7.1
	Const cstDXmaxSH As Short = 15      'ARI 410-2001 Std Mech. 2.3.1
	Const cstDXmaxRPD As Short = 15     'ARI 410-2001 Std Mech. 2.3.2
	Const cstDXminRPD As Short = 2
	Const cstDXmaxWarningRPD As Short = 8
	Const cstDXmaxRefrigPD As Short = 10
	Const cstMin38FPI As Short = 8
	Const cstMin12FPI As Short = 8
	Const cstMin58FPI As Short = 6 'ARI 410-201 std 1.7.2.1
	''' <summary>
	''' This 32 is also the switch point between the two correlations in SaturationPressure and
	''' DewPoint.
	''' </summary>
	Const AriMinFinSurfaceTemp As Single = 32.0!
	Const cstMax4CH As Short = 72
	Const cstMax5CH As Short = 72
	Dim debugFileStream As FileStream

	''' <summary>
	''' C1 to C7 form the SaturationPressure correlation used below AriMinFinSurfaceTemp; C8 to C13
	''' form the one used at or above it.
	''' </summary>
	Const SaturationPressure_C1 As Double = -10214.16462
	Const SaturationPressure_C2 As Double = -4.89350301
	Const SaturationPressure_C3 As Double = -0.00537657944
	Const SaturationPressure_C4 As Double = 0.000000192023769
	Const SaturationPressure_C5 As Double = 0.000000000355758316
	Const SaturationPressure_C6 As Double = -0.0000000000000903446883
	Const SaturationPressure_C7 As Double = 4.1635019
	Const SaturationPressure_C8 As Double = -10440.39708
	Const SaturationPressure_C9 As Double = -11.2946496
	Const SaturationPressure_C10 As Double = -0.027022355
	Const SaturationPressure_C11 As Double = 0.00001289036
	Const SaturationPressure_C12 As Double = -0.000000002478068
	Const SaturationPressure_C13 As Double = 6.5459673

	' ARI Certification
	Const ARICertified = _
	 "Certified in accordance with the AHRI Forced-Circulation " + _
	 "Air-Cooling and Air-Heating Coils Certification Program " + _
	 "which is based on AHRI Standard 410 within the Range of " + _
	 "Standard Rating Conditions listed in Table 1 of the " + _
	 "Standard.  Certified units may be found in the AHRI " + _
	 "Directory at www.ahridirectory.org."
	Const ARICompliance = _
	  "Coil is outside the scope of AHRI Standard 410."
	Const ARINotCertified = _
	  "Coil is NOT certified by AHRI"
	Const NASNotCertified = _
		"Coil is outside the scope of AHRI Standard 410. The calculations used to predict coil performance are the same as those used for coils within the scope of AHRI Standard 410."
	Public isAHRI410Certified As Boolean
	Public isAHRICertified As Boolean

	Dim bolWebApp As Boolean = False

	Dim _validCircuitCount As Integer

	''' <summary>
	''' Copies coil fields onto clsPhysConfig and logs each one, without calling
	''' SetPhysicalProperties. CalculateConstantStuff replaces clsPhysConfig and does not copy
	''' CoilType or Hand, so values set here only last if this runs after that setup.
	''' </summary>
	Private Sub AssignToPhyClass()
		Dim objPhysConfig As PhysicalConfig

		WriteToDebugLog("AssignToPhyClass() - Start assigning coil properties to CoilEngine.", False)

		objPhysConfig = clsPhysConfig
		With objPhysConfig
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
			.TubeSurface = strTubeSurface

			' Numeric fields are joined with & so they convert to text; string fields are joined
			' with +.
			WriteToDebugLog(".CoilType = " + strCoilType, False)
			WriteToDebugLog(".NumRows = " & intRows, False)
			WriteToDebugLog(".FH = " & sngFinHeight, False)
			WriteToDebugLog(".FinMaterial = " + strFinMaterial, False)
			WriteToDebugLog(".FPI = " & intFPI, False)
			WriteToDebugLog(".FinThickness = " & sngFinThickness, False)
			WriteToDebugLog(".Hand = " + strHand, False)
			WriteToDebugLog(".Manufacturer = " + strManufacturer, False)
			WriteToDebugLog(".TubeDiam = " + strTubeDia, False)
			WriteToDebugLog(".TubeWallThick = " & sngTubeWallThickness, False)
			WriteToDebugLog(".TubeSurface = " + strTubeSurface, False)
		End With

		WriteToDebugLog("AssignToPhyClass() - Finished assigning coil properties to CoilEngine.", False)
	End Sub

	Private Sub SetSCFM()
		Dim sngVolume, sngDensity As Single
		' Airflow is split evenly across banks before any conversion: 10000 provided CFM over 2
		' banks gives 5000.
		sngCFM = sngCFMProvided / intNumberOfBanks

		sngVolume = Volume(sngBP, sngEDB, sngEWB)
		' A fixed reference value; its ratio to the computed specific volume scales CFM to SCFM.
		' With a volume of 13.8, 5000 CFM becomes 5000 * 13.353531 / 13.8, about 4838.
		sngDensity = 13.353531
		If bolCalcSCFM = True Then
			sngSCFM = sngCFM * (sngDensity / sngVolume)
		Else
			' With bolCalcSCFM off, the per-bank CFM is taken as already standard.
			sngSCFM = sngCFM
		End If

		' Clears the wet portion so each rating starts from zero.
		sngWetPortion = 0.0#
	End Sub

	''' <summary>
	''' Moist-air specific volume from the ideal-gas law, with temperature in Rankine and pressure
	''' converted to per square foot. At 14.696 psia, 80 dry bulb and WB 0: 1545.32 * 539.67 /
	''' (28.9645 * 14.696 * 144), about 13.61 cu ft/lb.
	''' </summary>
	Private Function Volume(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double
		Const G As Double = 1545.32
		Dim volM, hum As Double
		'Returns volume in cu ft/lb
		If WB = 0 Then
			hum = 0.0#
		Else
			hum = HumRat(PSia, DB, WB, 0.0#, 1)
		End If
		volM = G * (DB + 459.67) * (1 + 1.6078 * hum) / (28.9645 * PSia * 144.0#)

		Return volM
	End Function

	Private Function SpecHeat(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double
		' A humidity ratio of 0.01 gives 0.24 + 0.00447 = 0.24447. Unlike Volume, a wet bulb of 0
		' is passed through to HumRat.
		Return 0.24 + HumRat(PSia, DB, WB, 0.0#, 1) * 0.447
	End Function

	''' <summary>
	''' Computes the humidity ratio inline, in the same form as HumRat mode 1, then adds the dry-air
	''' and vapor terms. At 14.696 psia, 80/67 gives a humidity ratio near 0.0112 and an enthalpy
	''' near 31.4.
	''' </summary>
	Private Function Enthalpy(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double
		Dim EnthR, Vap_pres, hum As Double

		Vap_pres = SaturationPressure(WB)
		EnthR = 0.62198 * Vap_pres / (PSia - Vap_pres)
		hum = ((1093.0# - 0.556 * WB) * EnthR - 0.24 * (DB - WB)) / (1093.0# + 0.444 * DB - WB)
		Enthalpy = 0.24 * DB + hum * (1061.0# + 0.444 * DB)
	End Function

	''' <summary>
	''' Returns exp of a correlation in Rankine temperature. The result is in the same pressure
	''' units as PSia, because callers subtract it from PSia.
	''' </summary>
	Private Function SaturationPressure(ByRef temp As Single) As Double

		Dim dblTempRankine, dblLatentHeat, dblInteger As Double

		'Saturated pressure from buildings equation program
		dblTempRankine = temp + 459.67#
		'NOTE: There is a discontinuity in calculation

		If temp < AriMinFinSurfaceTemp Then
			dblInteger = SaturationPressure_C1 / dblTempRankine
			dblInteger = dblInteger + SaturationPressure_C2
			dblInteger = dblInteger + SaturationPressure_C3 * dblTempRankine
			dblInteger = dblInteger + SaturationPressure_C4 * (dblTempRankine * dblTempRankine)
			dblInteger = dblInteger + SaturationPressure_C5 * (dblTempRankine * dblTempRankine * dblTempRankine)
			' Exp(Log(T) * 4) is T to the fourth power for the positive Rankine temperature.
			dblInteger = dblInteger + SaturationPressure_C6 * System.Math.Exp(System.Math.Log(dblTempRankine) * 4)
			dblInteger = dblInteger + SaturationPressure_C7 * System.Math.Log(dblTempRankine)
			dblLatentHeat = System.Math.Exp(dblInteger)


		Else
			dblInteger = SaturationPressure_C8 / dblTempRankine
			dblInteger = dblInteger + SaturationPressure_C9
			dblInteger = dblInteger + SaturationPressure_C10 * dblTempRankine
			dblInteger = dblInteger + SaturationPressure_C11 * (dblTempRankine * dblTempRankine)
			dblInteger = dblInteger + SaturationPressure_C12 * (dblTempRankine * dblTempRankine * dblTempRankine)
			dblInteger = dblInteger + SaturationPressure_C13 * System.Math.Log(dblTempRankine)

			dblLatentHeat = System.Math.Exp(dblInteger)
		End If


		SaturationPressure = dblLatentHeat
	End Function

	''' <summary>
	''' FunType 1 derives the humidity ratio from the wet bulb. Any other FunType derives it from
	''' relative humidity and ignores WB.
	''' </summary>
	Private Function HumRat(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single, ByRef RelHum As Double, ByRef FunType As Short) As Double

		Dim dblVapPressure, dblYieldValue, dblSaturationPressure, dblInteger As Double

		If FunType = 1 Then
			'Solve for Humidity ratio from Psia, Db, Wb
			dblVapPressure = SaturationPressure(WB)
			dblYieldValue = 0.62198 * dblVapPressure / (PSia - dblVapPressure)

			HumRat = ((1093.0 - 0.556 * WB) * dblYieldValue - 0.24 * (DB - WB)) / (1093.0 + 0.444 * DB - WB)
		Else
			'Solve for Humidity ratio from Db and RelHum
			dblSaturationPressure = SaturationPressure(DB)
			' RelHum multiplies the saturation pressure directly, so it must be a fraction (0.5,
			' not 50).
			dblInteger = RelHum * dblSaturationPressure
			HumRat = 0.62198 * dblInteger / (PSia - dblInteger)
		End If

	End Function

	''' <summary>
	''' Computes the humidity ratio, converts it to partial vapor pressure, then applies a
	''' correlation in the log of that pressure.
	''' </summary>
	Private Function DewPoint(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double

		Dim dblVapPressure, dblYieldValue, dblLogOfValue, dblVapPressureAtDewPoint As Double

		dblVapPressure = SaturationPressure(WB)
		dblYieldValue = 0.62198 * dblVapPressure / (PSia - dblVapPressure)
		dblLogOfValue = ((1093 - 0.556 * WB) * dblYieldValue - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)


		' The floor keeps the vapor pressure positive so the log below is defined, for example
		' when the wet-bulb depression drives the ratio to zero or below.
		If dblLogOfValue < 0.00001 Then dblLogOfValue = 0.00001

		dblVapPressureAtDewPoint = PSia * dblLogOfValue / (0.62198 + dblLogOfValue)

		'NOTE: There is a discontinuity in calculation
		Dim LOGVapP As Double
		LOGVapP = Math.Log(dblVapPressureAtDewPoint)
		' The branch is chosen by the entering dry bulb, not by the computed dew point.
		If DB >= AriMinFinSurfaceTemp Then

			DewPoint = 100.45 + 33.193 * LOGVapP + 2.319 * LOGVapP ^ 2 + 0.17074 * LOGVapP ^ 3 + 1.2063 * Math.Exp(Math.Log(dblVapPressureAtDewPoint) * 0.1984)

		Else
			DewPoint = 90.12 + 26.142 * LOGVapP + 0.8927 * LOGVapP ^ 2
		End If

	End Function

	''' <summary>
	''' Finds the temperature t at which H minus (t - RefTemp)/dblCoilChar equals the saturated-air
	''' enthalpy at t (dry bulb = wet bulb = t), using the secant method.
	''' </summary>
	Private Function GetSurfaceTemp(ByRef dblCoilChar As Double, ByRef RefTemp As Single, ByRef H As Double) As Double
		' utility function for determining thermodynamic surface
		' of interest is the temperature where cooling medium has negligible resistance
		' assume all air side resistance so R=1/dblCoilChar

		Dim i, tdes, tact As Single
		Dim diffe, difft As Double

		' The two starting guesses are 28 and 30 degrees below the entering wet bulb.
		tdes = sngEWB - 28
		tact = tdes - 2

		diffe = H - (tdes - RefTemp) / dblCoilChar _
		 - Enthalpy(sngBP, tdes, tdes)

		Do ' apply secant method
			difft = H - (tact - RefTemp) / dblCoilChar _
			 - Enthalpy(sngBP, tact, tact)
			i = tact
			' Secant step: the line through the last two residuals is extrapolated to zero, then
			' the older point is shifted out.
			tact = tact - difft * ((tact - tdes) / (difft - diffe))
			tdes = i
			diffe = difft
		Loop Until Math.Abs(difft) < 0.01
		GetSurfaceTemp = tact
	End Function

	''' <summary>
	''' Effectiveness estimate: an NTU-like value CIR is built from the summed resistances, then
	''' capacity = mass flow * cp * (1 - e^-CIR) * (EDB - saturated suction temp). It needs dblRaD,
	''' dblRmD, sngFaceArea and sngAirMassFlow from CalculateConstantStuff.
	''' </summary>
	Private Function GetBuzzRatingCapFirstGuess() As Single
		Dim buzzcap, HRT As Single
		Dim qprime, CIR, tubeHRate, toExp As Double
		Dim FATubes As Double

		'   *** Stoecker & Jones Model ***
		' This model uses an empirical formuala (taken from a table in STI, Air conditioning
		' Equipment Design,  pg 170) to calc tubeside effeicients to form
		' tube & air total resistance for heat transfer.  applicable to
		' water, refrig or other liquids.  Model uses C to calc once at
		' ambient conditions and C' for air-water ratio at rating point.

		FATubes = 250
		' The tube side uses a fixed coefficient of 250, scaled by the surface ratio, instead of
		' GetTubesideThermalRes.
		tubeHRate = clsPhysConfig.SurfaceRatio / FATubes

		HRT = dblRaD + dblRmD + tubeHRate ' R Total = sum of resistances

		toExp = clsPhysConfig.A0OverAfNr / HRT
		CIR = toExp * intRows * sngFaceArea / (sngAirMassFlow * SpecHeat(sngBP, sngEDB, sngEWB))
		' CIR = 1 gives qprime 0.632; with mass flow * cp = 2000 and a 40-degree difference,
		' capacity is about 50,570.
		qprime = 1 - Math.Exp(-CIR)
		buzzcap = sngAirMassFlow * SpecHeat(sngBP, sngEDB, sngEWB) * qprime * (sngEDB - sngSatSuctionTemp)
		GetBuzzRatingCapFirstGuess = buzzcap
		If bolEnableDebug = True Then WriteLine(intDebugFileNum, "GetBuzzRatingCapFirstGuess", String.Format("{0:0}", buzzcap))
	End Function

	''' <summary>
	''' Builds a refrigerant-side coefficient as a quadratic in dblRefrate/100, chosen by
	''' refrigerant and tube diameter, then returns SurfaceRatio divided by it. Only R-22, R-410A,
	''' R-407C and R-134A with 3/8, 1/2 or 5/8 tubes set a coefficient; any other combination leaves
	''' tubeHTC at 0.
	''' </summary>
	Private Function GetTubesideThermalRes() As Double

		'applicable to
		' water, refrig or other liquids.  Model uses C to calc once at
		' ambient conditions and C' for air-water ratio at rating point.

		Dim tubeHTC As Double

		' refrigerants per Engineering Notation on CoilSim 5
		' Same value per rate R22 & R410A
		Select Case strRefrigType
			Case ("R-22")

				If strTubeDia = "3/8" Then
					' Each clamp equals the curve's value at its threshold, so the fit is held
					' flat outside the range. For 3/8 tubes at 16: 60 - 0.64 = 59.36; at 200: 750
					' - 100 = 650; at 100: 350.
					tubeHTC = 375 * (dblRefrate / 100) - 25 * (dblRefrate / 100) ^ 2
					' this is form on graph
					' there are discontinuities in the graph below 26
					' but nothing solid to base the curve fit on
					If dblRefrate <= 16 Then tubeHTC = 59.36
					If dblRefrate >= 200 Then tubeHTC = 650
				ElseIf strTubeDia = "1/2" Then
					tubeHTC = 225 * (dblRefrate / 100) - 15 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 30 Then tubeHTC = 66.15
					If dblRefrate >= 450 Then tubeHTC = 708.75
				ElseIf strTubeDia = "5/8" Then
					tubeHTC = 150 * (dblRefrate / 100) - 10 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 50 Then tubeHTC = 72.5
					If dblRefrate >= 750 Then tubeHTC = 562.5
				End If
			Case ("R-410A")
				If strTubeDia = "3/8" Then
					tubeHTC = 500 * (dblRefrate / 100) - 35 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 20 Then tubeHTC = 98.6
					If dblRefrate >= 250 Then tubeHTC = 1.03125 * 10 ^ 3
				ElseIf strTubeDia = "1/2" Then
					tubeHTC = 300 * (dblRefrate / 100) - 20 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 40 Then tubeHTC = 116.8
					If dblRefrate >= 500 Then tubeHTC = 1000
				ElseIf strTubeDia = "5/8" Then
					tubeHTC = 200 * (dblRefrate / 100) - 12 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 60 Then tubeHTC = 115.68
					If dblRefrate >= 800 Then tubeHTC = 832
				End If
			Case ("R-407C")
				If strTubeDia = "3/8" Then
					tubeHTC = 410 * (dblRefrate / 100) - 28 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 15 Then tubeHTC = 60.87
					If dblRefrate >= 180 Then tubeHTC = 647.28
				ElseIf strTubeDia = "1/2" Then
					tubeHTC = 250 * (dblRefrate / 100) - 17 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 30 Then tubeHTC = 73.47
					If dblRefrate >= 400 Then tubeHTC = 728
				ElseIf strTubeDia = "5/8" Then
					tubeHTC = 165 * (dblRefrate / 100) - 11 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 50 Then tubeHTC = 79.75
					If dblRefrate >= 700 Then tubeHTC = 616
				End If
			Case ("R-134A")
				If strTubeDia = "3/8" Then
					tubeHTC = 260 * (dblRefrate / 100) - 17 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 15 Then tubeHTC = 38.6175
					If dblRefrate >= 150 Then tubeHTC = 351.75
				ElseIf strTubeDia = "1/2" Then
					tubeHTC = 160 * (dblRefrate / 100) - 10 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 25 Then tubeHTC = 39.375
					If dblRefrate >= 300 Then tubeHTC = 390
				ElseIf strTubeDia = "5/8" Then
					tubeHTC = 105 * (dblRefrate / 100) - 7 * (dblRefrate / 100) ^ 2
					If dblRefrate <= 40 Then tubeHTC = 40.88
					If dblRefrate >= 500 Then tubeHTC = 350
				End If
		End Select


		' enhancement adjustment factors from HE/PIC chart
		If strTubeEnhancement = "RIFLED" Then tubeHTC = tubeHTC * 1.55
		GetTubesideThermalRes = clsPhysConfig.SurfaceRatio / tubeHTC
	End Function

	''' <summary>
	''' Per-rating setup: new helper objects, refrigerant file name, face area and velocities, air
	''' mass flow, entering enthalpy and dew point, refrigerant states, then air and metal
	''' resistances. It reads sngCFM and sngSCFM, so SetSCFM must run first.
	''' </summary>
	Private Sub CalculateConstantStuff()
		Dim sngVolume, sngDensity As Single
		Dim strRefrigToPass As String = ""
		Dim temperatureToPass, pressureToPass, densityToPass As Double

		clsRadRaw = New RaDRaW
		clsPhysConfig = New PhysicalConfig
		clsNistRefProp = New Nist7

		' A refrigerant not listed leaves strRefrigToPass empty for every Nist7 call.
		Select Case strRefrigType
			Case ("R-12")
				strRefrigToPass = "R12"
			Case ("R-22")
				strRefrigToPass = "R22"
			Case ("R-134A")
				strRefrigToPass = "R134A"
			Case ("R-407C")
				strRefrigToPass = "R407C.MIX"
			Case ("R-410A")
				strRefrigToPass = "R410A.MIX"
			Case ("R-32")
				strRefrigToPass = "R32.FLD"
			Case ("R-454B")
				strRefrigToPass = "R454B.MIX"
			Case ("R-513A")
				strRefrigToPass = "R513A.MIX"
			Case ("R-1234yf")
				strRefrigToPass = "R1234YF.FLD"
			Case ("R-1234ze")
				strRefrigToPass = "R1234ZEE.FLD"
		End Select

		' Square inches to square feet: a 60 by 30 fin area gives 12.5.
		sngFaceArea = sngFinLength * sngFinHeight / 144

		With clsPhysConfig
			' assign variables to physical config class
			.FH = CSng(sngFinHeight)
			.NumRows = CInt(intRows)
			.TubeDiam = strTubeDia
			.TubeWallThick = sngTubeWallThickness
			.FinMaterial = strFinMaterial
			.FinThickness = CSng(sngFinThickness)
			.FPI = intFPI
			.Manufacturer = strManufacturer
			.TubeSurface = strTubeSurface
		End With
		' Called only after the fields above are copied, so it works from this rating's geometry.
		clsPhysConfig.SetPhysicalProperties()

		'Calculate Face Velocities

		sngStdFaceVelocity = sngSCFM / sngFaceArea
		sngActFaceVelocity = sngCFM / sngFaceArea

		'Calculate Desired Mass Flow from CFM and Entering conditions
		sngVolume = Volume(sngBP, sngEDB, sngEWB)
		sngDensity = 13.353531
		If bolCalcSCFM = True Then
			' Mass flow per hour: 5000 CFM at 13.61 cu ft/lb gives 5000 * 60 / 13.61, about
			' 22,043.
			sngAirMassFlow = sngCFM * 60 / sngVolume
		Else
			sngAirMassFlow = sngCFM * 60 / sngDensity
		End If

		'Determine Enthalpy of air entering
		dblEnteringAirEnth = Enthalpy(sngBP, sngEDB, sngEWB)
		' The dew point is needed first, because the saturated enthalpy is taken at it, with dry
		' bulb equal to wet bulb.
		sngEnteringAirDewPointTemp = DewPoint(sngBP, sngEDB, sngEWB)
		dblSatEnthAtDewPoint = Enthalpy(sngBP, sngEnteringAirDewPointTemp,
		   sngEnteringAirDewPointTemp)

		'*******************************
		'   Using NIST Refprop7
		'*******************************

		'get saturation pressure for suction temp
		temperatureToPass = sngSatSuctionTemp
		' This saturation pressure is reused for the vapor density and the superheated enthalpy
		' below, so it has to come first.
		dblSatPressLvg = clsNistRefProp.Pressure(strRefrigToPass, "T", "E", temperatureToPass, 1)

		'get enthalpy of saturated liquid at liquid temp
		temperatureToPass = sngLiquidTemp
		dblLiquidEnthalpy = clsNistRefProp.Enthalpy(strRefrigToPass, "TQ", "E", temperatureToPass, 0)

		'get specific volume of saturated vapor at suction pressure
		pressureToPass = dblSatPressLvg
		densityToPass = clsNistRefProp.Density(strRefrigToPass, "PQ", "E", pressureToPass, 1)
		' Specific volume is the reciprocal of the saturated-vapor density at suction pressure.
		sngSpecificVolume = 1 / densityToPass

		'get enthalpy of superheated vapor at suction pressure | superheated temp
		temperatureToPass = sngSatSuctionTemp + CSng(intSuperHeat)
		pressureToPass = dblSatPressLvg
		dblSuctionEnthalpy = clsNistRefProp.Enthalpy(strRefrigToPass, "TP", "E", temperatureToPass, pressureToPass)

		If bolEnableDebug = True Then
			WriteLine(intDebugFileNum, "CalculateConstantStuff- sngSatSuctionTemp", String.Format("{0:0.0}", sngSatSuctionTemp))
			WriteLine(intDebugFileNum, "CalculateConstantStuff- dblSatPressLvg", String.Format("{0:0.0}", dblSatPressLvg))
			WriteLine(intDebugFileNum, "CalculateConstantStuff- dblLiquidEnthalpy", String.Format("{0:0.00}", dblLiquidEnthalpy))
			WriteLine(intDebugFileNum, "CalculateConstantStuff- sngSpecificVolume", String.Format("{0:0.000}", sngSpecificVolume))
			WriteLine(intDebugFileNum, "CalculateConstantStuff- dblSuctionEnthalpy", String.Format("{0:0.00}", dblSuctionEnthalpy))

		End If

		With clsRadRaw
			.CoilType = strCoilType
			.FinType = strFinType
			.TubeDia = strTubeDia
			.FPI = intFPI
			.Rows = intRows
			.FaceVelocity = sngStdFaceVelocity
		End With

		dblRaD = clsRadRaw.RaD()   'RadRaw_DryRa
		' The wet air resistance starts equal to the dry one.
		dblRaW = dblRaD    'RadRaw_DryRa
		' On a RaDRaW configuration error the flag and text are copied and dblRmD keeps its old
		' value. Otherwise dblRmD comes from the dry air-side coefficient 1/dblRaD, and
		' clsNistRefProp is released until the next call recreates it.
		If clsRadRaw.ConfigurationError = True Then
			strConfigurationErrorDescription = clsRadRaw.ConfigurationErrorDescription
			bolConfigurationError = clsRadRaw.ConfigurationError
		Else
			dblRmD = clsPhysConfig.GetRm(1 / dblRaD)

			clsNistRefProp = Nothing
		End If

	End Sub

End Class
