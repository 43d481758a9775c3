' Exposes the condenser coil's identity, loads the shared data tables, resets the per-run output
' collections and checks a finished rating against AHRI limits. ReadDataFiles fills the global
' table counts and the data version that DataVersion returns, then builds the lists of valid
' connections, coil options and fin surfaces. ClearOutCollections replaces the output collections
' and the error list, so it has to run before results for a new run are added. VerifyARIOutputs
' reads the connection results stored at one output index along with the coil fields, reports
' warnings through AddError, and stores the certification outcome in two fields.
Option Explicit On

Partial Public Class clsCondenser

#Region "Coil Identification"
	'	1.1		Mfg Specified Revision of the Software used to Produce this run
	Public ReadOnly Property Version() As String
		Get
			Version = msVersion
		End Get
	End Property

	'	1.2		Mfg Specified Revision of the Data Used to Produce this Run
	Public ReadOnly Property DataVersion() As String
		Get
			DataVersion = mstrDataVersion
		End Get
	End Property
	Public ReadOnly Property CoilModelName() As String
		Get
			' The name is built again on each read from the current fin type, tube diameter, fins
			' per inch, rows, circuits and fin size, so it follows any later change to those
			' fields.
			CoilModelName = GlobalSubs.BuildModelName(Me.mstrFIN_TYPE, Me.mlngTubeOD.ToString.Trim, "C", Me.mlngFPI, Me.mlngRows, Me.mlngCircuits, Me.mdblFinHeight, Me.mdblFinLength)
		End Get
	End Property
