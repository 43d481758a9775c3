Option Compare Text

Partial Public Class PRINOVIO_CWCoil

	' Declare variables to hold the various class instances



	''' <summary>
	''' This is piecewise in Reynolds number: a power law below 2100, a quartic up to 30000, and a
	''' power law above. At 2100 the first two pieces give about 6.37 and 6.34.
	''' </summary>
	Private Function HTFactorG(ByRef Re As Double) As Double
		' Heat transfer factor for Heating/Cooling.
		'   Glycol mix only.
		If Re < 2100 Then
			Return 0.514 * Math.Exp(Math.Log(Re) * 0.329)
		ElseIf Re < 30000 Then
			Return -4.347 + 0.00538 * Re - 1.484E-07 * Re ^ 2 + 4.436E-12 * Re ^ 3 - 5.362E-17 * Re ^ 4
		Else
			Return 0.02917 * Math.Exp(Math.Log(Re) * 0.7896)
		End If

	End Function

	''' <summary>
	''' This is the fallback search. It climbs in steps of 10 until the area reaches the available
	''' area or the capacity flags too high. It then backs off 10 and climbs by 1. Finally it steps
	''' down by 1 until the area is below the available area. qtValue is ByRef, so the caller's
	''' variable changes too.
	''' </summary>
	Private Function TryPlanB(ByRef qtValue As Single) As Double
		Dim i As Short = 0
		Dim tempResult As Double
		Do
			qtValue += 10
			i += 1
			tempResult = GetTotalExternalArea(qtValue)
		Loop Until tempResult >= sngTotalExternalArea Or bolCapTooHigh
		If (bolCapTooHigh) Then
			qtValue = qtValue - 10
			i = 0
			Do
				qtValue += 1
				i += 1
				tempResult = GetTotalExternalArea(qtValue)
			Loop Until tempResult >= sngTotalExternalArea Or bolCapTooHigh
			If bolCapTooHigh Then
				qtValue = qtValue - 1
				tempResult = GetTotalExternalArea(qtValue)
			End If
		End If
		Do While tempResult >= sngTotalExternalArea
			i += 1
			qtValue -= 1
			tempResult = GetTotalExternalArea(qtValue)
		Loop
		Return qtValue
	End Function

	Private Sub GetCapacity()

		Dim cwDebug As String

		AirPDrop = New AirPD()
		FluidPDrop = New FluidPD()

		'calculate constant stuff
		CalculateConstantStuff()
		If bolConfigurationError Then Exit Sub

		'9/14/2004
		'these will be adjusted as they are used in the while loop below
		' if the configuration is not good.
		Dim qtOldGuess As Single = GetRatingCapFirstGuess() * 1000

		'get total external area available (A0 / Af * # rows * face area)
		sngTotalExternalArea = clsPhysConfig.A0OverAfNr * sngFaceArea * intRows

		Dim qtOldResidual As Double
		Dim qtNewGuess As Single
		Dim qtNewResidual As Double
		Dim externalArea As Double

		'Do the inverted Newton-Raphson solver stuff in here
		bolCapTooHigh = False

		'Get initial value for the total external area
		externalArea = GetTotalExternalArea(qtOldGuess)
		If bolCapTooHigh Then
			qtOldGuess = ReduceCapTillTotalExternalAreaOk(qtOldGuess)
			If bolProblemInReduceCap Then
				Exit Sub
			End If
			externalArea = GetTotalExternalArea(qtOldGuess)
		End If

		'Get qtNewGuess
		qtOldResidual = sngTotalExternalArea - externalArea
		qtNewGuess = qtOldGuess - 100
		Dim lastOldResidual As Double
		Dim lastExternalArea As Double

		'Get starting value for qtNewGuess and qtNewResidual (smaller than the 
		'initial value for the total external area to get the ball rolling)
		lastExternalArea = GetTotalExternalArea(qtNewGuess)
		lastOldResidual = sngTotalExternalArea - lastExternalArea

		Dim temp As Single 'to hold the old value for qtOldGuess

		Dim loopCount As Short

		Dim qtOldGuessString As String
		If lastExternalArea = externalArea Then
			qtOldGuessString = lastExternalArea
		End If
		' A zero area ends the solve and leaves every output as it was.
		If externalArea = 0 Then Exit Sub

		'while the external area guess is more than 0.05% off, keep trying
		loopCount = 0
		' Iteration stops when the area is within 0.05% of the available area, after 50 counted
		' passes, or when two successive areas are equal. Equal areas would make the secant
		' denominator zero.
		Do While Math.Abs(lastOldResidual / sngTotalExternalArea) > 0.0005 And loopCount < 50 And lastExternalArea <> externalArea
			Try
				' An exception leaves the guesses unchanged and does not add to loopCount.
				If Double.IsInfinity(lastExternalArea) Or Double.IsNaN(qtNewGuess) Or Double.IsNaN(lastExternalArea) Or Double.IsInfinity(qtNewGuess) Then Exit Do
				temp = qtNewGuess
				qtNewGuess = qtNewGuess + lastOldResidual * ((qtNewGuess - qtOldGuess) / (lastExternalArea - externalArea))

				' If a secant step more than doubles the guess, it is replaced by a proportional
				' step. With an area of 900 against 1200 and qt 30000, that gives 30000 + 300 /
				' 2700 * 30000 ≈ 33333.
				If qtNewGuess > 2 * temp Then qtNewGuess = qtOldGuess + (sngTotalExternalArea - externalArea) / (3 * externalArea) * qtOldGuess

				externalArea = lastExternalArea
				' These checks force the step toward the target: it goes down when the area is
				' above the target and up when it is below. A negative guess is pulled back to 100
				' below the previous one.
				If sngTotalExternalArea < lastExternalArea And qtNewGuess > temp Then qtNewGuess = temp - 100
				If sngTotalExternalArea > lastExternalArea And qtNewGuess < temp Then qtNewGuess = temp + 100
				If qtNewGuess < 0 Then qtNewGuess = temp - 100
				If qtNewGuess = Double.NaN Then cwDebug = "test"

				lastExternalArea = GetTotalExternalArea(qtNewGuess)
				If bolCapTooHigh Then
					qtNewGuess = ReduceCapTillTotalExternalAreaOk(qtNewGuess)
					If bolProblemInReduceCap Then
						' -99999 marks a capacity that could not be reduced into range.
						sngCalcQt = -99999
						Exit Sub
					End If
					lastExternalArea = GetTotalExternalArea(qtNewGuess)
				End If

				'while the old and last external values are different take a stab at a new total external area
				lastOldResidual = sngTotalExternalArea - lastExternalArea
				qtOldResidual = temp

				'set the old value to the new guess for both the old and new guess
				qtOldGuess = temp

				loopCount += 1
			Catch ex As Exception
				Dim msg As String = ex.Message
				' Fall back to the last guess whose area was evaluated.
				qtNewGuess = temp
				Exit Do

			End Try
		Loop

		' loopCount reaches 50 only when the secant loop ran out of passes, so a stepwise search
		' takes over.
		If loopCount = 50 Then
			qtNewGuess = TryPlanB(qtNewGuess)
		End If
		sngCalcQt = qtNewGuess
		' sngCalcQt is per bank, and totals are per-bank values times intNumberOfBanks.
		sngCalcTotalQt = sngCalcQt * intNumberOfBanks

		If Not bolFullyDry Then
			sngCalcLDB = GetLDB1()
		Else
			' On a dry coil, all capacity is sensible. For example, Q = 20000 with cp 0.244 and
			' mass flow 4000 gives a drop of 20000 / 976 ≈ 20.5 F.
			sngCalcLDB = sngEDB - sngCalcQt / (SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow)
		End If

		sngCalcQs = SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow * (sngEDB - sngCalcLDB)
		sngCalcTotalQs = sngCalcQs * intNumberOfBanks


		' Leaving enthalpy is entering enthalpy minus Q per unit air mass.
		sngCalcLWB = GetWB(sngBP, (dblEnteringAirEnth - sngCalcQt / sngAirMassFlow), sngCalcLDB)


		' This clamp keeps sensible capacity at or below total capacity, and the next one keeps
		' LWB at or below LDB.
		If sngCalcTotalQs > sngCalcTotalQt Then sngCalcTotalQs = sngCalcTotalQt

		If sngCalcLWB > sngCalcLDB Then sngCalcLWB = sngCalcLDB

		' We should have a round capacity sensible cooling.
		AirPDrop.FPI = intFPI
		AirPDrop.Rows = intRows
		AirPDrop.TubeDia = strTubeDia
		AirPDrop.FaceVelocity = sngStdFaceVelocity
		AirPDrop.WetPortion = sngWetPortion

		sngAirsidePD = AirPDrop.GetAirPD
		Dim CFMConv As Double
		Dim SCFMConv As Double

		SCFMConv = Volume(sngBP, sngEDB, sngEWB)
		' 13.353531 is what Volume returns for dry air (HR = 0) at 70 F and 14.696 psia: 1545.32 *
		' 529.67 / (28.9645 * 14.696 * 144) ≈ 13.3535 cu ft/lb. Multiplying by actual over
		' standard volume scales the pressure drop to the entering air density.
		CFMConv = 13.353531

		If bolCalcSCFM = True Then
			sngAirsidePD = sngAirsidePD * (SCFMConv / CFMConv)
		Else
			sngAirsidePD = sngAirsidePD
		End If

		FluidPDrop.TubeDia = strTubeDia
		FluidPDrop.MeanGlycolTemp = dblMeanGT
		FluidPDrop.CircuitRatio = sngCircuitRatio
		FluidPDrop.FinnedLength = sngFinLength
		FluidPDrop.Kb = clsPhysConfig.Kb
		' The fluid side is sized per bank, so the total GPM is split across the banks.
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

		sngTubesidePD = FluidPDrop.GetTubesidePD

		bolChangedFlag = False

	End Sub

	''' <summary>
	''' Each pass cuts qtValue by 2.5%, for example 10000, 9750, 9506.25. Below 2000 the problem
	''' flag is set and Exit Function returns 0, so callers test bolProblemInReduceCap before using
	''' the result.
	''' </summary>
	Private Function ReduceCapTillTotalExternalAreaOk(ByRef qtValue As Single) As Double
		Dim tempExternalArea As Double
		bolProblemInReduceCap = False
		Do
			If qtValue < 2000 Then
				bolProblemInReduceCap = True
				Exit Function
			End If
			tempExternalArea = GetTotalExternalArea(qtValue)
			If bolCapTooHigh Then
				qtValue -= 0.025 * qtValue
			End If
		Loop While bolCapTooHigh
		Return qtValue
	End Function

	Private Sub CheckIfFullyDry()

		'Purpose: to find out if the coil is fully dry
		'Inputs: sngCalcInitialTotalHeatGuess, dblEnteringAirEnth, sngAirMassFlow, dblLeavingAirEnth, dblRaD, sngTotalExternalArea, sngBP, sngEnteringAirDewPoint
		'Outputs: bolFullyDry

		Dim intIndex As Short
		Dim dblF As Double
		Dim dblLastDiffCoil As Double
		Dim dblCalcLEWT As Double
		Dim dblEnthalpyOfLCoilExit As Double

		bolFullyDry = False

		' Any nonzero area converts to True. With zero area the exponential term becomes 0, and
		' the exit enthalpy equals the leaving enthalpy.
		If sngTotalExternalArea Then
			dblF = (sngTotalExternalArea * 60) / (14.58 * dblRaD * sngAirMassFlow)
			dblLastDiffCoil = Math.Exp(-dblF)
		Else
			dblLastDiffCoil = 0
		End If

		dblEnthalpyOfLCoilExit = dblEnteringAirEnth - ((dblEnteringAirEnth - dblLeavingAirEnth) / (1 - dblLastDiffCoil))
		' Enthalpy must stay positive because InverseEnth takes its logarithm.
		If dblEnthalpyOfLCoilExit <= 0 Then dblEnthalpyOfLCoilExit = 1
		dblCalcLEWT = EnthToLWB(sngBP, dblEnthalpyOfLCoilExit)
		' When the coil exit surface temperature is at or above the entering dew point, no
		' moisture condenses, so the coil is treated as fully dry.
		If dblCalcLEWT >= sngEnteringAirDewPoint Then
			bolFullyDry = True
		End If

	End Sub

	''' <summary>
	''' This is a log fit used only as a starting guess. For example, enthalpy 20 gives 39.0696 *
	''' 2.996 - 67.735 ≈ 49.3 F.
	''' </summary>
	Private Function InverseEnth(ByRef Enthalpy As Double) As Double

		' Finds the temperature given the enthalpy and assuming 100% relative humidity

		Return (39.069629 * Math.Log(Enthalpy) - 67.735163)

	End Function

	Private Function EnthToLWB(ByRef PSia As Single, ByRef hGoal As Double) As Double

		Dim Temp As Single
		Temp = CSng(InverseEnth(hGoal))

		Call Interate(Temp, PSia, hGoal, 0.0, "WB without DB")

		Return Temp

	End Function

	Private Function GetWB(ByRef PSia As Single, ByRef H As Double, ByRef DB As Single) As Double

		' WET BULB TEMPERATURE
		' Solves for WB temperature given Pressure, Enthalpy and Dry Bulb Temp
		Dim myWB As Single

		myWB = DB

		Call Interate(myWB, PSia, H, DB, "WB with DB")
		Return myWB

	End Function

	Private Function NewtonRaphsonInterate(ByRef sngOldGuess As Single, ByRef sngOldResidual As Single, ByRef sngNewGuess As Single, ByRef sngNewResidual As Single, ByRef sngTargetValue As Single) As Single

		' Template for Goal Seek routine: Newton-Raphson Method
		' 12/12/2001
		' (x2 - x0) / (y2 - y0) = (y1 - y0) / (x1 - x0)
		' ie. x0 = sngOldGuess, x1 = sngNewGuess, x2 = sngGuess
		' y0 = sngOldResidual, y1 = sngNewResidual, y2 = 0
		' x1 = ((x2 - x0) / (y2 - y0)) * (y1 - y0) + x0
		' y1 = sngNewResidual = Target value - sngReturn
		Dim y2 As Single
		y2 = sngTargetValue - sngNewResidual
		Dim sngResult As Single
		' This is a secant step through two points. The clamp on the next line keeps each step
		' from falling below half of sngNewGuess, so one pass can at most halve the value.
		sngResult = sngNewGuess + y2 * ((sngNewGuess - sngOldGuess) / (sngNewResidual - sngOldResidual))

		If sngResult < (sngNewGuess / 2) Then sngResult = sngNewGuess / 2
		Return sngResult

	End Function

	''' <summary>
	''' x is ByRef and carries the result. The function returns 1 if more than 200 passes were
	''' needed, otherwise 0. Because of Option Compare Text, the strMode cases ignore letter case.
	''' </summary>
	Private Function Interate(ByRef x As Single, ByRef myPSia As Single, ByRef myEnthalpy As Double, ByRef myDB As Single, ByRef strMode As String) As Short

		' This function uses the Newton Raphson method of Interation to reach an goal
		' This was a 9 step method of solving and it can probably be cut down to 6.

		' DICTIONARY:
		'   x           Variable holding current Enthalpy guess
		'   myPSia      Barometric Pressure in Psi Absolute
		'   myEnthalpy  Enthalpy of entering air
		'   strMode     Variable to determine whether to use dry bulb in routine or not

		' EXPLANATION:
		'   The requirement for using dry bulb stems from 1 of 3 things:
		'   1. If it is fully dry we find the dry bulb temperature at the exit of the coil
		'   2. If it is not fully dry but it has a wet portion we know the entering air 
		'      dew point and we can find the wb of the air from the dry-wet interface temp
		'   3. If it is not fully dry and has no wet portion we can treat it like every
		'      other interate we have done in the past exculding the part with the dry bulb

		' NOTES:
		'   Interation functions started with 0 and not 1

		Dim blnDone As Double
		Dim z As Short

		Dim X1 As Single
		Dim y1 As Double
		Dim dX As Double
		Dim slope As Double
		Dim x2 As Single
		Dim y2 As Double


		' By declaring Z as zero and putting the routine in a loop we limit a
		' possible runaway here to 200 iterations.

		z = 0
		Do
			z = z + 1

			Select Case strMode
				Case "WB with DB"
					y1 = myEnthalpy - Enthalpy(myPSia, myDB, x)
				Case "WB without DB"
					y1 = myEnthalpy - Enthalpy(myPSia, x, x)
			End Select

			' The derivative uses a forward difference with step max(1e-6, 1e-6 * x).
			X1 = x + Max(0.000001, x * 0.000001)

			Select Case strMode
				Case "WB with DB"
					y2 = myEnthalpy - Enthalpy(myPSia, myDB, X1)
				Case "WB without DB"
					y2 = myEnthalpy - Enthalpy(myPSia, X1, X1)
			End Select

			slope = (y2 - y1) / (X1 - x)
			dX = 2 * y1 / slope

			' step in positive direction 
			Dim loopCount As Short

			loopCount = 0
			Do
				loopCount = loopCount + 1
				' dX starts at twice the Newton step and is halved before the first trial, so the
				' first trial is the plain Newton step. Halving continues for up to 11 trials
				' until the residual shrinks.
				dX = dX / 2
				x2 = x - dX
				Select Case strMode
					Case "WB with DB"
						y2 = myEnthalpy - Enthalpy(myPSia, myDB, x2)
					Case "WB without DB"
						y2 = myEnthalpy - Enthalpy(myPSia, x2, x2)
				End Select
			Loop Until Math.Abs(y2) < Math.Abs(y1) Or loopCount > 10

			blnDone = Math.Abs(dX / x2)
			x = x2
		Loop Until blnDone < 0.000001 Or z > 200
		If z > 200 Then Interate = 1
	End Function

	Private Function Max(ByRef x As Double, ByRef Y As Double) As Double

		If x > Y Then
			Max = x
		Else
			Max = Y
		End If

	End Function

	Private Function GetLDB1() As Double

		' Purpose: Used to find the leaving dry bulb when there is a wet portion.
		Dim dblF As Double
		Dim dblLastDiffCoil As Double
		Dim dblEnthalpyOfLCoilExit As Double
		Dim dblCalcLEDB As Double
		Dim dblCalcLEWT As Double

		dblF = sngTotalExternalArea / (SpecHeat(sngBP, sngEDB, sngEWB) * dblRaD * sngAirMassFlow)
		dblLastDiffCoil = Math.Exp(-dblF)
		dblEnthalpyOfLCoilExit = dblEnteringAirEnth - (sngCalcQt / sngAirMassFlow)
		dblEnthalpyOfLCoilExit = dblEnteringAirEnth - ((dblEnteringAirEnth - dblEnthalpyOfLCoilExit) / (1 - dblLastDiffCoil))
		dblCalcLEWT = EnthToLWB(sngBP, dblEnthalpyOfLCoilExit)
		' The leaving dry bulb is blended between the coil exit temperature and EDB. With an exit
		' of 50, EDB 80 and factor 0.1, this gives 53.
		dblCalcLEDB = dblCalcLEWT + (sngEDB - dblCalcLEWT) * dblLastDiffCoil
		Return dblCalcLEDB

	End Function

	Private Sub SetSCFM()
		Dim SCFMConv As Double
		Dim CFMConv As Double

		' Air flow is per bank from here on, and the wet portion restarts at 0 for each point.
		sngCFM = sngCFMProvided / intNumberOfBanks

		SCFMConv = Volume(sngBP, sngEDB, sngEWB)
		' Same standard volume as in GetCapacity. SCFM = CFM * 13.3535 / actual volume, so 1000
		' CFM at 14.0 cu ft/lb gives about 954 SCFM.
		CFMConv = 13.353531

		If bolCalcSCFM = True Then
			sngSCFM = sngCFM * (CFMConv / SCFMConv)
		Else
			sngSCFM = sngCFM
		End If

		sngWetPortion = 0

	End Sub

	Private Function Volume(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double
		' This Function calculates the specific volume of the air

		' UPDATES:
		'   Header and tested and modified one part.
		'   03/05/2002  Removed 1.6078 from line above and added "* (1 + 1.6078 * HR)" to line below
		'   06/11/2002  Fixed default variables for HumRat.  myDB was equal to myWB

		' DICTIONARY:
		'   HR          Specific Humidity

		Dim HR As Double

		' 15/11/2001
		' Common specific volume(atm, db = 70, wb = 35 ) = 13.26056 cf / lb
		' 1/13.2606 = .075476 = const * (1 + .6078 * HR) * (70 + 459.67) / (14.696 * 29.9645)
		' const = .075476 / ((  1 + .6078 * HR) * ( 70 + 459.67 ) / 4372.5
		' const = .075476 / (1 + .6078 * .01301) / ((70 + 459.67) / 4372.5)

		If WB <> 0 Then
			' WB = 0 is treated as dry air.
			HR = HumRat(PSia, DB, WB, 0, 1)
		Else
			HR = 0
		End If

		' 1545.32 / 28.9645 is the gas constant for air, PSia * 144 is the barometric pressure in psf
		Return 1545.32 * (DB + 459.67) * (1 + 1.6078 * HR) / (28.9645 * PSia * 144)
	End Function

	Private Function SpecHeat(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double

		' This function calculates the specific heat of air
		' 12/1/2001

		Dim myHumRat As Double

		myHumRat = HumRat(PSia, DB, WB, 0, 1)
		' For example, humidity ratio 0.01 gives 0.24447.
		Return 0.24 + myHumRat * 0.447

	End Function

	Private Function Enthalpy(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double

		Dim myHumRat As Double
		Dim PSf As Double

		PSf = SaturationPressure(WB)
		' PSf is reused for the humidity ratio. Passing DB = WB gives saturated enthalpy.
		myHumRat = 0.62198 * PSf / (PSia - PSf)
		PSf = ((1093 - 0.556 * WB) * myHumRat - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)
		Return (0.24 * DB) + PSf * (1061 + 0.444 * DB)

	End Function

	Private Function SaturationPressure(ByRef temp As Single) As Double

		' 15/11/2001
		' Converted IP Equations from Fortran to Excel
		' I checked the Max Error of ASHRAE and it was 5ø F so I set
		' it for the change over.  Overlaoped at 25 to 45.
		' Average difference get you down to 0.0134459%.
		' Graphics show that you are always high in the center and
		' around 70 you are low.  Not much you could do about this
		' though.  Difference is not that large.

		Dim tempR As Double

		tempR = temp + 459.67

		' Below 32 F the seven-term set is used, otherwise the six-term set. The result is in the
		' unit of PSia, since it is subtracted from it.
		If temp < AriMinFinSurfaceTemp Then
			SaturationPressure = Math.Exp(SaturationPressure_C1 / tempR + SaturationPressure_C2 + SaturationPressure_C3 * tempR + SaturationPressure_C4 * tempR * tempR + SaturationPressure_C5 * tempR * tempR * tempR + SaturationPressure_C6 * Math.Exp(Math.Log(tempR) * CDbl(4)) + SaturationPressure_C7 * Math.Log(tempR))
		Else
			SaturationPressure = Math.Exp(SaturationPressure_C8 / tempR + SaturationPressure_C9 + SaturationPressure_C10 * tempR + SaturationPressure_C11 * tempR * tempR + SaturationPressure_C12 * tempR * tempR * tempR + SaturationPressure_C13 * Math.Log(tempR))
		End If

	End Function

	Private Function HumRat(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single, ByRef RelHum As Double, ByRef FunType As Short) As Double

		' 15/11/2001
		' Unwrapped treatment to humrat and convereted to omit iteration
		' Only one error case rises from below about.. -16 C but it is very extreme
		' If you assume a norm of 75 F db & 58 F wb you get a PSf of 0.6144585 and
		' you set the minimum error at 0.000001 HR (which is a Dew Point of -46.07 C)

		Dim PSf As Double

		If FunType = 1 Then
			PSf = SaturationPressure(WB)
			HumRat = (0.62198 * PSf / (PSia - PSf))
			HumRat = ((1093 - 0.556 * WB) * HumRat - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)
		Else
			' RelHum multiplies saturation pressure directly, so 50% is passed as 0.5.
			PSf = SaturationPressure(DB)
			PSf = RelHum * PSf
			HumRat = 0.62198 * PSf / (PSia - PSf)
		End If

	End Function

	Private Function DewPoint(ByRef PSia As Single, ByRef DB As Single, ByRef WB As Single) As Double

		' 15/11/2001
		' Unwrapped iterations in the source code and optimized the function
		' The function is accurate to to the millionth percent throughout its range

		Dim temp As Double
		Dim PSf As Double
		Dim logTemp As Double

		' Calculate humidity ratio
		PSf = SaturationPressure(WB)
		temp = 0.62198 * PSf / (PSia - PSf)
		PSf = ((1093 - 0.556 * WB) * temp - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)

		' Do not allow hr of lower than .00001
		If PSf < 0.00001 Then PSf = 0.00001

		' Convert hr to Saturation Pressure
		temp = PSia * PSf / (0.62198 + PSf)

		' Convert Saturation Pressure to dew point
		logTemp = Math.Log(temp)

		' The branch is chosen on DB, not on the dew point.
		If DB >= AriMinFinSurfaceTemp Then
			Return 100.45 + 33.193 * logTemp + 2.319 * logTemp ^ 2 + 0.17074 * logTemp ^ 3 + 1.2063 * Math.Exp(Math.Log(temp) * 0.1984)
		Else
			Return 90.12 + 26.142 * logTemp + 0.8927 * logTemp ^ 2
		End If

	End Function
	Private Function GetSurfaceTemp(ByRef c As Double, ByRef RefTemp As Single, ByRef H As Double) As Double

		' 16/11/2001
		'   Used for Wet Surface Temp in iterations.

		'   Newton Raphson
		'   (x2 - x0) / (y2 - y0) = (y1 - y0) / (x1 - x0)
		'   x1 = ((x2 - x0) / (y2 - y0)) * (y1 - y0) + x0

		'  Variable Dictionary:
		'       H is Desired Enthalpy [Bstu/lb]
		'       RefTemp The reference temperature (ie the bypass)
		'       CalcQs is the sensible heat [BTU/h]
		'       c is 1.085 * Grains of pressure removed * Face Velocity

		Dim y1 As Double
		Dim y2 As Double
		Dim x1 As Single
		Dim x0 As Single
		Dim x2 As Single

		' This is a secant on surface temperature starting at EWB - 28 and EWB - 30. It ends only
		' when the residual H - (T - RefTemp) / c - h_sat(T) is below 0.01.
		x2 = sngEWB - 28
		x0 = x2 - 2
		y2 = H - (x2 - RefTemp) / c - Enthalpy(sngBP, x2, x2)

		Do
			y1 = H - (x0 - RefTemp) / c - Enthalpy(sngBP, x0, x0)
			x1 = x0
			x0 = x0 - y1 * ((x0 - x2) / (y1 - y2))
			x2 = x1
			y2 = y1
		Loop Until Math.Abs(y1) < 0.01
		Return x0

	End Function

	Private Function CalcInitialTotalHeatGuess() As Object

		Dim Spec_Vol_1 As Single
		Dim Spec_Vol_2 As Single
		Dim DB As Single
		Dim WB As Single
		Dim DB2 As Single
		Dim WB2 As Single
		Dim TK As Single
		Dim PSF As Single
		Dim HR As Single
		Dim PSW As Single
		Dim Spec_Vol As Single
		Dim Enth As Single

		Dim TK2 As Single
		Dim PSF2 As Single
		Dim HR2 As Single
		Dim PSW2 As Single
		Dim Spec_Vol2 As Single
		Dim Enth2 As Single

		'******************************************
		' Calculates Initial Total Heat Guess at Entering Air Condititons
		' and At Desired Leaving Air Conditions at Goal Seek Mode

		If sngDesiredLWB <= 0 Then sngDesiredLWB = 40

		Dim intLoop As Short

		' Determine Entering air condtions and then leaving air conditions for first initial guess
		For intLoop = 1 To 2
			If intLoop = 1 Then
				DB = sngEDB
				WB = sngEWB
			Else
				DB = sngDesiredLDB
				WB = sngDesiredLWB
			End If

			' Only exactly 14.696 uses the wet-bulb curve fits. Both fits give about 23.26 Btu/lb
			' at 55 F, where they switch.
			If sngBP = 14.696 Then
				' at Standard Atmosphere Pressure Use This Routine
				Spec_Vol = -15.59805 + 1.143421 * WB + -0.0143492 * WB ^ 2 + 0.0001164421 * WB ^ 3
				If WB <= 55 Then
					Spec_Vol = 0.4892416 + 0.3294893 * WB + -0.0005841833 * WB ^ 2 + 0.00003859079 * WB ^ 3
				End If
			Else
				' at Different Altitude Use This Accurate Routine
				PSF = 1.0045 + (sngBP - 14.696) * 0.0002
				TK = (WB + 459.67) / 1.8
				PSW = -5800.2206 / TK + 1.3914993 + -0.048640239 * TK +
						0.000041764768 * TK ^ 2 + -0.000000014452093 * TK ^ 3 + SaturationPressure_C13 * Math.Log(TK)
				PSW = Math.Exp(PSW) * 0.000145
				HR = 0.62198 * PSW * PSF / (sngBP - PSW)
				WB2 = ((1093 - 0.556 * WB) * HR - 0.24 * (DB - WB)) / (1093 + 0.444 * DB - WB)
				PSF2 = sngBP * WB2 * PSF / (0.62198 + WB2)
				Enth2 = 0.24 * DB + WB2 * (1061 + 0.444 * DB)
				TK2 = Math.Log(PSF2)
				DB2 = 100.4534 + 33.19305 * TK2 + 2.319 * TK2 ^ 2 + 0.17074 * TK2 ^ 3 + 1.2063 * PSF2 ^ 0.1984
				TK = (DB2 + 459.67) / 1.8
				PSW2 = -5800.2206 / TK + 1.3914993 + -0.048640239 * TK + 0.000041764768 * TK ^ 2 + -0.000000014452093 * TK ^ 3 + SaturationPressure_C13 * Math.Log(TK)
				PSW2 = Math.Exp(PSW2) * 0.000145
				HR2 = 0.62198 * PSW2 * PSF / (sngBP - PSW2)
				Spec_Vol2 = (1093 - 0.556 * DB2) * HR2 / (1093 + 0.444 * DB2 - DB2)
				Enth = 0.24 * DB2 + Spec_Vol2 * (1061 + 0.444 * DB2)
				' Off standard pressure, the value stored is the enthalpy Enth2, despite the
				' variable name.
				Spec_Vol = Enth2
			End If
			' Store spec Vol. Enth
			If intLoop = 1 Then
				Spec_Vol_1 = Spec_Vol
			Else
				Spec_Vol_2 = Spec_Vol
			End If

		Next


		' 4.5 is 60 min/h * 0.075 lb/cu ft, so Q = 4.5 * CFM * enthalpy difference.
		CalcInitialTotalHeatGuess = (4.5 * sngCFM) * (Spec_Vol_1 - Spec_Vol_2)

	End Function

	Private Function CalcGoodCircuits() As Boolean

		Dim intLoop As Short
		Dim intLoop1 As Short
		Dim intLoop2 As Short

		Dim i As Single
		Dim cp_sp_g As Double
		Dim j As Double
		Dim Ts As Double
		Dim sp_g As Double
		Dim vis As Double
		Dim PDNew As Single
		Dim PDOld As Single
		Dim TsNew As Single
		Dim TsOld As Single
		Dim CATemp As Single

		Dim intLCount As Short
		Dim intCount As Short

		Dim sngCircuitsTemp(20, 7) As Single
		Dim connSize As Short

		' Set the SCFM var. for this point.
		SetSCFM()
		' Choose whether to use GPM or SCFM for given point.
		If bolCalcSCFM = True Then
			CATemp = sngSCFM
		Else
			CATemp = sngCFM
		End If
		' 03/01/2002 added failsafe code for connection sizing.
		' Values get set later on in routine

		' Find out and store all of the circuit configurations
		For intLoop1 = 1 To 20
			For intLoop2 = 1 To 7
				sngCircuitsTemp(intLoop1, intLoop2) = clsPhysConfig.GetMySerp(intLoop1, intLoop2)
			Next
		Next

		' Clearing sngSerp means a layout that fails this time drops out of earlier results.
		ReDim sngSerp(20, 7)
		connSize = 12

		intCount = 0


		' average temperature for physical properties.
		' ie. average of entering and leaving glycol temperature
		Dim temperature As Double
		' connSize holds 12 here and is used as a fluid temperature rise, not a connection size.
		' Glycol properties are taken at EWT + 6, and the first GPM guess divides by a 12 F rise.
		temperature = sngEWT + connSize / 2

		' Runs a once thru loop for each possible circuit group
		' up the number of good physical circuits.
		For intLoop = 1 To intGoodPhysicalCircuits
			sngCircuitRatio = sngCircuitsTemp(intLoop, 1)
			intNumberOfCircuits = CShort(sngCircuitsTemp(intLoop, 3))
			intTubesLeft = CShort(sngCircuitsTemp(intLoop, 7))
			If bolCalcGPM Then

				' Initial guesses based on action and mode.
				If bolRatingMode Then
					sngCalcInitialTotalHeatGuess = CalcInitialTotalHeatGuess()
				Else
					' Redundant but fine for now.
					If sngEWB > 0 Then
						If sngDesiredQt <= 0 And sngDesiredLWB > 0 Then
							sngCalcInitialTotalHeatGuess = CalcInitialTotalHeatGuess()
						ElseIf sngDesiredQt > 0 Then
							sngCalcInitialTotalHeatGuess = sngDesiredQt
						ElseIf sngDesiredLDB > 0 Then
							sngCalcInitialTotalHeatGuess = Math.Abs(sngEDB - sngDesiredLDB) * CATemp * 1.085
						Else
							sngCalcInitialTotalHeatGuess = sngDesiredQs
						End If
					Else
						Select Case sngDesiredQs
							Case Is <= 0
								sngCalcInitialTotalHeatGuess = Math.Abs(sngEDB - sngDesiredLDB) * CATemp * 1.085
							Case Else
								sngCalcInitialTotalHeatGuess = sngDesiredQs
						End Select
					End If
				End If

				' Get specific heat of glycol
				cp_sp_g = GlycolSpecificHeat(temperature)

				' Get specific gravity of glycol
				sp_g = GlycolSpecificGravity(temperature) / 62.4

				' Get new view of glycol viscosity
				vis = GlycolViscosity(temperature)

				' Convert kinematic viscosity form cS to ft. squared per sec.
				j = vis / (224500 * sp_g)

				' Convert specific gravity of fluid from lb/ft cubed to lb/gal
				Ts = sp_g * 62.361111111111114

				' Calc initial GPM based on initial heat guess and temp rise equation.
				i = sngCalcInitialTotalHeatGuess / (Ts * 0.1337 * 60 * cp_sp_g * connSize)

				' The difference in GPMs is dependent on the total GPM guess.
				DetermineConnections(i / intNumberOfBanks)
				' The first guess is i = Q / (lb/h per GPM * cp * 12). For water (sp_g 1, cp 1)
				' that is 62.36 * 0.1337 * 60 ≈ 500, so Q = 120000 gives 20 GPM. The second
				' starting point sits 1 GPM lower below 10 GPM, otherwise 5 GPM lower.
				Select Case i
					Case Is < 10
						intLCount = 1
					Case Else
						intLCount = 5
				End Select

				intLoop2 = 0
				Do While True
					' There are at most 2001 passes. The loop also ends on a NaN Reynolds number,
					' or when the leaving fluid temperature is within 0.05% of EWT + WaterDT.
					If intLoop2 > 2000 Then Exit Do

					If intLoop2 = 0 Then
						' Calc and set GPM

						PDNew = i

						' 5/3/2002
						' Settin said conn size after GPM Calc. or during setGPM call

						DetermineConnections(PDNew / intNumberOfBanks)
						sngGPM = PDNew
						' 12/6/2001 - Made change
						' We should check for negative GPMs
						If sngGPM < 0 Then
							CalcGoodCircuits = False
							Exit Function
						End If


						bolChangedFlag = True
						' Calc and set LWT
						TsNew = GetLeavingLiquidTemp()
						' A configuration error returns True, not False. Callers must test
						' bolConfigurationError rather than the return value.
						If bolConfigurationError Then
							CalcGoodCircuits = True
							Exit Function
						End If

						PDOld = PDNew - intLCount

						DetermineConnections(PDOld / intNumberOfBanks)
						sngGPM = PDOld
						If sngGPM < 0 Then
							CalcGoodCircuits = False
							Exit Function
						End If
						bolChangedFlag = True

						TsOld = GetLeavingLiquidTemp()
					Else
						' PDNew/TsNew hold the older GPM/LWT point and PDOld/TsOld the newer one.
						' The secant step aims at LWT = EWT + WaterDT, and then the pair shifts
						' down by one.
						i = NewtonRaphsonInterate(PDNew, TsNew, PDOld, TsOld, CSng(sngEWT + sngWaterDT))
						PDNew = PDOld
						TsNew = TsOld

						PDOld = i

						' 5/3/2002
						' Settin said conn size after GPM Calc. or during setGPM call
						DetermineConnections(PDOld / intNumberOfBanks)

						sngGPM = PDOld
						' 12/6/2001 - Made change
						' We should check for negative GPMs
						If sngGPM < 0 Then
							CalcGoodCircuits = False
							Exit Function
						End If
						bolChangedFlag = True

						' 5/3/2002
						' Needed for Reynolds # check after new NR 
						' Seems quicker and more accurate than checking inside the other routine.
						TsOld = GetLeavingLiquidTemp()

						Dim LwtTarget As Single

						LwtTarget = sngEWT + sngWaterDT
						'*** Need to set a new config.set of good circuits for each set of coils attempted
						' Check for good ammount of gpm to design and SEG; probably not good.
						If Double.IsNaN(dblReynoldsNum) Then Exit Do
						' Check to see if you are within 0.05% of the target leaving temperature.

						If Math.Abs(TsOld - LwtTarget) / TsOld < 0.0005 Then
							Exit Do
						End If
					End If
					intLoop2 = intLoop2 + 1
				Loop
			Else
				bolChangedFlag = True

				'****** Need to set a new config. set of good circuits for each set of coils attempted

				DetermineConnections(sngGPM / intNumberOfBanks)

				sngLWT = GetLeavingLiquidTemp()
				If bolConfigurationError Then
					CalcGoodCircuits = True
					Exit Function
				End If

			End If


			' A layout is kept only when FluidVelocityStatus is below 2. Kept rows are packed from
			' index 1, with columns 4 to 6 replaced by per-bank GPM, glycol velocity and tube-side
			' PD.
			Select Case FluidVelocityStatus()
				Case Is < 2
					intCount = intCount + 1
					sngSerp(intCount, 1) = sngCircuitsTemp(intLoop, 1)
					sngSerp(intCount, 2) = sngCircuitsTemp(intLoop, 2)
					sngSerp(intCount, 3) = sngCircuitsTemp(intLoop, 3)
					sngSerp(intCount, 4) = (sngGPM / intNumberOfBanks)
					sngSerp(intCount, 5) = sngGlycolVelocity
					sngSerp(intCount, 6) = sngTubesidePD
					sngSerp(intCount, 7) = sngCircuitsTemp(intLoop, 7)
				Case Else
			End Select

		Next
		' Row 0 is never used. intGoodCircuits counts the leading rows with a positive circuit
		' ratio, and ReDim cleared any earlier results.
		For intLoop = 1 To 20
			If sngSerp(intLoop, 1) <= 0 Then Exit For
		Next intLoop
		intGoodCircuits = intLoop - 1
		CalcGoodCircuits = True

	End Function

	Private Sub DetermineConnections(ByRef sngMyGPMperCoil As Single)
		' Option Compare Text makes these string tests case-insensitive.
		If strConnectSizingMethod = "Automatic" Then
			' 02/27/2002 change to sngMyGPMperCoil
			If intNumberOfCircuits = 1 Then
				sngConnectSize = 0.5
				intNumConnections = 1
			Else
				clsPhysConfig.GPM = sngMyGPMperCoil
				clsPhysConfig.TubeDiam = strTubeDia
				clsPhysConfig.GetConnectionBasedOnGPM()
				sngConnectSize = clsPhysConfig.ConnSize
				intNumConnections = clsPhysConfig.ConnQty

				' cstMinFldVel is 2.5 and is used here as a connection size. Multi-ratio 5/8 coils
				' get at least 2.5, and 1/2 coils at least 2.
				If strTubeDia = "5/8" And sngCircuitRatio > 1 And sngConnectSize < cstMinFldVel Then
					sngConnectSize = 2.5
					bolConnectSizingMethodChanged = True
				End If

				If strTubeDia = "1/2" And sngCircuitRatio > 1 And sngConnectSize < 2 Then
					sngConnectSize = 2
					bolConnectSizingMethodChanged = True
				End If
			End If
		Else
			sngConnectSize = sngGivenConnectSize
			intNumConnections = intGivenNumConnections
			If intNumberOfCircuits = 1 Then
				sngConnectSize = 0.5
				intNumConnections = 1
				bolConnectSizingMethodChanged = True
			End If
		End If
		' Only a size of exactly 0.5 gets the first material text.
		If sngConnectSize = 0.5 Then
			strConnMaterialType = "MPT / Cooper"
		Else
			strConnMaterialType = "MPT / Red Brass"
		End If

	End Sub

	''' <summary>
	''' Maps a tube size to a nominal size label, for example "1 3/8" with 2 connections gives "(2)
	''' 1-1/4"". An unlisted size returns an empty string.
	''' </summary>
	Private Function ConvertConnectionSizeAndQtyToOutput(ByVal prinovioConnNum As String, ByVal prinovioConnSize As String) As String
		Dim tempStr As String = ""

		Select Case prinovioConnSize
			Case "1/2"
				tempStr = "(" & prinovioConnNum & ") 1/2"""
			Case "7/8"
				tempStr = "(" & prinovioConnNum & ") 3/4"""
			Case "1 1/8"
				tempStr = "(" & prinovioConnNum & ") 1"""
			Case "1 3/8"
				tempStr = "(" & prinovioConnNum & ") 1-1/4"""
			Case "1 5/8"
				tempStr = "(" & prinovioConnNum & ") 1-1/2"""
			Case "2 1/8"
				tempStr = "(" & prinovioConnNum & ") 2"""
			Case "2 5/8"
				tempStr = "(" & prinovioConnNum & ") 2-1/2"""
			Case "3 1/8"
				tempStr = "(" & prinovioConnNum & ") 3"""
			Case "4 1/8"
				tempStr = "(" & prinovioConnNum & ") 4"""
		End Select

		Return tempStr

	End Function
	''' <summary>
	''' An unlisted size returns 0. "2 5/8" maps to cstMinFldVel, which is 2.5.
	''' </summary>
	Private Function ConvertConnectionSizeToDouble(ByVal prinovioConnSize As String) As Double
		Dim tempStr As Double
		Select Case prinovioConnSize
			Case "1/2"
				tempStr = 0.5
			Case "7/8"
				tempStr = 0.75
			Case "1 1/8"
				tempStr = 1.0
			Case "1 3/8"
				tempStr = 1.25
			Case "1 5/8"
				tempStr = 1.5
			Case "2 1/8"
				tempStr = 2.0
			Case "2 5/8"
				tempStr = cstMinFldVel
			Case "3 1/8"
				tempStr = 3
			Case "4 1/8"
				tempStr = 4
		End Select
		Return tempStr

	End Function

	''' <summary>
	''' The integer parameter rounds a Double Reynolds number. The pieces meet at 1.0 (Re 665), 1.2
	''' (Re 1998) and 0.99 (Re 8103), so 1.2 is the peak.
	''' </summary>
	Private Function GetGlycolMultiplier(ByVal reynoldsNumber As Integer) As Double
		If reynoldsNumber < 665 Then
			Return 1.0
		ElseIf reynoldsNumber < 1998 Then
			Return 0.181818 * Math.Log(reynoldsNumber) - 0.181818
		ElseIf reynoldsNumber < 8103 Then
			Return -0.15 * Math.Log(reynoldsNumber) + 2.34
		Else
			Return 0.99
		End If
	End Function

End Class
