Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Module Coil_IOValidation

	'  This module has functions for validating input values.


	Function CheckCFM() As Single

		' *******************************************************************************
		' Function : CheckCFM() As Single
		'
		' Purpose  : Test for user input controls.  Use values from program constraints.
		'
		' Returns  : validated CFM value, sets error flag.
		'
		' *******************************************************************************

		bolValidationError = False

		Dim Input_Renamed As Single
		' Maximum airflow means?  Unlikely you would ever need to limit for air quantity
		MainFrm.lbOutCFMCaption.Text = ""

		Input_Renamed = Val(ConvertString(VB.Trim(MainFrm.txInputCFM.Text)))
		If Input_Renamed > 999999 Then
			' bolValidationError is shared by every check and reset at the start of each, so
			' callers must read it before running the next check.
			If bolProgramLimits Then
				bolValidationError = True
				Input_Renamed = 999999
			End If
		End If
		' Negative airflow is always reset to 0. The upper limit applies only when
		' bolProgramLimits is set.
		If Input_Renamed < 0 Then
			bolValidationError = True
			Input_Renamed = 0
		End If

		' This local hides the module-level strMinMax within CheckCFM.
		Dim strMinMax As String ' Min and Max constraint message
		strMinMax = "0 to " & VB.Trim(Str(999999))
		If bolValidationError Then
			strMsgTitle = "CFM WARNING"
			strMsgtxt = "CFM is outside of program limitations of " & strMinMax & "." & vbCr & "CFM has been automatically adjusted."
			strFocusFieldName = "CFM"
			DisplayErrorMessage(strMsgtxt, strMsgTitle)
			CoilControl = SetFocusToCoilControl()
			MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
			CoilControl = Nothing
		End If

		CheckCFM = Input_Renamed

	End Function

	Function CheckFV() As Single

		' *******************************************************************************
		' Function : CheckFV() As Single
		'
		' Purpose  : Test for face velocity based on coil type and displays a message
		'            box indicating errors.
		'
		' Returns  : validated face velocity, sets error flag.
		'
		' *******************************************************************************

		bolValidationError = False

		' minVal and maxVal are module-level. A coil type not listed keeps the limits left by
		' whichever check ran last.
		Select Case strCoilType
			Case "CW", "DX"
				' Limits for Chilled water and DX coils
				minVal = 100
				maxVal = 1600
			Case "HW", "BC"
				' Limits for Steam and Hot water coils
				minVal = 100
				maxVal = 2000
			Case "ST"
				' limits for Steam coils
				minVal = 100
				maxVal = 2000
			Case "CX"
				' limits for Chilled brine coils (no ethylene glycol)
				minVal = 300
				maxVal = 1000
		End Select

		' Note(3) is reset first so the carry-over advice below does not persist from an earlier
		' call.
		ACD.Note(3) = "-"

		Dim FV As Single
		Dim CFM As Single
		Dim sqFt As Single

		' Initialize variables, calc square Feet
		CFM = Val(ConvertString(VB.Trim(MainFrm.txInputCFM.Text)))
		' Fin height and length are in inches, so dividing by 144 gives square feet. For example,
		' 24 x 48 / 144 = 8 sq ft, and a quantity of 2 gives 16 sq ft.
		sqFt = Val(MainFrm.txFinH.Text) * Val(MainFrm.txFinL.Text) / 144 * Val(MainFrm.txQuantity.Text)

		' Check through the face velocity range
		FV = 0 ' Initialize velocity
		' A zero area (blank height, length or quantity) skips the division. FV then stays 0 and
		' the clamping is never reached.
		If sqFt <> 0 Then
			FV = CFM / sqFt

			Select Case FV
				Case Is < minVal
					'Check min face velocity for this coil type
					If bolProgramLimits Then
						bolValidationError = True
						FV = minVal
						' The +1 keeps the new CFM just inside the minimum once FV is recomputed
						' from it. With 2 sq ft and a minimum of 100 fpm, CFM becomes 201, giving
						' 100.5 fpm.
						CFM = sqFt * FV + 1
					End If
				Case Is > maxVal
					'Check max face velocity for this coil type
					If bolProgramLimits Then
						bolValidationError = True
						FV = maxVal
						' The -1 keeps the new CFM just under the maximum. With 2 sq ft and a
						' maximum of 1600 fpm, CFM becomes 3199, giving 1599.5 fpm.
						CFM = sqFt * FV - 1
					End If
			End Select

			' This only records advice in Note(3). It does not set the validation flag or change
			' CFM.
			If ((strCoilType = "CW" Or strCoilType = "DX") And FV > 550 And bolProgramLimits) Then
				strMsgtxt = "To avoid water carry over, " & CompanyName & " recommends Cooling Coil FV < 550 fpm."
				ACD.Note(3) = strMsgtxt
			End If

		Else
			strMsgtxt = "Invalid Input Data."
			strMsgtxt = strMsgtxt & " Adjust Quantity, Fin Height, Fin Length or CFM accordingly."
			strMsgTitle = ""
			strFocusFieldName = "CFM"
			DisplayErrorMessage(strMsgtxt, strMsgTitle)
			strFocusFieldName = "CFM"
			CoilControl = SetFocusToCoilControl()
		End If

		strMinMax = VB.Trim(Str(minVal)) & " to " & VB.Trim(Str(maxVal))
		If bolValidationError Then
			MainFrm.txInputCFM.Text = String.Format("{0:###,##0}", Round(CFM))
			strMsgTitle = "FACE VELOCITY WARNING"
			strMsgtxt = "Face velocity (FV) is outside of program limitations of " & strMinMax & "." & vbCr & "CFM has been automatically adjusted."
			strFocusFieldName = "FV"
			DisplayErrorMessage(strMsgtxt, strMsgTitle)

			strFocusFieldName = "CFM"
			CoilControl = SetFocusToCoilControl()
			MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
			CoilControl = Nothing
		End If

		CheckFV = FV

	End Function

	''' <summary>
	''' Rounds number to the nearest multiple of significance. Math.Round sends halves to the even
	''' multiple.
	''' </summary>
	Function RoundToSignificance(ByVal number As Double, ByVal significance As Double) As Double
		Dim result As Double = number / significance
		result = Round(result)
		Return result * significance
	End Function

	Function CheckFH(ByVal supressMessage As Boolean) As Single

		' *******************************************************************************
		' Function : CheckFH(ByVal supressMessage As Boolean) As Single
		'
		' Purpose  : Test for user input fin height
		'
		' Returns  : validated FH value, sets error flag.
		'
		' *******************************************************************************

		Dim FH As Single

		bolValidationError = False

		FH = Val(MainFrm.txFinH.Text)
		Dim tubeSpacing As Single
		Select Case MainFrm.cbTubeDia.Text
			Case "1/2" ' Coil Tube Diameter
				maxVal = CTYP4maxCH
				minVal = 7.5
			Case "5/8"

				Select Case strCoilType
					Case "CW", "HW", "DX", "CX" ' Coil Type name
						maxVal = CTYP5maxCH
						minVal = 6

					Case "ST" ' Coil Type name
						maxVal = 54
						minVal = 6
						' maximum height for humidifier coil is 18 inches
						' Height must be a multiple of 3 inches less than or equal to 18
					Case "BC" ' Coil Type name
						maxVal = 18
						minVal = 6
						If FH Mod 3 <> 0 Then
							' Unlike CShort, Int(x + 0.5) rounds halves up, so 7.5 becomes
							' Int(3.0) * 3 = 9.
							FH = (Int(FH / 3 + 0.5)) * 3
						End If
				End Select

			Case "1-1/8" ' Coil Tube Diameter
				maxVal = 54
				minVal = 12
			Case Else
				maxVal = CTYP4maxCH
				minVal = 7.5
		End Select

		Select Case strCoilType
			Case "CW", "HW", "DX" ' Coil Type name
				Select Case MainFrm.cbTubeDia.Text

					Case "3/8" ' Coil Tube Diameter
						tubeSpacing = 1.0
					Case "5/8" ' Coil Tube Diameter
						tubeSpacing = 1.5
					Case "1/2" ' Coil Tube Diameter
						tubeSpacing = 1.25
					Case "1-1/8"
						tubeSpacing = 3
					Case Else

						tubeSpacing = 1.5
				End Select
				' Only heights that are not a whole number of tube spacings get rounded, and then
				' to an even tube count. Math.Round rounds a half to even, so 7.5 with 1.5 spacing
				' gives 7.5 / 3 = 2.5, which rounds to 2, giving 6. A height that is an exact odd
				' multiple, such as 22.5 (15 tubes), is left unchanged and triggers the warning
				' below.
				If Not (FH / tubeSpacing = Int(FH / tubeSpacing)) Then FH = RoundToSignificance(FH, tubeSpacing * 2)
				If Not ((FH Mod (tubeSpacing * 2)) = 0) And supressMessage = False Then
					MessageBox.Show("You have picked an odd number of tubes high.  This will limit your circuiting options", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
				End If
				If FH < minVal Then
					If bolProgramLimits Then
						FH = minVal
						bolValidationError = True
					End If
				End If
				If FH > maxVal Then
					If bolProgramLimits Then
						FH = maxVal
						bolValidationError = True
					End If
				End If
			Case Else
				Select Case MainFrm.cbTubeDia.Text

					Case "3/8" ' Coil Tube Diameter
						tubeSpacing = 1.0
					Case "5/8" ' Coil Tube Diameter
						tubeSpacing = 1.5
					Case "1/2" ' Coil Tube Diameter
						tubeSpacing = 1.25
					Case "1-1/8"
						tubeSpacing = 3
					Case Else

						tubeSpacing = 1.5
				End Select
				' CShort also rounds a half to even, and it overflows once FH / tubeSpacing passes
				' 32767. Example: 7.0 / 1.5 = 4.67, which rounds to 5, giving 7.5.
				If Not (FH / tubeSpacing = Int(FH / tubeSpacing)) Then FH = CShort(FH / tubeSpacing) * tubeSpacing
				If FH < minVal Then
					If bolProgramLimits Then
						FH = minVal
						bolValidationError = True
					End If
				End If
				If FH > maxVal Then
					If bolProgramLimits Then
						FH = maxVal
						bolValidationError = True
					End If
				End If

		End Select


		strMinMax = VB.Trim(Str(minVal)) & " to " & VB.Trim(Str(maxVal))

		' When bolLoadflag is off, FH is still clamped, but no message is shown and focus is not
		' moved.
		If bolLoadflag Then
			If bolValidationError Then
				strMsgTitle = "FH WARNING"
				strMsgtxt = "Finned Height (FH) is outside of program limitations of " & strMinMax & "." & vbCr & "FH has been automatically adjusted."
				strFocusFieldName = "FH"
				DisplayErrorMessage(strMsgtxt, strMsgTitle)

				CoilControl = SetFocusToCoilControl()
				MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
				CoilControl = Nothing

			End If
		End If

		CheckFH = FH

	End Function

	Function CheckFL() As Single

		' *******************************************************************************
		' Function : CheckFL() As Single
		'
		' Purpose  : Test for user input fin length
		'
		' Returns  : validated FL value, sets error flag.
		'
		' *******************************************************************************

		Dim FL As Single

		bolValidationError = False

		FL = Val(MainFrm.txFinL.Text)

		Select Case MainFrm.cbTubeDia.Text

			Case "5/8"
				minVal = 6
				Select Case strCoilType
					Case "CW", "HW" ' Coil Type name
						maxVal = 240
					Case "DX", "CX" ' Coil Type name
						minVal = 20.25
						maxVal = 157
					Case "ST" ' Coil Type name
						Select Case UCase(MainFrm.cbHand.Text)
							Case "SAME END"
								maxVal = 108
							Case Else
								maxVal = 139
						End Select
					Case "BC" ' Coil Type name
						minVal = 6
						maxVal = 48
				End Select
			Case "1/2" ' Coil Tube Diameter
				minVal = 7.5
				Select Case strCoilType
					Case "CW", "HW" ' Coil Type name
						maxVal = CTYP4WCmaxFL
					Case "DX", "CX" ' Coil Type name
						minVal = 20.25
						maxVal = 157
				End Select
			' For 1-1/8 tubes the limits depend only on the connection type, not the coil type.
			Case "1-1/8"
				minVal = 18
				Select Case UCase(MainFrm.cbConnections.Text)
					Case "TYPE NS - SAME END"
						maxVal = 120
					Case Else
						maxVal = 139
				End Select
			Case Else
				minVal = 7.5
				' A coil type not handled here, ST or BC for example, keeps maxVal from the
				' previous check.
				Select Case strCoilType
					Case "CW", "HW" ' Coil Type name
						maxVal = CTYP4WCmaxFL
					Case "DX", "CX" ' Coil Type name
						maxVal = 216
				End Select
		End Select

		Select Case strCoilType
			Case "BC" ' Coil Type name
				' Length must be a multiple of 3 inches
				If FL / 3 <> Int(FL / 3) Then FL = CShort(FL / 3) * 3
			Case Else
				' Length must be a multiple of , in  (simply rounds based on degit one decimal point past...eg 10.33 gets rounded to 10.25
				If FL / 0.25 <> Int(FL / 0.25) Then FL = CShort(FL / 0.25) * 0.25
		End Select

		If FL < minVal Then
			If bolProgramLimits Then
				FL = minVal
				bolValidationError = True
			End If
		End If
		If FL > maxVal Then
			If bolProgramLimits Then
				FL = maxVal
				bolValidationError = True
			End If
		End If

		strMinMax = VB.Trim(Str(minVal)) & " to " & VB.Trim(Str(maxVal))

		If bolLoadflag Then
			If bolValidationError Then
				strMsgTitle = "FL WARNING"
				strMsgtxt = "Finned Length (FL) is outside of program limitations of " & strMinMax & "." & vbCr & "FL has been automatically adjusted."
				strFocusFieldName = "FL"

				DisplayErrorMessage(strMsgtxt, strMsgTitle)

				CoilControl = SetFocusToCoilControl()
				MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
				CoilControl = Nothing
			End If
		End If

		CheckFL = FL

	End Function

	Function CheckEDB() As Single

		' *******************************************************************************
		' Function : CheckEDB() As Single
		'
		' Purpose  : Test for user input EDB
		'
		' Returns  : EDB value, sets error flag.
		'
		' *******************************************************************************
		bolValidationError = False

		Dim EDB As Single
		Dim tempEDB As Single

		tempEDB = Val(MainFrm.txEDB.Text)

		Select Case strCoilType
			Case "CW"
				maxVal = 140
				minVal = 50
			Case "HW", "BC"
				maxVal = 200
				Select Case UCase(MainFrm.cbFluid.Text)
					Case "WATER"
						minVal = -40
					Case Else
						minVal = -40
				End Select

			Case "DX"
				maxVal = 140
				minVal = 50
			Case "ST"
				maxVal = 200
				minVal = -40
			Case "CX"
				maxVal = 125
				minVal = 55
		End Select

		EDB = tempEDB
		If EDB < minVal Then
			If bolProgramLimits Then
				bolValidationError = True
				EDB = minVal
			End If

		End If

		If EDB > maxVal Then
			If bolProgramLimits Then
				bolValidationError = True
				EDB = maxVal
			End If
		End If


		strMinMax = VB.Trim(Str(minVal)) & " to " & VB.Trim(Str(maxVal))

		If bolValidationError = True Then
			strMsgTitle = "EDB WARNING"
			strMsgtxt = "Entering Dry Bulb (EDB) is outside of program limitations of " & strMinMax & "." & vbCr & "EDB has been automatically adjusted."
			strFocusFieldName = "EDB"
			DisplayErrorMessage(strMsgtxt, strMsgTitle)

			CoilControl = SetFocusToCoilControl()
			MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
			CoilControl = Nothing
		End If


		CheckEDB = EDB

	End Function

	Function CheckEWB() As Single

		' *******************************************************************************
		' Function : CheckEWB() As Single
		'
		' Purpose  : Test for user input EWB
		'
		' Returns  : EWB value, sets error flag.
		'
		' *******************************************************************************
		bolValidationError = False

		Dim EWB As Single, EDB As Single
		Dim tempEWB As Single

		tempEWB = Val(MainFrm.txEWB.Text)

		EWB = tempEWB

		' Val returns 0 for empty text, so a blank EWB also returns here with no warning.
		If EWB = 0 Then Return EWB
		If Len(MainFrm.txEWB.Text) = 0 Then Return EWB

		'if EWB is greater than EDB then set = equal
		EDB = Val(MainFrm.txEDB.Text)

		' This rule is applied even when bolProgramLimits is off.
		If EWB > EDB Then
			strMsgTitle = "EWB WARNING"
			strMsgtxt = "EWB must be less than or equal to EDB." & vbCr & "EWB has been automatically adjusted."
			EWB = EDB
			bolValidationError = True
		End If


		' The max is set and checked only for CW and DX. Other types skip this check.
		Select Case strCoilType
			Case "CW"
				maxVal = 100
			Case "DX"
				maxVal = 100
		End Select
		strMinMax = VB.Trim(Str(maxVal))
		' If both the EDB rule and this max apply, this message replaces the EDB one, so only one
		' message is shown.
		If (strCoilType = "CW" Or strCoilType = "DX") And EWB > maxVal Then
			If bolProgramLimits Then
				bolValidationError = True
				EWB = maxVal
				strMsgTitle = "EWB WARNING"
				strMsgtxt = "Entering Wet Bulb (EWB) is outside of program limitations of " & strMinMax & "." & vbCr & "EWB has been automatically adjusted."
			End If
		End If

		If bolValidationError Then

			strFocusFieldName = "EWB"

			DisplayErrorMessage(strMsgtxt, strMsgTitle)

			CoilControl = SetFocusToCoilControl()
			MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
			CoilControl = Nothing
		End If

		CheckEWB = EWB

	End Function

	Function CheckLDB() As Single

		' *******************************************************************************
		' Function : CheckLDB() As Single
		'
		' Purpose  : Test for user input LDB
		'
		' Returns  : LDB value, sets error flag.
		'
		' *******************************************************************************

		bolValidationError = False
		Dim LDB As Single
		Dim tempLDB As Single
		Dim EDB As Single
		tempLDB = Val(MainFrm.txLDB.Text)

		LDB = tempLDB
		' A negative LDB is reset without raising the validation flag or showing a message.
		If LDB < 0 Then LDB = 0

		EDB = Val(MainFrm.txEDB.Text)
		Select Case strCoilType
			Case "CW", "DX" ' Coil Type name
				' Cooling coils must leave colder than they enter, heating coils warmer. A
				' violation is moved 2 degrees past EDB, so EDB 80 gives LDB 78 for CW.
				If LDB >= EDB Then
					strMsgTitle = "LDB WARNING"
					strMsgtxt = "LDB must be less than or equal to EDB for SELECTION." & vbCr & "LDB has been automatically adjusted."
					LDB = EDB - 2
					bolValidationError = True
				End If
			Case Else
				If LDB <= EDB Then
					strMsgTitle = "LDB WARNING"
					strMsgtxt = "LDB must be greater than or equal to EDB for SELECTION." & vbCr & "LDB has been automatically adjusted."
					LDB = EDB + 2
					bolValidationError = True
				End If

		End Select
		If bolValidationError Then
			strFocusFieldName = "LDB"
			DisplayErrorMessage(strMsgtxt, strMsgTitle)
			CoilControl = SetFocusToCoilControl()
			MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
			CoilControl = Nothing
		End If

		CheckLDB = LDB

	End Function

	Function CheckLWB() As Single

		' *******************************************************************************
		' Function : CheckLWB() As Single
		'
		' Purpose  : Test for user input LWB
		'
		' Returns  : LWB value, sets error flag.
		'
		' *******************************************************************************
		bolValidationError = False

		Dim LWB As Single, EWB As Single, LDB As Single, Elevation As Single, SADP As Single
		Dim tempLWB As Single

		' CDbl raises an exception on empty or non-numeric text, so such text is read as 0.
		tempLWB = If(IsNumeric(MainFrm.txLWB.Text), Val(Str(CDbl(MainFrm.txLWB.Text))), 0)

		LWB = tempLWB
		EWB = If(IsNumeric(MainFrm.txEWB.Text), Val(Str(CDbl(MainFrm.txEWB.Text))), 0)
		LDB = Val(CStr(MainFrm.txLDB.Text))
		Elevation = Val(CStr(MainFrm.txElevation.Text))
		' This returns before the psychrometric DLL is loaded when EWB is not positive.
		If EWB <= 0 Then Return LWB
		If LWB < 0 Then LWB = 0
		Dim ratio As Double = 3.85


		' The DLL is loaded and instantiated on every call. The HDWetBulb call is late-bound,
		' which relies on Option Strict Off.
		Dim pathToDLL = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MelneNia.dll")
		If Not File.Exists(pathToDLL) Then Throw New Exception("Could Not locate MelneNia.dll at location " + pathToDLL)
		Dim DLLAssembly = System.Reflection.Assembly.LoadFile(pathToDLL)
		Dim classType = DLLAssembly.GetType("MelneNia.clsMelneNia")
		Dim methodObject = Activator.CreateInstance(classType)
		SADP = methodObject.HDWetBulb(LDB, ratio, Elevation)

		Select Case strCoilType
			Case "CW", "DX" ' Coil Type name
				If LWB >= EWB Then
					strMsgTitle = "LWB WARNING"
					strMsgtxt = "LWB must be less than or equal to EWB for SELECTION." & vbCr & "LWB has been automatically adjusted."
					LWB = EWB - 2
					bolValidationError = True
				End If
				' This runs after the EWB - 2 adjustment and can raise LWB back above it. Example:
				' EWB 60 and SADP 59 give 58, then 59. An LWB of 0 skips this check.
				If LWB < SADP And LWB > 0 Then
					strMsgTitle = "LWB WARNING"
					strMsgtxt = "LWB must be greater than " & Val(String.Format("{0:#.0}", SADP)) & " for SELECTION." & vbCr & "LWB has been automatically adjusted."
					LWB = SADP
					bolValidationError = True
				End If

		End Select
		If bolValidationError Then
			strFocusFieldName = "LWB"
			DisplayErrorMessage(strMsgtxt, strMsgTitle)
			CoilControl = SetFocusToCoilControl()
			MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
			CoilControl = Nothing

		End If

		CheckLWB = LWB

	End Function
End Module