#End Region

	Private Sub ReadDataFiles()
		' The three counts are zeroed first, so a read that throws leaves its count and every
		' later one at zero, and the check below catches that.
		gNumFinTubes = 0
		gNumFinSurfaces = 0
		gNumLimits = 0
		gVersionRecord.Key = ""

		' Exceptions from any of the three reads are caught here and only show up as a zero count.
		Try
			gNumFinTubes = ReadFinTubeHeaders(mstrDataPathName)
			gNumFinSurfaces = ReadFinSurfaces(mstrDataPathName)
			gNumLimits = ReadLimits(False, mstrDataPathName)
		Catch e As Exception
		End Try
		' The product is zero when any single table came back empty. For example, 12 fin tubes, 8
		' surfaces and 0 limits give 0, which logs the folder error.
		If (gNumFinTubes * gNumFinSurfaces * gNumLimits) = 0 Then
			AddError(-1, "Failed to read Datafiles in folder:[{0}].", mstrDataPathName, "", "", "", "", "")
		End If
		' The data version is copied even after a failed read, and the three collectors below also
		' run in that case.
		mstrDataVersion = gVersionRecord.Version
		CollectValidConnectionSizes()
		CollectValidCoilOptions(-1)
		CollectValidFinSurfaces()

	End Sub

	''' <summary>
	''' Each output collection gets a new instance, so results and errors from an earlier run are
	''' dropped rather than mixed with the next one.
	''' </summary>
	Private Sub ClearOutCollections()
		mcolOutRows = New Collection
		mcolOutFPI = New Collection
		mcolOutNCirc = New Collection
		mcolOutSCTubes = New Collection
		mcolOutSCCirc = New Collection
		mcolOutLDB = New Collection
		mcolOutSCFM = New Collection
		mcolOutACFM = New Collection
		mcolOutQcds = New Collection
		mcolOutrQdsQcds = New Collection
		mcolOutQcoil = New Collection
		mcolOutAPD = New Collection
		mcolOutDelPrcds = New Collection
		mcolOutPrq10 = New Collection
		mcolOutTrq10 = New Collection
		mcolOutPrq20 = New Collection
		mcolOutDelPrsc = New Collection
		mcolOutDelPrCoil = New Collection
		mcolOutCoilVolume = New Collection
		mcolOutTrq20 = New Collection
		mcolOutGLIDEi = New Collection
		mcolOutQsub = New Collection
		mcolOutDelPrsc = New Collection
		mcolOutTrq10 = New Collection
		mcolOutWr = New Collection
		mcolOutCoilRefCharge = New Collection
		mcolOutTotalRefCharge = New Collection
		mcolOutFloodRefCharge = New Collection
		mcolOutRTLDS = New Collection
		mcolOutConnHG = New Collection
		mcolOutConnLL = New Collection
		mcolOutConnDL = New Collection
		' Only indexes 1 to 10 of each connection array are replaced, so these arrays must allow
		' index 10. VerifyARIOutputs reads them by this same 1-based index.
		For i As Integer = 1 To 10
			mcolOutConnHGList(i) = New Collection
			mcolOutConnLLList(i) = New Collection
			mcolOutConnDLList(i) = New Collection
			mcolOutConnHGFPM(i) = New Collection
			mcolOutConnLLFPM(i) = New Collection
			mcolOutConnDLFPM(i) = New Collection
			mcolOutConnHGDelT(i) = New Collection
			mcolOutConnLLDelT(i) = New Collection
			mcolOutConnDLDelT(i) = New Collection
			mcolOutConnHGDelP(i) = New Collection
			mcolOutConnLLDelP(i) = New Collection
			mcolOutConnDLDelP(i) = New Collection
		Next
		mcolALLErrors = New Collection
		' The coil index goes back to -1 and both circuit flags go back to True, so every run
		' starts from the same state.
		mintCoilIndex = -1
		bNeedCircuits = True
		bNeedScCircuits = True
	End Sub

	''' <summary>
	''' The return value is set to 0 and never changed. Results reach the caller only through
	''' AddError and the two certification fields set near the end.
	''' </summary>
	Private Function VerifyARIOutputs(Optional ByVal outputIndex As Long = 1) As Integer
		Dim iErrNum As Integer = 18100
		Dim LowEDB_ARI As Double
		Dim HiEDB_ARI As Double
		Dim LoEWB_ARI As Double
		Dim HiEWB_ARI As Double
		Dim LoEFT_ARI As Double
		Dim HiEFT_ARI As Double
		Dim LowFVPS_ARI As Double
		Dim HIGHFVPS_ARI As Double
		Dim LoFPI_ARI As Double
		Dim HiFPI_ARI As Double
		Dim LoRows_ARI As Double
		Dim HiRows_ARI As Double
		Dim HiDroppedTubes_Warn As Double
		Dim HiDroppedTubes_ARI As Double
		Dim dblMinFH_ARI As Double
		Dim dblMaxFH_ARI As Double
		Dim dblMinFL_ARI As Double
		Dim dblMaxFL_ARI As Double
		Dim bWarnStatus As Boolean
		Dim sColVal As String
		Dim bIsAHRI410Certified As Boolean
		Dim nFamily As Integer

		VerifyARIOutputs = 0
		' The family index is one more than the base-2 log of CoilType. A CoilType of 1 gives
		' family 1, and 4 gives family 3. The limit tables are read at that index.
		nFamily = CInt(Math.Log(CoilType, 2) + 1)
		LowEDB_ARI = LMT_MinEDB_ARI(nFamily)
		HiEDB_ARI = LMT_MaxEDB_ARI(nFamily)
		LoEWB_ARI = LMT_MinEWB_ARI(nFamily)
		HiEWB_ARI = LMT_MaxEWB_ARI(nFamily)
		LoEFT_ARI = LMT_MinEFT_ARI(nFamily)
		HiEFT_ARI = LMT_MaxEFT_ARI(nFamily)
		LowFVPS_ARI = LMT_MinFV_ARI(nFamily)
		HIGHFVPS_ARI = LMT_MaxFV_ARI(nFamily)
		LoFPI_ARI = LMT_MinFPI_ARI(nFamily)
		HiFPI_ARI = LMT_MaxFPI_ARI(nFamily)
		LoRows_ARI = LMT_MinRows_ARI(nFamily)
		HiRows_ARI = LMT_MaxRows_ARI(nFamily)
		HiDroppedTubes_Warn = LMT_MaxDroppedTubes_Warn(nFamily)
		HiDroppedTubes_ARI = LMT_MaxDroppedTubes_ARI(nFamily)
		dblMinFH_ARI = LMT_MinFH_ARI(nFamily)
		dblMaxFH_ARI = LMT_MaxFH_ARI(nFamily)
		dblMinFL_ARI = LMT_MinFL_ARI(nFamily)
		dblMaxFL_ARI = LMT_MaxFL_ARI(nFamily)

		' The family's FPI bounds are passed here before the fins-per-inch range check below uses
		' them.
		Call FinTubeCalcs.CheckFPILimits(LoFPI_ARI, HiFPI_ARI)

		'Coil Airflow is not checked (or stated in this verify as we do not
		'currently know how to know when the airflow is for the whole
		''coil vs. just the used portion.
		bWarnStatus = True
		' Every message from this check is logged under -9999, replacing the 18100 set above.
		iErrNum = -9999
		'Check to see if dropped tubes exceed Limit

		If mdblTubes <> 0 Then
			' This threshold is a percentage of the total tubes. With 200 tubes and a 5% warning
			' limit, 11 dropped tubes give a warning. This first warning leaves the certification
			' status unchanged.
			If mdblDropTubes > (mlngNumberTubes * HiDroppedTubes_Warn / 100) Then
				AddError(iErrNum, "Warning - Dropped Tubes ({0}) exceeds {1}% of Total Tubes ({2}).", Trim(Str(mdblDropTubes)), Trim(Str(HiDroppedTubes_Warn)), Trim(Str(mlngNumberTubes)), "", "", "")
			End If
			' Only this second limit clears the certification status, and only when the family's
			' limit is above zero.
			If (mdblDropTubes > mlngNumberTubes * HiDroppedTubes_ARI / 100.0) And HiDroppedTubes_ARI > 0.0 Then
				AddError(iErrNum, "Limit Warning - Dropped Tubes ({0}) exceeds {1}% of Total Tubes ({2}).", Trim(Str(mdblDropTubes)), Trim(Str(HiDroppedTubes_ARI)), Trim(Str(mlngNumberTubes)), "", "", "")
				bWarnStatus = False
			End If
		End If

		' Each range check from here on logs a message and clears the certification status when
		' the value falls below the low bound or above the high bound.
		If mlngFPI < LoFPI_ARI Or mlngFPI > HiFPI_ARI Then
			AddError(iErrNum, "Limit Warning -  Fins per inch ({0} FPI) is outside of the range of  {1} thru {2}.", RFormat(mlngFPI, 1, 0), Str(LoFPI_ARI), Str(HiFPI_ARI), "", "", "")
			bWarnStatus = False
		End If

		If mdblFinHeight < dblMinFH_ARI Or mdblFinHeight > dblMaxFH_ARI Then
			AddError(iErrNum, "Limit Warning -  Fin Height ({0} in. [{1} mm]) is outside of the range of {2} in. thru {3} in. [{4} mm thru {5} mm].", RFormat(mdblFinHeight, 1, 0), Str(INtoMM(mdblFinHeight, 2)), Str(dblMinFH_ARI), Str(dblMaxFH_ARI), Str(INtoMM(dblMinFH_ARI, 2)), Str(INtoMM(dblMaxFH_ARI, 2)))
			bWarnStatus = False
		End If

		If mdblFinLength < dblMinFL_ARI Or mdblFinLength > dblMaxFL_ARI Then
			AddError(iErrNum, "Limit Warning -  Finned Length ({0} in. [{1} mm]) is outside of the range of {2} in. thru {3} in. [{4} mm thru {5} mm].", RFormat(mdblFinLength, 1, 0), Str(INtoMM(mdblFinLength, 2)), Str(dblMinFL_ARI), Str(dblMaxFL_ARI), Str(INtoMM(dblMinFL_ARI, 2)), Str(INtoMM(dblMaxFL_ARI, 2)))
			bWarnStatus = False
		End If

		If mlngRows < LoRows_ARI Or mlngRows > HiRows_ARI Then
			AddError(iErrNum, "Limit Warning -  Number of Rows Specified ({0}) is outside of the range of  {1} thru {2}.", RFormat(mlngRows, 1, 0), Str(LoRows_ARI), Str(HiRows_ARI), "", "", "")
			bWarnStatus = False
		End If

		If mdblFVStd < LowFVPS_ARI Or mdblFVStd > HIGHFVPS_ARI Then
			AddError(iErrNum, "Limit Warning - Air face velocity ({0} fpm [{1} mps]) is outside the range of {2} thru {3} fpm [{4} mps thru {5} mps].", RFormat(mdblFVStd, 1, 0), Str(FPMtoMPS(mdblFVStd, 2)), Str(LowFVPS_ARI), Str(HIGHFVPS_ARI), Str(FPMtoMPS(LowFVPS_ARI, 2)), Str(FPMtoMPS(HIGHFVPS_ARI, 2)))
			bWarnStatus = False
		End If


		'check fluid velocities and temperatures if HG or LL given
		If mcolOutConnLLFPM(outputIndex).Contains("0") Then
		If mcolOutConnLLFPM(outputIndex)("0") > 400.0 Then
			AddError(iErrNum, "Liquid Line Connection Warning - Tube Velocity ({0} fpm [{1} mps]) exceeds recommended limit of {2} fpm [{3} mps].", RFormat(Val(mcolOutConnLLFPM(outputIndex)("0")), 1, 0), Str(FPMtoMPS(mcolOutConnLLFPM(outputIndex)("0"), 2)), Str(400.0), Str(FPMtoMPS(400.0, 2)), "", "")
		End If
		' The connection velocity and temperature-loss checks only add messages and never clear
		' bWarnStatus. Each reads key "0" from the collection at outputIndex, so outputIndex must
		' be between 1 and 10. Mode D sizes only the hot gas line, and its empty liquid and drain
		' line lists skip these three checks.
		If mcolOutConnLLDelT(outputIndex)("0") > 2.0 Then
			AddError(iErrNum, "Liquid Line Connection Warning - Temperature loss ({0} °F [ {1} °C]) exceeds recommended limit of {2} °F [ {3} °C]).", RFormat(Val(mcolOutConnLLDelT(outputIndex)("0")), 1, 2), Str(dFtodC(mcolOutConnLLDelT(outputIndex)("0"), 4)), RFormat(2.0, 1, 2), Str(dFtodC(2.0, 4)), "", "")
		End If
		If mcolOutConnDLFPM(outputIndex)("0") > 150.0 Then
			AddError(iErrNum, "Drain Line Connection Warning - Tube Velocity ({0} fpm [{1} mps]) exceeds recommended limit of {2} fpm [{3} mps].", RFormat(Val(mcolOutConnDLFPM(outputIndex)("0")), 1, 0), Str(FPMtoMPS(mcolOutConnDLFPM(outputIndex)("0"), 2)), Str(150.0), Str(FPMtoMPS(150.0, 2)), "", "")
		End If
		End If


		' The hot gas velocity has to stay between 1000 and 4000 fpm. Unlike the liquid line
		' checks, this test and the temperature-loss test below do not first test for key "0".
		If mcolOutConnHGFPM(outputIndex)("0") > 4000.0 Or mcolOutConnHGFPM(outputIndex)("0") < 1000.0 Then
			AddError(iErrNum, "Hot Gas Line Connection Warning - Tube Velocity ({0} fpm [{1} mps]) is outside the range of {2} thru {3} fpm [{4} mps thru {5} mps].", RFormat(Val(mcolOutConnHGFPM(outputIndex)("0")), 1, 0), Str(FPMtoMPS(mcolOutConnHGFPM(outputIndex)("0"), 2)), Str(1000.0), Str(4000.0), Str(FPMtoMPS(1000.0, 2)), Str(FPMtoMPS(4000.0, 2)))
		End If

		' A hot gas temperature loss above 1.5 °F only adds a warning and leaves the certification
		' status as it is.
		If mcolOutConnHGDelT(outputIndex)("0") > 1.5 Then
			AddError(iErrNum, "Hot Gas Line Connection Warning - Temperature loss ({0} °F [ {1} °C]) exceeds recommended limit of {2} °F [ {3} °C]).", RFormat(Val(mcolOutConnHGDelT(outputIndex)("0")), 1, 2), Str(dFtodC(mcolOutConnHGDelT(outputIndex)("0"), 4)), RFormat(1.5, 1, 2), Str(dFtodC(1.5, 4)), "", "")
		End If

		If mdblEDB < LowEDB_ARI Or mdblEDB > HiEDB_ARI Then
			AddError(iErrNum, "Limit Warning - Entering Dry Bulb is outside the range of {0}F thru {1}F [{2}C thru {3}C].", Str(LowEDB_ARI), Str(HiEDB_ARI), Str(FtoC(LowEDB_ARI, 0)), Str(FtoC(HiEDB_ARI, 0)), "", "")
			bWarnStatus = False
		End If


		' The final status needs every limit check above to have passed and the fin surface, fin
		' material and tube material flags to be set. Both results are kept in fields for later
		' reads.
		bIsAHRI410Certified = CheckAHRI410Certified(Me)
		bWarnStatus = bWarnStatus And bARISurface And bARIFin And bARITube
		sColVal = GetAHRICertificationNote(bWarnStatus, bIsAHRI410Certified)
		mbIsAHRI410Certified = bIsAHRI410Certified
		mbIsAHRICertified = bWarnStatus
		'Display the warning
		AddError(iErrNum, sColVal, "", "", "", "", "", "")
		' After the combination above, this test is just Not bWarnStatus. It is true when any
		' limit failed, but each message inside appears only for a material flag that is False.
		If Not (bWarnStatus And bARIFin And bARITube And bARISurface) Then
			If Not bARISurface Then
				AddError(iErrNum, "Use of the Specified Fin Surface is NOT AHRI Certified.", "", "", "", "", "", "")
			End If
			If Not bARIFin Then
				AddError(iErrNum, "Use of the Specified Fin Material is NOT AHRI Certified.", "", "", "", "", "", "")
			End If
			If Not bARITube Then
				AddError(iErrNum, "Use of the Specified Tube Material is NOT AHRI Certified.", "", "", "", "", "", "")
			End If
		End If
		' These two notes are added on every call, after all limit and certification messages.
		AddError(iErrNum, "All ratings assume a standard coil orientation with horizontal tubes and a vertical coil face with horizontal airflow.", "", "", "", "", "", "")
		AddError(iErrNum, "User assumes responsibility for material compatibility and for reasonable operating conditions/parameters for the special fluid.", "", "", "", "", "", "")

	End Function

	' Object that contains the FinTube coil index in arrays generated in dynamic links
	'to master data file

	' Output Section
	'Values comming from Enteraddline for Rapid Get and Set


End Class
