' Stores the inputs and results of a coil rating calculation, and checks the results against ARI
' range limits. Most setters store a value and raise bolChangedFlag. The result getters check that
' flag and, when it is set, call SetSCFM and then GetCapacity before returning the cached field.
' Nothing shown here clears the flag, so how often recalculation runs depends on those two
' routines. Failed checks add one to intErrorNum and append a ", "-terminated phrase to
' strARIError, which GetARIErrorMessage returns. Option Compare Text makes the literal string
' comparisons below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class PRINOVIO_CWCoil
	

	
	
	
	' Locations in coil
	
	Public Property validCircuitCount() As Integer
		Get
			Return _validCircuitCount
		End Get
		Set(ByVal value As Integer)
			_validCircuitCount = value
		End Set
	End Property
	
	''' <summary>
	''' Finds the lowest allowed tube wall temperature, mLo, for the glycol type and percentage,
	''' then flags the tube wall surface temperature if it is below that limit. Only PROPYLENE and
	''' ETHYLENE are checked.
	''' </summary>
	Private Sub CheckTubeWallSurfaceTemp()
		Dim mLo As Single
		If strGlycolType = "PROPYLENE" Then
			' Each band of ten percent passes the percentage and the band's two end temperatures
			' to GlycolProp.LI. The end of one band is the start of the next, so the limit falls
			' in steps from 32 at 0% down to the 60% value.
			Select Case intGlycolPercentage
				Case 0 To 9
					mLo = GlycolProp.LI(intGlycolPercentage, 32, 26)
				Case 10 To 19
					mLo = GlycolProp.LI(intGlycolPercentage, 26, 18)
				Case 20 To 29
					mLo = GlycolProp.LI(intGlycolPercentage, 18, 7)
				Case 30 To 39
					mLo = GlycolProp.LI(intGlycolPercentage, 7, -8)
				Case 40 To 49
					mLo = GlycolProp.LI(intGlycolPercentage, -8, -29)
				Case 50 To 59
					mLo = GlycolProp.LI(intGlycolPercentage, -29, -55)
				' Only exactly 60 has a fixed value. A percentage below 0 or above 60 matches no
				' case, so mLo keeps its default of 0, and any tube temperature below 0 is then
				' flagged.
				Case 60
					mLo = - 55
			End Select
		ElseIf strGlycolType = "ETHYLENE" Then 
			Select Case intGlycolPercentage
				Case 0 To 9
					mLo = GlycolProp.LI(intGlycolPercentage, 32, 23)
				Case 10 To 19
					mLo = GlycolProp.LI(intGlycolPercentage, 23, 14)
				Case 20 To 29
					mLo = GlycolProp.LI(intGlycolPercentage, 14, 2)
				Case 30 To 39
					mLo = GlycolProp.LI(intGlycolPercentage, 2, -13)
				Case 40 To 49
					mLo = GlycolProp.LI(intGlycolPercentage, -13, -36)
				Case 50 To 59
					mLo = GlycolProp.LI(intGlycolPercentage, -36, -70)
				Case 60
					mLo = - 70
			End Select
		Else
			' Plain water, or any other glycol type, skips the check and adds no error.
			Exit Sub
		End If
		
		' Example: propylene at 60% gives mLo = -55, so a tube wall surface temperature of -60
		' adds one error and appends "Tube Temp < -55°F, ".
		If tubeWallSurfaceTemp < mLo Then
			intErrorNum = intErrorNum + 1
			strARIError = strARIError & System.String.Format("Tube Temp < {0}°F, ", mLo)
		End If
		
	End Sub
	
	''' <summary>
	''' Flags a fin height larger than the fin length, using the same error count and error text as
	''' the other checks.
	''' </summary>
	Private Sub CheckFHFL()
		If sngFinHeight > sngFinLength Then
			intErrorNum = intErrorNum + 1
			strARIError = strARIError & "FH > FL, "
		End If
	End Sub
	
	''' <summary>
	''' The certification level comes from ValidARIRange on every call, with no change-flag check.
	''' </summary>
	Public Function GetARICert() As AhriCertificationLevel
		GetARICert = ValidARIRange()
	End Function
	
	Public Function GetARIErrorMessage() As String
		GetARIErrorMessage = strARIError
	End Function
	
	Public Function GetARICertMessage() As String
		GetARICertMessage = strARICertMessage
	End Function
	
	''' <summary>
	''' This getter and the ones after it share one pattern: if any input changed, rerun the air
	''' flow step and then the capacity step, in that order, before returning the stored result.
	''' </summary>
	Public Function GetQT() As Single
		If bolChangedFlag Then
			Call SetSCFM()
			Call GetCapacity()
		End If
		
		GetQT = sngCalcTotalQt
	End Function
	
	Public Function GetQs() As Single
		If bolChangedFlag Then
			Call SetSCFM()
			Call GetCapacity()
		End If
		
		GetQs = sngCalcTotalQs
	End Function
	
	''' <summary>
	''' Only the air flow step runs here, not the capacity step. The stored value is for one bank
	''' and is scaled by the bank count; for example, 2000 with CoilQty 3 returns 6000.
	''' </summary>
	Public Function GetSCFM() As Single
		If bolChangedFlag Then
			Call SetSCFM()
		End If
		GetSCFM = sngSCFM * intNumberOfBanks
	End Function
	
	Public Function GetFV() As Single
		If bolChangedFlag Then
			Call SetSCFM()
			Call GetCapacity()
		End If
		GetFV = sngActFaceVelocity
	End Function
	
	Public Function GetLDB() As Single
		If bolChangedFlag Then
			Call SetSCFM()
			Call GetCapacity()
		End If
		GetLDB = sngCalcLDB
	End Function
	
	Public Function GetAirPD() As Single
		If bolChangedFlag Then
			Call SetSCFM()
			Call GetCapacity()
		End If
		
		GetAirPD = sngAirsidePD
	End Function
	
	Public Function GetFluidPD() As Single
		If bolChangedFlag Then
			Call SetSCFM()
			Call GetCapacity()
		End If
		GetFluidPD = sngTubesidePD
	End Function
	
	Public Function GetLWB() As Single
		If bolChangedFlag Then
			Call SetSCFM()
			Call GetCapacity()
		End If
		GetLWB = sngCalcLWB
	End Function
	
	Public Function GetLeavingLiquidTemp() As Single
		If bolChangedFlag Then
			Call SetSCFM()
			Call GetCapacity()
		End If
		GetLeavingLiquidTemp = sngLWT
	End Function
	
	Public Function GetGPM() As Single
		If bolChangedFlag Then
			Call SetSCFM()
			Call GetCapacity()
		End If
		GetGPM = sngGPM
	End Function
	
	Public Function GetLeavingLiquidVelocity() As Single
		If bolChangedFlag Then
			Call SetSCFM()
			Call GetCapacity()
		End If
		GetLeavingLiquidVelocity = sngGlycolVelocity
	End Function
	
	''' <summary>
	''' Every setter that raises bolChangedFlag makes the next result getter recalculate.
	''' </summary>
	Public WriteOnly Property EnableDebug As Boolean
		Set(ByVal Value As Boolean)
			bolEnableDebug = Value
			bolChangedFlag = True
		End Set
	End Property
	
	Public WriteOnly Property ProgramLimits As Boolean
		Set(ByVal Value As Boolean)
			bolProgramLimits = Value
			bolChangedFlag = True
		End Set
	End Property
	
	Public WriteOnly Property RatingMode As Boolean
		Set(ByVal Value As Boolean)
			bolRatingMode = Value
			bolChangedFlag = True
		End Set
	End Property
	
	Public WriteOnly Property CoilType As String
		Set(ByVal Value As String)
			' Stored in upper case, so any later use of the stored text sees one spelling.
			strCoilType = UCase(Value)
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
	
	Public WriteOnly Property CoilQty() As Short
		Set(ByVal Value As Short)
			intNumberOfBanks = Value
			bolChangedFlag = True
		End Set
	End Property
	
	Public WriteOnly Property FinH() As Double
		Set(ByVal Value As Double)
			sngFinHeight = Value
			bolChangedFlag = True
		End Set
	End Property
	
	Public WriteOnly Property FinL() As Double
		Set(ByVal Value As Double)
			sngFinLength = Value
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
			' Converts the barometric pressure from inches of mercury to psi, using 29.921 inHg =
			' 14.696 psi. For example, 28.0 inHg gives about 13.75 psi. Both values are kept.
			sngBP = sngBPHG / 29.921 * 14.696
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
			FPI = intFPI
		End Get
		Set(ByVal Value As Short)
			intFPI = Value
			bolChangedFlag = True
		End Set
	End Property
	
	Public WriteOnly Property FinThickness() As Double
		Set(ByVal Value As Double)
			sngFinThickness = Value
			bolChangedFlag = True
		End Set
	End Property
	
	Public Property FinType() As String
		Get
			FinType = strFinType
		End Get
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
	
	Public WriteOnly Property Elevation() As Short
		Set(ByVal Value As Short)
			' This setter does not raise bolChangedFlag, so an elevation change alone does not
			' make the getters recalculate.
			intElevation = Value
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
			TubeWallSurfaceTemperature = tubeWallSurfaceTemp
		End Get
	End Property
	
	Public ReadOnly Property FinSurfaceTemperature() As Single
		Get
			FinSurfaceTemperature = finSurfaceTemp
		End Get
	End Property
	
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
			DesiredCircuitRatio = sngDesiredCircuitRatio
		End Get
		Set(ByVal Value As Single)
			sngDesiredCircuitRatio = Value
			bolChangedFlag = True
		End Set
	End Property
	
	Public Property ConnectSizingMethod() As String
		Get
			ConnectSizingMethod = strConnectSizingMethod
		End Get
		Set(ByVal value As String)
			strConnectSizingMethod = value
			bolChangedFlag = True
		End Set
	End Property
	
	Public Property ConnectSize() As Single
		Get
			ConnectSize = sngConnectSize
		End Get
		Set(ByVal Value As Single)
			' Set and get use different fields. The setter stores a given size, and the getter
			' returns sngConnectSize, so reading right after a write does not necessarily return
			' the written value.
			sngGivenConnectSize = Value
			bolChangedFlag = True
		End Set
	End Property
	
	Public Property ConnectNum() As Short
		Get
			ConnectNum = intNumConnections
		End Get
		Set(ByVal Value As Short)
			' The same split applies here: the given count goes to intGivenNumConnections, and the
			' getter reads intNumConnections.
			intGivenNumConnections = Value
			bolChangedFlag = True
		End Set
	End Property
	
	Public Property ConnMaterialType() As String
		Get
			ConnMaterialType = strConnMaterialType
		End Get
		Set(ByVal Value As String)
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
			GoodCircuits = intGoodCircuits
		End Get
	End Property
	
	Public ReadOnly Property TubesLeft() As Short
		Get
			TubesLeft = intTubesLeft
		End Get
	End Property
	
	Public ReadOnly Property CircuitingInfo() As Single(,)
		Get
			' Clone returns a new array. Its elements are Singles, so a caller changing the
			' returned copy leaves sngSerp unchanged. Option Strict Off allows the Object returned
			' by Clone to be assigned without a cast.
			CircuitingInfo = sngSerp.Clone
		End Get
	End Property
	
	Public ReadOnly Property SelectionError() As Boolean
		Get
			SelectionError = bolSelectionError
		End Get
	End Property
	Public ReadOnly Property CoilDoesDuty() As Boolean ' 6/24/2008
		Get
			CoilDoesDuty = bolCoilDoesDuty
		End Get
	End Property
	
	Public ReadOnly Property ConfigurationError() As Boolean
		Get
			ConfigurationError = bolConfigurationError
		End Get
	End Property
	
	Public ReadOnly Property ConfigurationErrorDescription() As String
		Get
			ConfigurationErrorDescription = strConfigurationErrorDescription
		End Get
	End Property
	
	Public Property bolConnectSizingMethodChanged() As Boolean
		Get
			bolConnectSizingMethodChanged = bConnectSizingMethodChanged
		End Get
		Set(ByVal Value As Boolean)
			bConnectSizingMethodChanged = Value
		End Set
	End Property
	
	Public ReadOnly Property ConnectSizingMethodChanged() As Boolean
		Get
			' Reads through the public bolConnectSizingMethodChanged property rather than the
			' field, giving the same value read-only.
			ConnectSizingMethodChanged = bolConnectSizingMethodChanged
		End Get
	End Property
	
	Public ReadOnly Property ValidCircuitNotice() As String
		Get
			ValidCircuitNotice = strValidCircuitNotice
		End Get
	End Property
	
	Public ReadOnly Property GlycolNotice() As String '7/20/06
		Get
			GlycolNotice = strGlycolNotice
		End Get
	End Property
	
	Public ReadOnly Property FluidVelocityNotice() As String
		Get
			FluidVelocityNotice = strFluidVelocityNotice
		End Get
	End Property
	
	Public ReadOnly Property SelectionNotice() As String
		Get
			SelectionNotice = strSelectionNotice
		End Get
	End Property
	
	Public ReadOnly Property FinConfiguration() As String
		Get
			' Matches only these exact tube diameter texts; any other value, including "3/8",
			' gives "NA".
			If strTubeDia = "1/2" Then
				FinConfiguration = "Sine Wave with Rippled Edge"
			ElseIf strTubeDia = "5/8" Then 
				FinConfiguration = "Corrugated, Waffle with Straight Edge"
			ElseIf strTubeDia = "1-1/8" Then 
				FinConfiguration = "Corrugated, Waffle with Straight Edge"
			Else
				FinConfiguration = "NA"
			End If
		End Get
	End Property
	
	Public ReadOnly Property TubeConstruction() As String
		Get
			If strTubeDia = "1/2" Or strTubeDia = "5/8" Then
				TubeConstruction = "Smooth"
			Else
				TubeConstruction = "NA"
			End If
		End Get
	End Property
	
	Public ReadOnly Property TubeSpacing() As String
		Get
			TubeSpacing = strOutTubeSpacing
		End Get
	End Property
	
	Public WriteOnly Property FluidFoulingFactor() As Single
		Set(ByVal Value As Single)
			' This setter and the three after it store their values without raising
			' bolChangedFlag.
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
			' Writes the same field as the GPM property, so the last of the two setters called
			' decides the flow rate.
			sngGPM = Value
		End Set
	End Property
	
	Public WriteOnly Property DesiredPD() As Single
		Set(ByVal Value As Single)
			sngDesiredPD = Value
		End Set
	End Property
	
	Public ReadOnly Property OutACFM() As Double
		Get
			OutACFM = dblOutACFM
		End Get
	End Property
	
	Public ReadOnly Property OutAPD() As Double
		Get
			OutAPD = dblOutAPD
		End Get
	End Property
	
	Public ReadOnly Property OutTCollar() As Double
		Get
			OutTCollar = dlbOutTCollar
		End Get
	End Property
	
	Public ReadOnly Property OutFaceVelocity() As Double
		Get
			OutFaceVelocity = dblOutFaceVelocity
		End Get
	End Property
	
	Public ReadOnly Property OutFluidPD() As Double
		Get
			OutFluidPD = dblOutFluidPD
		End Get
	End Property
	
	Public ReadOnly Property OutFluidVelocity() As Double
		Get
			OutFluidVelocity = dblOutFluidVelocity
		End Get
	End Property
	
	Public ReadOnly Property OutFPI() As Integer
		Get
			OutFPI = intOutFPI
		End Get
	End Property
	
	Public ReadOnly Property OutGPM() As Double
		Get
			OutGPM = dblOutGPM
		End Get
	End Property
	
	Public ReadOnly Property OutLDB() As Double
		Get
			OutLDB = dblOutLDB
		End Get
	End Property
	
	Public ReadOnly Property OutLWB() As Double
		Get
			OutLWB = dblOutLWB
		End Get
	End Property
	
	Public ReadOnly Property OutLWT() As Double
		Get
			OutLWT = dblOutLWT
		End Get
	End Property
	
	Public ReadOnly Property OutQS() As Double
		Get
			OutQS = dblOutQS
		End Get
	End Property
	
	Public ReadOnly Property OutQT() As Double
		Get
			OutQT = dblOutQT
		End Get
	End Property
	
	Public ReadOnly Property OutReturnConn() As String
		Get
			OutReturnConn = strOutReturnConn
		End Get
	End Property
	
	Public ReadOnly Property OutRows() As Integer
		Get
			OutRows = intOutRows
		End Get
	End Property
	
	Public ReadOnly Property OutSCFM() As Double
		Get
			OutSCFM = dblOutSCFM
		End Get
	End Property
	
	Public ReadOnly Property OutSupplyConn() As String
		Get
			OutSupplyConn = strOutSupplyConn
		End Get
	End Property
	
	Public ReadOnly Property ModelNumber() As String
		Get
			' Tube diameters other than the four listed keep the default "5". The Integer values
			' assigned below are converted to text because the variable is a String.
			Dim ModelNum As String = "5"
			
			Select Case strTubeDia
				Case "5/8"
					ModelNum = 5
				Case "1/2"
					ModelNum = 4
				Case "3/8"
					ModelNum = 3
				Case "1-1/8"
					ModelNum = 9
			End Select
			' The model text is built from the tube code, rows divided by circuit ratio rounded by
			' CInt, fin height x length, rows, FPI and fin material. Trim removes the leading
			' space that Str adds to non-negative numbers. Example: 5/8 tube, 4 rows, ratio 1,
			' fins 24 x 48, 10 FPI, material AL gives "5WC - 4 - 24 x 48 x 4 - 10 AL". A circuit
			' ratio of 0 gives an infinite quotient, which makes CInt throw an OverflowException.
			ModelNumber = Trim(ModelNum) & "WC - " & _
			CInt(NumRows / sngCircuitRatio) & " - " & _
			Trim(sngFinHeight) & " x " & _
			Trim(sngFinLength) & " x " & _
			Trim(Str(intRows)) & " - " & _
			Trim(Str(intFPI)) & " " & _
			strFinMaterial
		End Get
	End Property
	
End Class
