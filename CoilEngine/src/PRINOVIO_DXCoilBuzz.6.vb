' Builds the input for a late-bound DX coil engine from this class's stored coil, air and
' refrigerant values, and then drives a coil selection. SetupPRINOVIO copies each stored value
' onto the engine object and logs every assignment. Along the way it turns text choices such as
' refrigerant, tube diameter, tube surface and fin thickness into the file names and codes the
' engine reads. Selection opens the debug log on request and checks that enough duty targets are
' present. It then runs the selection calculation, rates the result only when rows and FPI were
' found, and derives circuit splits. Option Compare Text makes the string Select Case branches
' case-insensitive, and Option Strict Off permits the late-bound property calls on the Object
' parameter.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Reflection

Partial Public Class PRINOVIO_DXCoilBuzz

	'----------------------------------------
	' Private variables to hold property values
	'----------------------------------------
	
	'Coil Summary, Coil Coefficients, Coil Physicals
	
	' =========================================
	' COIL INPUTS Come From Selection Form
	' =========================================
	
	' Circuit Variables
	
	
	' =========================================
	' COIL CONSTRUCTION
	' =========================================
	
	' =========================================
	' OUTPUT
	' =========================================
	
	' Debug log
	
	Public Sub SetupPRINOVIO(ByRef coilPRINOVIO As Object, ByVal isRatingMode As Boolean, Optional ByVal prinovioDataPath As String = "", Optional ByVal isDataPathRelative As Boolean = False, Optional ByVal doExcludeRefprop As Boolean = False)
		
		' When prinovioDataPath is empty the concatenation adds nothing, so the engine uses the
		' application base directory.
		If Not String.IsNullOrEmpty(prinovioDataPath) AndAlso Not isDataPathRelative Then
			' A non-empty path not flagged as relative replaces the base directory entirely, while
			' an empty path always takes the Else branch even when isDataPathRelative is False.
			coilPRINOVIO.DataFilePath = prinovioDataPath
		Else
			' The relative path is joined to the base directory by plain string concatenation,
			' with no separator inserted between them.
			coilPRINOVIO.DataFilePath = AppDomain.CurrentDomain.BaseDirectory & prinovioDataPath
		End If
		
		WriteToDebugLog("DataFilePath = " & coilPRINOVIO.DataFilePath, False)
		' The bank count is not sent to the engine; it is only logged here and then used for the
		' CFM split below.
		WriteToDebugLog("Quantity = " & CStr(intNumberOfBanks), False)
		
		' Each engine property is assigned and then read back for the log, so the log shows the
		' value the engine object returns after its own setter has run.
		coilPRINOVIO.FPI = FPI
		
		WriteToDebugLog("FPI = " & coilPRINOVIO.FPI, False)
		
		coilPRINOVIO.EDB = sngEDB
		WriteToDebugLog("EDB = " & coilPRINOVIO.EDB, False)
		
		coilPRINOVIO.EWB = sngEWB
		WriteToDebugLog("EWB = " & coilPRINOVIO.EWB, False)
		
		coilPRINOVIO.ALTD = intElevation
		WriteToDebugLog("ALTD = " & coilPRINOVIO.ALTD, False)
		
		
		' ///////////////////////////////////////////////////////////////////////
		' CFM INPUT
		' ///////////////////////////////////////////////////////////////////////
		
		
		coilPRINOVIO.FlowType = 1
		' FlowType starts at 1 and may become 0 further down for shallow rating coils, so the
		' value logged here is the default and not necessarily the final one.
		WriteToDebugLog("FlowType = " & coilPRINOVIO.FlowType, False)
		
		
		WriteToDebugLog("Input CFM = " & CStr(sngCFMProvided), False)
		' Total airflow is split evenly across banks, so 12000 CFM over 2 banks gives the engine
		' 6000 per bank.
		coilPRINOVIO.CFM() = (sngCFMProvided / intNumberOfBanks)
		WriteToDebugLog("Adjusted CFM = " & coilPRINOVIO.CFM, False)
		
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE INPUT
		' ///////////////////////////////////////////////////////////////////////
		
		
		If isRatingMode Then
			coilPRINOVIO.ExecutionMode = "R"
			WriteToDebugLog("ExecutionMode = " & coilPRINOVIO.ExecutionMode, False)
			
			coilPRINOVIO.Rows = NumRows
			WriteToDebugLog("Rows = " & coilPRINOVIO.Rows, False)
			
			' Rating mode with 1 or 2 rows replaces the earlier FlowType of 1 with 0, while 0 rows
			' or 3 and more keep 1; this step must run after the default assignment.
			If NumRows > 0 AndAlso NumRows < 3 Then
				coilPRINOVIO.FlowType = 0
			End If
		Else
			' Selection mode passes the target capacity and leaving dry and wet bulb instead of a
			' row count, so Rows is not assigned on this path.
			coilPRINOVIO.ExecutionMode = "S"
			WriteToDebugLog("ExecutionMode = " & coilPRINOVIO.ExecutionMode, False)
			
			coilPRINOVIO.TargetCapacity = sngDesiredQt
			WriteToDebugLog("TargetCapacity = " & coilPRINOVIO.TargetCapacity, False)
			
			coilPRINOVIO.TargetLDB = sngDesiredLDB
			WriteToDebugLog("TargetLDB = " & coilPRINOVIO.TargetLDB, False)
			
			coilPRINOVIO.TargetLWB = sngDesiredLWB
			WriteToDebugLog("TargetLWB = " & coilPRINOVIO.TargetLWB, False)
		End If
		
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE REFRIGERANT
		' ///////////////////////////////////////////////////////////////////////
		
		
		Select Case strRefrigType
			' Matching ignores case under Option Compare Text, so "r-410a" also maps to R410A.MIX.
			' An unlisted refrigerant has no Case Else and leaves RefFileName at whatever the
			' engine object already holds.
			Case "R-22"
				
				coilPRINOVIO.RefFileName = "R22.FLD"
				
			Case "R-134A"
				coilPRINOVIO.RefFileName = "R134A.FLD"
				
			Case "R-407C"
				coilPRINOVIO.RefFileName = "R407C.MIX"
				
			Case "R-410A"
				
				coilPRINOVIO.RefFileName() = "R410A.MIX"
				
			Case "R-32"
				coilPRINOVIO.RefFileName() = "R32.FLD"
				
			Case "R-454B"
				coilPRINOVIO.RefFileName() = "R454B.MIX"
				
			Case "R-513A"
				coilPRINOVIO.RefFileName() = "R513A.MIX"
				
			Case "R-1234yf"
				coilPRINOVIO.RefFileName() = "R1234YF.FLD"
				
			Case "R-1234ze"
				coilPRINOVIO.RefFileName() = "R1234ZEE.FLD"
				
		End Select
		
		WriteToDebugLog("RefFileName = " & coilPRINOVIO.RefFileName, False)
		
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE CFMT
		' ///////////////////////////////////////////////////////////////////////
		
		
		
		If bolCalcSCFM Then
			' Only these two codes are ever sent: "A" when bolCalcSCFM is True and "S" otherwise.
			coilPRINOVIO.CFMT = "A"
		Else
			coilPRINOVIO.CFMT = "S"
		End If
		
		WriteToDebugLog("CFMT = " & coilPRINOVIO.CFMT, False)
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE COIL TUBE DIAMETER
		' ///////////////////////////////////////////////////////////////////////
		
		Select Case strTubeDia
			' Each diameter sets TubeOD and FIN_TYPE as a pair; any text other than "5/8" or "1/2"
			' sets neither, so both keep their prior engine values.
			Case "5/8"
				coilPRINOVIO.TubeOD() = 5
				coilPRINOVIO.FIN_TYPE() = "W"
				
			Case "1/2" '(should this say .5??)
				coilPRINOVIO.TubeOD() = 4
				coilPRINOVIO.FIN_TYPE() = "S"
				
		End Select
		
		WriteToDebugLog("TubeOD = " & coilPRINOVIO.TubeOD, False)
		WriteToDebugLog("FIN_TYPE = " & coilPRINOVIO.FIN_TYPE, False)
		
		
		' ////////////////////////////////////////////////////////////////////////
		' SUBROUTINE TUBE SURFACE
		' ////////////////////////////////////////////////////////////////////////
		
		Select Case strTubeSurface
			' Both spellings give the same result. The Case Else branch sets only TubeSurface to
			' "S" and does not assign RifledTube, so that property keeps its prior value for every
			' other surface.
			Case "RIFFLED"
				coilPRINOVIO.TubeSurface() = "R"
				coilPRINOVIO.RifledTube() = True
				
			Case "RIFLED"
				coilPRINOVIO.TubeSurface() = "R"
				coilPRINOVIO.RifledTube() = True
				
			Case Else
				coilPRINOVIO.TubeSurface() = "S"
		End Select
		
		WriteToDebugLog("TubeSurface = " & coilPRINOVIO.TubeSurface, False)
		WriteToDebugLog("RifledTube = " & coilPRINOVIO.RifledTube, False)
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE FIN HEIGHT
		' ///////////////////////////////////////////////////////////////////////
		
		coilPRINOVIO.FinHeight() = sngFinHeight
		WriteToDebugLog("FinHeight = " & coilPRINOVIO.FinHeight, False)
		
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE FIN LENGTH
		' ///////////////////////////////////////////////////////////////////////
		
		coilPRINOVIO.FinLength() = sngFinLength
		WriteToDebugLog("FinLength = " & coilPRINOVIO.FinLength, False)
		
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE CONNECTING TUBE
		' ///////////////////////////////////////////////////////////////////////
		
		coilPRINOVIO.Conn_Tube() = "L"
		
		WriteToDebugLog("Conn_Tube = " & coilPRINOVIO.Conn_Tube, False)
		
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE HAND OF COIL
		' ///////////////////////////////////////////////////////////////////////
		
		If (strHand.Contains("SAME")) Then
			' String.Contains is case-sensitive whatever Option Compare says, so only an uppercase
			' "SAME" anywhere in strHand sets SameEnd.
			coilPRINOVIO.SameEnd() = True
		Else
			coilPRINOVIO.SameEnd() = False
		End If
		
		WriteToDebugLog("SameEnd = " & coilPRINOVIO.SameEnd, False)
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE TUBE WALL THICKNESS
		' ///////////////////////////////////////////////////////////////////////
		
		' Input is of the form 0.020" and will be entered as .020
		
		coilPRINOVIO.TubeThickness() = Math.Round(Convert.ToDouble(sngTubeWallThickness), 5)
		' The Single is widened to Double and rounded to 5 places, which removes widening noise:
		' 0.02 as a Single widens to about 0.0199999996 and rounds back to 0.02.
		WriteToDebugLog("TubeThickness = " & coilPRINOVIO.TubeThickness, False)
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE COIL TUBE MATERIAL
		' ///////////////////////////////////////////////////////////////////////
		
		coilPRINOVIO.TubeMatl() = "CU"
		WriteToDebugLog("TubeMatl = " & coilPRINOVIO.TubeMatl, False)
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE FIN THICKNESS
		' ///////////////////////////////////////////////////////////////////////
		
		
		Select Case sngFinThickness.ToString("0.0000")
			' Formatting to four places lets the cases tolerate Single noise, so 0.00599999
			' becomes "0.0060"; the format uses the current culture's decimal separator. Nominal
			' 0.006 maps to 0.0057 and 0.008 to 0.0077, and every other value, including 0.010,
			' maps to 0.0097.
			Case "0.0060"
				
				coilPRINOVIO.FinThickness() = 0.0057
			Case "0.0080"
				
				coilPRINOVIO.FinThickness() = 0.0077
			Case Else
				
				coilPRINOVIO.FinThickness() = 0.0097
		End Select
		
		WriteToDebugLog("FinThickness = " & coilPRINOVIO.FinThickness, False)
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE FIN MATERIAL
		' ///////////////////////////////////////////////////////////////////////
		
		coilPRINOVIO.FinMatl() = strFinMaterial
		
		WriteToDebugLog("FinMatl = " & coilPRINOVIO.FinMatl, False)
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE SUPER HEAT
		' ///////////////////////////////////////////////////////////////////////
		
		coilPRINOVIO.SUPHT() = intSuperHeat
		WriteToDebugLog("SuperHeat = " & coilPRINOVIO.SUPHT, False)
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE SATURATED SUCTION TEMPERATURE
		' ///////////////////////////////////////////////////////////////////////
		coilPRINOVIO.Trss() = sngSatSuctionTemp
		
		WriteToDebugLog("SuctionTemp = " & coilPRINOVIO.Trss, False)
		
		' ///////////////////////////////////////////////////////////////////////
		' SUBROUTINE LIQUID TEMPERATURE
		' ///////////////////////////////////////////////////////////////////////
		coilPRINOVIO.Trliq() = sngLiquidTemp
		
		WriteToDebugLog("LiquidTemp = " & coilPRINOVIO.Trliq, False)
		
		WriteToDebugLog("SetupPRINOVIO() - Finished setting PRINOVIO properties.", False)
	End Sub
	
	' **************************************************************
	' Calculate the DXCoil Selection
	' Properties must be set before calling this sub
	' **************************************************************
	Public Sub Selection(Optional ByVal prinovioDataPath As String = "", Optional ByVal isDataPathRelative As Boolean = False, Optional ByVal isDebug As Boolean = False, Optional ByVal doExcludeRefprop As Boolean = False)
		
		' Every exception inside the block is caught, so Selection reports failure through
		' bolConfigurationError, validCircuitCount and the debug log instead of by throwing.
		Try
			' Start Debug Log
			If (isDebug AndAlso debugFileStream Is Nothing) Then
				' A log is created only when debugging is requested and no stream is open, so a
				' stream left open by an earlier call is reused rather than recreated.
				CreateDebugLog()
			End If
			
			WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Selection() - Debug Logging started", False)
			
			' First step is get the DLL version so this information can be written to the log.
			
			Dim ver As Version = Assembly.GetExecutingAssembly.GetName().Version
			' Each version part is converted separately and joined with dots, so Major 2, Minor 1,
			' Build 0 and Revision 5 give 2.1.0.5.
			WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Selection() - CoilEngine.dll version " & CStr(ver.Major) & "." & CStr(ver.Minor) & "." & CStr(ver.Build) & "." & CStr(ver.Revision), False)
			
			'HEX_DXCoil.pas, line 3105 'TFundmnt.Set_Tube_Spacing
			
			Select Case strTubeDia
				Case "5/8"
					
					' The minimum FPI is 6 for 5/8 tube and 8 for any other diameter text.
					intFPImin = 6
					
				Case Else
					' 1/2" tube and 3/8" tube
					intFPImin = 8
					
			End Select
			
			' Results from a previous run are cleared before validation, so a failed check does
			' not leave an old ratio or notice behind.
			sngDesiredCircuitRatio = 0.0#
			DesiredCircuitRatio = 0.0#
			strSelectionNotice = ""
			
			' Need to validate input
			' Is EWT a legal value in PRINOVIO?
			If sngEWB <= 0 Then
				' With EWB zero or below, at least one of sngDesiredQs or sngDesiredLDB must be
				' positive; for example EWB 0 with Qs 0 and LDB 55 passes.
				If sngDesiredQs <= 0 And sngDesiredLDB <= 0 Then
					strSelectionNotice = "You must enter Total Sensible Heat (TSH) or Leaving Dry Bulb (LDB) to Select an all Sensible Coil."
				End If
				
			Else
				' With a positive EWB, any one positive target among LWB, total heat, LDB or
				' sensible heat is enough to continue.
				If sngDesiredLWB <= 0 And sngDesiredQt <= 0 And sngDesiredLDB <= 0 And sngDesiredQs <= 0 Then
					strSelectionNotice = "You must enter Total Heat (TTH) or Leaving Wet Bulb (LWB) to Select a Cooling Coil when using Entering Wet Bulb (EWB)."
				End If
			End If
			
			' A non-empty notice sets the error flag and leaves before any calculation runs, so
			' the coil outputs from the previous run are not recomputed.
			If Len(strSelectionNotice) > 0 Then
				bolSelectionError = True
				Exit Sub
			End If
			
			DesiredCircuitRatio = 0
			sngDesiredCircuitRatio = 0
			
			' First calculate the coil. Then check of the rating point is over the circuit ratio
			WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Selection() - Run CalculatePRINOVIOWaterCoilSelection()", True)
			CalculateTKSDXCoilSelection(prinovioDataPath, isDataPathRelative, doExcludeRefprop)
			
			' If a row / FPI combination was found, check the circuit.
			If intRows > 0 AndAlso FPI > 0 Then
				WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Selection() - Run Rating()", True)
				Rating(prinovioDataPath, isDataPathRelative, isDebug, doExcludeRefprop)
			Else
				WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Selection() - No good Row and FPI combination found for the given coil inputs.", True)
				strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
				bolSelectionError = True
			End If
			
			' Transfer the outputs to the inputs
			sngDesiredCircuitRatio = sngCircuitRatio
			
			' This runs after both branches above, once sngDesiredCircuitRatio has taken the
			' current sngCircuitRatio, so circuit splits are recomputed even when no selection was
			' found.
			DXCircuitSplits()
			
		Catch ex As Exception
			' On an exception the valid circuit count is cleared and the configuration error flag
			' is set; the message, source and stack trace are then logged before the log is
			' closed.
			validCircuitCount = 0
			bolConfigurationError = True
			
			WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Selection() - EXCEPTION - " & ex.Message, True)
			WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Selection() - SOURCE - " & ex.Source, True)
			WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Selection() - STACK TRACE - " & ex.StackTrace, True)
			CloseDebugLog(True)
		End Try
		
	End Sub
	
End Class
